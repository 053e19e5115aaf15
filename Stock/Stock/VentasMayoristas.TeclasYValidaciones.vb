' Data-entry handlers for the wholesale sales form: arrow-key focus moves between paired fields,
' and validation of branch, voucher type, date, customer and seller codes. Validation runs in a
' chain. The branch handler sets codSucursalPertenece. The voucher-type handler uses it to read
' the printer, stamp number, validity dates and next number for this branch, voucher and machine
' IP, then calls the date handler. The date handler checks the stamp's validity window and the
' server date, then calls TextBox4_Validated. The customer handler loads balance, due days,
' delivery address and the customer's default seller once the code checks out.
Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both arrow keys are caught here but move focus nowhere.
    ''' </summary>
    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'up
            Case Keys.Down 'down
        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'up
                Me.TxtMoneda5.Focus()
            Case Keys.Down 'down
                Me.TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down both jump to TextBox5, and TextBox5 jumps back here, so the arrows toggle
    ''' between the two fields.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'up
                Me.TextBox5.Focus()
            Case Keys.Down 'down
                Me.TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'up
                Me.TextBox8.Focus()
            Case Keys.Down 'down
                Me.TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'up
                Me.TxtMoneda28.Focus()
            Case Keys.Down 'down
                Me.TxtMoneda28.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda28_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'up
                Me.TextBox19.Focus()
            Case Keys.Down 'down
                Me.TextBox19.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TxtMoneda28 and Down to TextBox19, the pair that toggles between themselves
    ''' above.
    ''' </summary>
    Private Sub TxtMoneda30_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'up
                Me.TxtMoneda28.Focus()
            Case Keys.Down 'down
                Me.TextBox19.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Must run before the voucher and date checks, since their DETPC lookups filter on the
    ''' codSucursalPertenece set here.
    ''' </summary>
    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If (TextBox17.Text <> "") Then
            ' ISNULL turns a missing parent branch into 0. In that case the branch entered is used
            ' as its own owner, so a branch with no parent reads its own DETPC rows.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox17.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then
                codSucursalPertenece = TextBox17.Tag
            End If

        End If

    End Sub
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        ' The printer and numbering lookups run only while saving is allowed and the field is
        ' editable; otherwise only the code and description are validated.
        If (cmdGrabar.Enabled And Not TextBox3.ReadOnly) Then
            If Not (TextBox3.Tag = 0) Then
                ' A voucher type whose VENTAS column reads "0" is rejected before any DETPC
                ' lookup, and the date check at the end is skipped because of the Exit Sub.
                If funcion.Descripcion_Tabla("VENTAS", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "0" Then
                    Mensaje("Este comprobante no esta marcado para que se utilize en las Ventas, favor verificar!", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If
                nomImpresora = ""
                Try
                    ' Every DETPC lookup uses the same filter, branch plus voucher type plus this
                    ' machine's IP. Each machine therefore has its own printer, stamp and number
                    ' sequence per voucher.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    TextBox21.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' Style 103 makes SQL Server return the dates as dd/mm/yyyy text.
                    FechaValidezInicio = funcion.Descripcion_Tabla("convert(varchar(10),INICIOVALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    FechaValidez = funcion.Descripcion_Tabla("convert(varchar(10),VALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' TextBox4 is cleared when no ULTIMO value exists, so no next number is
                    ' proposed.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If

                    If TextBox4.Text <> "" Then
                        ' Worked example: ULTIMO 41 gives 42. If RANGO2 is at least 42, the Tag
                        ' keeps 42 and the text becomes the 3-character branch stamp code, the
                        ' expedition point and "0000042" (padded to seven digits). If RANGO2 is
                        ' 41, the range is used up and TextBox4 stays empty.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        Else
                            TextBox4.Tag = TextBox4.Text
                            TextBox4.Text = ""
                            ' Voucher codes "AUI" and "310" build the number with
                            ' PuntoExpedicion2; all others use PuntoExpedicion.
                            If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then
                                ' The stamp branch code must be exactly 3 characters. Otherwise
                                ' the number is not built and TextBox4 stays empty.
                                If CodSucursalTimbrado.Length = 3 Then
                                    TextBox4.Text = CodSucursalTimbrado.Trim & PuntoExpedicion2 & CStr(TextBox4.Tag).PadLeft(7, "0"c)
                                Else
                                    Mensaje("El timbrado de la factura es Incorrecto. Verifique!", WinPopup1)
                                    Exit Sub
                                End If

                                ' The built number is validated at once, as if the user had left
                                ' TextBox4.
                                TextBox4_Validated(Nothing, Nothing)
                            Else
                                If CodSucursalTimbrado.Length = 3 Then
                                    TextBox4.Text = CodSucursalTimbrado.Trim & PuntoExpedicion & CStr(TextBox4.Tag).PadLeft(7, "0"c)
                                Else
                                    Mensaje("El timbrado de la factura es Incorrecto. Verifique!", WinPopup1)
                                    Exit Sub
                                End If

                                TextBox4_Validated(Nothing, Nothing)
                            End If
                        End If
                    End If

                Catch ex As Exception
                    ' On any lookup error the voucher type is fully reset (Tag 0, code,
                    ' description and number), so the user must enter it again.
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally

                    ' The Finally block runs even after the Exit Sub calls inside the Try. The
                    ' printer check therefore happens whenever the lookups were tried, and "0" is
                    ' treated the same as no printer.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        ' A PrintDocument is created only to ask the print system whether the
                        ' named printer exists. It is disposed right after; nothing is printed.
                        Dim pd As New System.Drawing.Printing.PrintDocument
                        pd.PrinterSettings.PrinterName = nomImpresora
                        If Not pd.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        pd.Dispose()
                    End If

                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
        ' The date is checked again whenever the voucher changes, because the stamp validity
        ' window depends on the voucher type.
        Fecha1_Validated(Nothing, Nothing)
    End Sub
    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Dim texto As String
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If Not cmdGrabar.Enabled Then
            Exit Sub
        End If
        Try
            ' The stamp must be valid on the voucher date: after VALIDEZ it has expired, before
            ' INICIOVALIDEZ it is not yet valid. These messages do not clear the date.
            If CDate(funcion.Descripcion_Tabla("VALIDEZ", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursalPertenece, EmpCodigo)) < CDate(Fecha1.Text) Then
                MsgBox("El timbrado ha vencido. Por favor cambielo")
                TextBox3.Focus()
            ElseIf CDate(funcion.Descripcion_Tabla("INICIOVALIDEZ", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursalPertenece, EmpCodigo)) > CDate(Fecha1.Text) Then
                MsgBox("La Fecha de comprobante no se encuentra en el rango de validez del Timbrado")
            End If
        Catch ex As Exception

        End Try

        ' The closing-date check comes first; a date not after the current closing date is cleared
        ' and focus returns to the field.
        If ControlFechaCierre(Fecha1.FechaCadena) = False Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
        Else
            ' The column expression makes the lookup return the database server's GETDATE() as
            ' dd/mm/yyyy, so the form date is compared with the server date and not the local
            ' clock.
            If Fecha1.FechaDate > funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo) Then
                ' Level 1 users only get a warning and may keep a date different from the
                ' server's. Other users have the date cleared and must enter it again.
                If UsuNivel = 1 Then
                    MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Else
                    MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                    Fecha1.ResetText()
                    Fecha1.Focus()
                    Exit Sub
                End If
            ElseIf Fecha1.FechaDate < funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo) Then
                If UsuNivel = 1 Then
                    MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Else
                    MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                    Fecha1.ResetText()
                    Fecha1.Focus()
                    Exit Sub
                End If
            End If
            ' texto ends up holding only the server year. Example: server date 15/03/2024 gives
            ' "2024", and any form date in 2025 is replaced by the server date.
            texto = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
            texto = CDate(texto).Year
            If CDate(Fecha1.Text).Year > texto Then
                MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Fecha1.Text = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
                Fecha1.Focus()
                Exit Sub
            End If
            ' The voucher number is validated again against the accepted date.
            Call TextBox4_Validated(Nothing, Nothing)

        End If

    End Sub
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Dim codcliente As Long
        Dim numeroRuc As String
        ' The lookup and RUC check below run only when the entered number differs from the
        ' NUMCLIENTE of CODCLIENTE 22.
        If TextBox2.Text.Trim <> sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", 22, EmpCodigo) Then
            Dim numIdentificacion As Short
            numIdentificacion = sentFuncion.Validar_Tabla("CODIDENTIFICACION", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            If cmdGrabar.Enabled Then
                Dim snVENTAS = New SentVentas.Ventas
                ' Only when EsMolinos is true: ruc_valido is reset and the save button is hidden
                ' until the background query's completion handler runs.
                If snVENTAS.EsMolinos Then
                    ruc_valido = False
                    Dim codcli As String = sentFuncion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                    ' codcli comes back as text and is compared with 0, so a customer number with
                    ' no CODCLIENTE stops here with a message.
                    If codcli <> 0 Then
                        cmdGrabar.Visible = False

                        If numIdentificacion <> 16 Then
                            Label57.Text = "CONSULTANDO ESTADO"
                        End If
                        ' validated_forzado skips starting the query once and is then cleared, so
                        ' the next normal validation queries again.
                        If Not validated_forzado Then
                            ' The RUC query runs on a BackgroundWorker, so the form stays
                            ' responsive while it waits.
                            Dim bwConsultarRuc As New System.ComponentModel.BackgroundWorker
                            AddHandler bwConsultarRuc.DoWork, AddressOf ConsultaRUC_DoWork
                            AddHandler bwConsultarRuc.RunWorkerCompleted, AddressOf bwConsultarRuc_RunWorkerCompleted
                            bwConsultarRuc.RunWorkerAsync()
                        Else
                            validated_forzado = False
                        End If
                    Else
                        Mensaje("Código de Cliente no Existe", WinPopup1)
                        TextBox2.Focus()
                        Label19.Text = ""
                        Exit Sub
                    End If
                End If
            End If

        End If
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
        ' The company's own RUC is looked up as a customer number; a sale to that customer is
        ' refused below.
        numeroRuc = funcion.Descripcion_Tabla("RUCCONTRIBUYENTE", "EMPRESA", "CODEMPRESA", EmpCodigo, EmpCodigo)
        codcliente = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", numeroRuc, EmpCodigo)
        If cmdGrabar.Enabled Then
            If TextBox2.Text <> "" Then
                If TextBox2.Tag = codcliente Then
                    Mensaje("No se puede facturar al cliente : " & Label19.Text, WinPopup1)
                    TextBox2.Focus()
                    Exit Sub
                Else
                    GroupBox4.Enabled = True
                    ' The customer's type, balance, email, due days, delivery address and exempt
                    ' flag are loaded only when the customer may be invoiced.
                    TextBox11.Text = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                    SaldoCliente(TextBox2.Tag, TextBox2.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena, EmpCodigo)
                    Dim correo As String = funcion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    ' Customer 22 gets no email warning or email label.
                    If TextBox2.Tag <> 22 Then
                        If correo = "" Then
                            MsgBox("El cliente no tiene registrado correo", MsgBoxStyle.Information)
                            Label53.Text = "No posee CORREO"
                        Else
                            Label53.Text = "Email: " & funcion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                        End If

                    End If
                    diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
                    ' CalcularSaldo runs before the 30-day default is applied. PrimerVencimiento
                    ' runs after, so a customer with 0 or no due days gets a first due date 30
                    ' days out.
                    CalcularSaldo()
                    If diasVencimiento = 0 Then
                        diasVencimiento = 30
                    End If
                    PrimerVencimiento()
                    TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    ClienteExento = Val(funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
                End If
                ' The customer's default seller fills TextBox7 by code, number and description.
                ' This is skipped for the refused company customer because of the Exit Sub.
                TextBox7.Tag = funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                TextBox7.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)

                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim, EmpCodigo)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the seller number against VENDEDOR and shows its description in Label29.
    ''' </summary>
    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)
    End Sub
End Class
End Namespace
