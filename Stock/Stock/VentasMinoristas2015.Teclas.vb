' Handles arrow-key navigation and field validation for the retail sales form. Each KeyDown
' handler reacts only to Up and Down and moves focus to a fixed neighbour, so other keys reach the
' control unchanged. The Validated handlers check each typed code against its table and fill the
' dependent fields. The branch sets codSucursalPertenece, which the receipt-type handler uses to
' read this machine's DETPC row: printer, stamp number, validity dates and next number. The client
' fills the sale options, balance, due days and vendor, and the currency sets the exchange rate.
' TextBox3_Validated ends by calling Fecha1_Validated, which calls TextBox4_Validated while saving
' is enabled.
Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up returns to the branch field TextBox17 and Down moves on to the Fecha1 date control.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down goes from the client to the vendor field TextBox7, so the vendor filled in by
    ''' TextBox2_Validated can be checked next.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down leaves the plain text boxes for the currency-amount control TxtMoneda1.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to TxtMoneda1.KeyDown and links TextBox6 above to
    ''' TxtMoneda17 below.
    ''' </summary>
    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up jumps back to the client field TextBox2 rather than to TxtMoneda17, so Up and Down are
    ''' not exact opposites here.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda33.Focus()
        End Select
    End Sub

    Private Sub txtmoneda33_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda33.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down from TxtMoneda5 wraps to TextBox17, so pressing Down repeatedly cycles TextBox17,
    ''' TextBox3, Fecha1, TextBox2, TextBox7, TextBox18, TextBox6, TxtMoneda1, TxtMoneda17,
    ''' TextBox9, TxtMoneda33, TxtMoneda3, TxtMoneda4, TxtMoneda5 and back.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda13.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Wired to TxtMoneda2.KeyDown: Up goes to TxtMoneda1 and Down goes to the client field.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox8 and TextBox5 form a closed pair in which either arrow moves to the other box.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TextBox19 and TxtMoneda28 form another two-field loop in which both arrows jump to the
    ''' partner.
    ''' </summary>
    Private Sub TextBox19_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda28.Focus()
            Case Keys.Down
                TxtMoneda28.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda28_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TxtMoneda30 moves into the TextBox19/TxtMoneda28 pair, but neither of those fields leads
    ''' back to it.
    ''' </summary>
    Private Sub TxtMoneda30_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda28.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Validates the branch code, then finds the branch it belongs to from
    ''' SUCURSAL.CODSUCURSALPERTENECE using the code kept in TextBox17.Tag. ISNULL turns a missing
    ''' parent into 0, and 0 means the branch's own code is used. Example: Tag 5 with a null parent
    ''' gives 5, and Tag 5 with parent 2 gives 2. The DETPC lookups in TextBox3_Validated use this
    ''' value, so the branch should be validated before the receipt type.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox17.Text <> "" Then
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox17.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then
                codSucursalPertenece = TextBox17.Tag
            End If

        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        ' Machine settings are loaded only while saving is enabled and the receipt field is
        ' editable.
        If cmdGrabar.Enabled And TextBox3.ReadOnly = False Then
            ' A Tag of 0 means validation found no receipt type, so the else branch clears the
            ' printer name and the number.
            If Not (TextBox3.Tag = 0) Then
                ' A VENTAS value of "0" rejects the type for sales and exits before any DETPC
                ' read, which also skips the Fecha1_Validated call at the end.
                If funcion.Descripcion_Tabla("VENTAS", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "0" Then
                    Mensaje("Este comprobante no esta marcado para que se utilize en las Ventas, favor verificar!", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If
                ' Cleared first so that a failing lookup leaves an empty name, which the Finally
                ' block reports as no printer.
                nomImpresora = ""
                Try
                    ' Each DETPC read is filtered by the owning branch, the receipt code and this
                    ' machine's IpMaquina, which is passed as the value for the trailing "AND IP"
                    ' condition.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) 'asigno cual es la impresora fisica a utilizar.
                    NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' Style 103 returns the validity dates as dd/mm/yyyy text.
                    FechaValidezInicio = funcion.Descripcion_Tabla("convert(varchar(10),INICIOVALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    FechaValidez = funcion.Descripcion_Tabla("convert(varchar(10),VALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' ULTIMO is read only when a value exists; otherwise the number stays blank.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If TextBox4.Text <> "" Then
                        ' The next number is the last one plus 1, checked against the upper limit
                        ' RANGO2. With ULTIMO 150 and RANGO2 200 it gives 151, but with ULTIMO 200
                        ' it gives 201, which is over the limit and blanks the field.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        Else
                            ' The raw number is kept in Tag, and Text is rebuilt as the
                            ' three-character branch stamp code, then the expedition point, then
                            ' the number padded to seven digits. For example, Tag 151 gives a
                            ' suffix of "0000151".
                            TextBox4.Tag = TextBox4.Text
                            TextBox4.Text = ""
                            ' Receipts of type AUI use PuntoExpedicion2 and all other types use
                            ' PuntoExpedicion.
                            If TextBox3.Text = "AUI" Then
                                ' If the stamp code is not three characters long, the number stays
                                ' blank and a warning is shown, but TextBox4_Validated still runs.
                                If CodSucursalTimbrado.Length = 3 Then
                                    TextBox4.Text = (CodSucursalTimbrado.Trim) & PuntoExpedicion2 & CStr(TextBox4.Tag).PadLeft(7, "0"c)
                                Else
                                    Mensaje("El timbrado de la factura es Incorrecto. Verifique!", WinPopup1)
                                End If
                                TextBox4_Validated(Nothing, Nothing)
                            Else
                                If CodSucursalTimbrado.Length = 3 Then
                                    TextBox4.Text = (CodSucursalTimbrado.Trim) & PuntoExpedicion & CStr(TextBox4.Tag).PadLeft(7, "0"c)
                                Else
                                    Mensaje("El timbrado de la factura es Incorrecto. Verifique!", WinPopup1)
                                End If
                                TextBox4_Validated(Nothing, Nothing)
                            End If
                        End If
                    End If
                Catch
                    ' If any lookup fails, the receipt type, its label, the number and the printer
                    ' name are all cleared, so the user has to choose the type again.
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' The Finally block runs after both success and Catch. An empty or "0" printer
                    ' name means none is configured for this machine.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        ' PrinterSettings.IsValid checks the name against the installed printers.
                        ' An invalid name is cleared so that later code sees no printer.
                        Dim doc As New PrintDocument()
                        doc.PrinterSettings.PrinterName = nomImpresora
                        If (doc.PrinterSettings.IsValid) Then
                        Else
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        doc.Dispose()
                    End If
                End Try


            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If

        ' This call also runs when the block above was skipped because saving was disabled or the
        ' Tag was 0, but not after the VENTAS exit.
        Fecha1_Validated(Nothing, Nothing) 'para que realice los calculos de dias de vencimiento cuando terminen de seleccionar un tipo de comrpobante.

    End Sub
    ''' <summary>
    ''' Shows the date control's own message and, while saving is enabled, re-runs
    ''' TextBox4_Validated so its checks see the current date.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If cmdGrabar.Enabled Then
            TextBox4_Validated(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Validates the client and, while saving is enabled, picks the sale option.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled Then
            If TextBox2.Text <> "" Then
                ' With type AUI, RadioButton1 is chosen and can be changed. With the RANGOTICKET
                ' type, RadioButton1 is chosen and locked. Any other type selects RadioButton2 and
                ' leaves the group editable.
                If TextBox3.Text = "AUI" Then
                    RadioButton1.Checked = True
                    RadioButton2.Checked = False
                    GroupBox4.Enabled = True

                Else
                    If TextBox3.Tag = RANGOTICKET Then
                        RadioButton1.Checked = True
                        RadioButton2.Checked = False
                        GroupBox4.Enabled = False
                    Else
                        RadioButton2.Checked = True
                        RadioButton1.Checked = False
                        GroupBox4.Enabled = True

                    End If

                End If
                ' A generic client overrides the choice above for every receipt type, forcing
                ' RadioButton1 and locking GroupBox4.
                If TextBox2.Tag = CLIENTESGENERALES Then
                    RadioButton2.Checked = False
                    RadioButton1.Checked = True
                    GroupBox4.Enabled = False
                End If

                ' Client details are looked up by the typed number NUMCLIENTE, while the balance
                ' below uses the internal code held in TextBox2.Tag.
                TextBox11.Text = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                LimiteCredito = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                If Not (TextBox2.Tag = CLIENTESGENERALES) Then
                    ' The balance is taken in the sale currency TextBox6.Tag against the base
                    ' currency, up to the Fecha1 date. For generic clients saldo is not reassigned
                    ' and keeps its earlier value.
                    saldo = funcion.SaldoCliente(TextBox2.Tag, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena, EmpCodigo)
                End If
                diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)) 'para que tome los dias de vencimiento expresamente configurados en el cliente
                CalcularSaldo()
                'si los dias de vencimiento del cliente o en el tipo de comprobante estan en 0 se va a tomar por defecto 30, para no generar errores en la consulta de acumulados por fecha
                If diasVencimiento = 0 Then
                    diasVencimiento = 30
                End If
                ' PrimerVencimiento runs only after diasVencimiento has its final value, including
                ' the default of 30.
                PrimerVencimiento()
                TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                ClienteExento = Val(funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
                ' The vendor comes from the client record. The code goes into the Tag, the number
                ' into the Text, and the description, read by that number, into Label29. This
                ' overwrites any vendor entered earlier.
                TextBox7.Tag = funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                TextBox7.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' The description goes to a local Label that is not on the form, so no visible label changes,
    ''' and no popup is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim LblMonedaCotizacion As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, LblMonedaCotizacion, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        ' A Tag of 0 (no valid currency) falls back to MonedaPredeterminada. Otherwise the
        ' currency's decimals and exchange rate are loaded.
        If TextBox6.Tag = 0 Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
        Dim CotizacionPrincipal As String
        ' This returns CONFIGURACION.MONEDA1 only when it equals the chosen code. A match means
        ' the main currency is selected, so the rate is fixed at 1 and locked. For other
        ' currencies, only users with UsuNivel 1 may edit the rate.
        CotizacionPrincipal = funcion.Descripcion_Tabla("MONEDA1", "CONFIGURACION", "MONEDA1", TextBox6.Tag, EmpCodigo)
        If TextBox6.Tag = CotizacionPrincipal Then
            TxtMoneda1.Text = 1
            TxtMoneda1.Enabled = False
        Else
            If UsuNivel = 1 Then
                TxtMoneda1.Enabled = True
            Else
                TxtMoneda1.Enabled = False
            End If

        End If
    End Sub

End Class
End Namespace
