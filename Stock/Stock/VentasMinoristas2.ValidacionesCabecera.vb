' Validation handlers for the sales header fields: voucher type, date, customer, seller and
' currency. Each handler first resolves the typed code through validacion_codigo_tabla_dependiente
' and shows any message it returns, and most further work runs only while cmdGrabar is enabled.
' The handlers share form state: the voucher handler fills nomImpresora, NroTimbrado, the validity
' dates and the voucher number, and the customer handler reads TextBox3.Tag to pick the radio
' buttons. The customer handler computes the balance from TextBox6.Tag and Fecha1, so currency and
' date should be validated before the customer.
Imports Funcion.Funciones
Imports System.Data.SqlClient
Imports WinPopup.Popups
Imports Fecha
Imports TxtMoneda
Imports BD.Conexiones

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Resolves the typed voucher number against TIPOCOMPROBANTE by NUMTIPOCOMPRO and shows its
        ' description in Label20; the code below reads TextBox3.Tag as the voucher code.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled And TextBox3.ReadOnly = False Then

            ' A Tag of 0 means no voucher was resolved, so the Else branch clears the printer name
            ' and the voucher number.
            If TextBox3.Tag <> 0 Then
                nomImpresora = ""
                Try
                    ' Each DETPC lookup is keyed by branch, voucher code and this machine's IP,
                    ' which is passed as the value for the trailing IP column in the condition.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    FechaValidezInicio = funcion.Descripcion_Tabla("INICIOVALIDEZ", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    FechaValidez = funcion.Descripcion_Tabla("VALIDEZ", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)

                    ' ULTIMO is checked before it is read; leaving TextBox4 empty skips the
                    ' numbering below.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) = True Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If TextBox4.Text <> "" Then


                        ' The next number is the last one used plus one, e.g. ULTIMO 41 gives 42.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        ' RANGO2 is the upper limit of the range; a number above it leaves
                        ' TextBox4 empty instead of issuing it.
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) Then
                            TextBox4.Text = ""
                        Else
                            ' The bare sequence number is kept in Tag, and Text is rebuilt as the
                            ' formatted voucher number.
                            TextBox4.Tag = TextBox4.Text
                            TextBox4.Text = ""

                            If TextBox3.Text = "AUI" Then
                                ' The format is "001", the expedition point, then the sequence
                                ' padded to 7 digits; with an expedition point of 002, sequence 42
                                ' becomes 0010020000042. AUI vouchers use PuntoExpedicion2 and all
                                ' other vouchers use PuntoExpedicion.
                                TextBox4.Text = "001" & Principal.PuntoExpedicion2 & CStr(TextBox4.Tag).PadLeft(7, "0"c)
                                ' Calls TextBox4's Validated handler directly with Nothing
                                ' arguments, so the generated number is validated as if typed.
                                TextBox4_Validated(Nothing, Nothing)
                            Else
                                TextBox4.Text = "001" & Principal.PuntoExpedicion & CStr(TextBox4.Tag).PadLeft(7, "0"c)
                                TextBox4_Validated(Nothing, Nothing)

                            End If

                        End If

                    End If
                Catch
                    ' Any failure in the lookups clears the voucher selection and number, so the
                    ' user must enter the voucher again.
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' Finally runs after success and after the Catch alike, so the printer check
                    ' always happens; both an empty name and "0" count as missing.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        ' The PrintDocument is used only to test the name against the installed
                        ' printers through PrinterSettings.IsValid, and it is disposed right
                        ' afterwards.
                        Dim prtPrint As New System.Drawing.Printing.PrintDocument
                        prtPrint.PrinterSettings.PrinterName = nomImpresora
                        If Not prtPrint.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        prtPrint.Dispose()
                    End If
                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If cmdGrabar.Enabled Then
            ' ControlFechaCierre rejects dates that are not later than the current closing date,
            ' and the field is cleared and refocused.
            If ControlFechaCierre(Fecha1.FechaCadena) = False Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
                Fecha1.Text = ""
                Fecha1.Focus()
            Else
                ' Gets the server date by passing a column expression into Descripcion_Tabla;
                ' style 103 returns dd/mm/yyyy text, and CDate reads that text under the current
                ' culture.
                If Fecha1.FechaDate > CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)) Then
                    ' Level 1 users only get a warning and keep the date; other users have it
                    ' cleared. Together with the check below, they must enter exactly the server
                    ' date.
                    If UsuNivel = 1 Then
                        MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                    Else
                        MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                        Fecha1.ResetText()
                        Fecha1.Focus()
                    End If
                    Exit Sub
                End If
                ' Runs the server date query a second time, because the first branch exits before
                ' this check is reached.
                If CDate(Fecha1.FechaDate) < CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)) Then
                    If UsuNivel = 1 Then
                        MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                    Else
                        MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                        Fecha1.ResetText()
                        Fecha1.Focus()
                    End If
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Resolves the customer by NUMCLIENTE and shows the trimmed surname and name in Label19.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            If TextBox2.Text <> "" Then

                ' AUI vouchers select RadioButton1 with GroupBox4 enabled; the ticket voucher type
                ' selects RadioButton1 with the group locked; any other type selects RadioButton2.
                If TextBox3.Text = "AUI" Then
                    RadioButton1.Checked = True
                    RadioButton2.Checked = False
                    GroupBox4.Enabled = True
                Else
                    If TextBox3.Tag = Principal.RANGOTICKET Then
                        RadioButton1.Checked = True
                        RadioButton2.Checked = False
                        GroupBox4.Enabled = False
                    Else
                        RadioButton2.Checked = True
                        RadioButton1.Checked = False
                        GroupBox4.Enabled = True
                    End If
                End If
                ' The general customer overrides the voucher-based choice and always forces
                ' RadioButton1 with GroupBox4 disabled.
                If TextBox2.Tag = CLIENTESGENERALES Then
                    RadioButton2.Checked = False
                    RadioButton1.Checked = True
                    GroupBox4.Enabled = False
                End If

                TextBox11.Text = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)

                ' Wraps LIMCREDITO in ISNULL inside the column argument, so a customer without a
                ' limit yields 0.
                LimiteCredito = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, Principal.EmpCodigo)

                If TextBox2.Tag <> CLIENTESGENERALES Then
                    ' The balance is computed only for specific customers; for the general
                    ' customer, saldo keeps whatever value it held before.
                    saldo = funcion.SaldoCliente(TextBox2.Tag, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena, EmpCodigo)
                End If

                diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
                ' CalcularSaldo runs before the 30-day default below is applied, so only
                ' PrimerVencimiento sees that default.
                CalcularSaldo()
                If diasVencimiento = 0 Then
                    diasVencimiento = 30
                End If

                PrimerVencimiento()

                TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                ClienteExento = Val(funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
                ' The seller comes from the customer's CODVENDEDOR, and two more lookups translate
                ' it to its number and description.
                TextBox7.Tag = funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                TextBox7.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim, EmpCodigo)
            End If


        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' The description goes to a throwaway Label and no popup is passed, so currency lookup
        ' messages are not shown.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, New Label, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        ' An unresolved currency (Tag 0) falls back to the default currency; otherwise the
        ' decimals and exchange rate are loaded for the chosen one.
        If TextBox6.Tag = 0 Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

End Class
End Namespace
