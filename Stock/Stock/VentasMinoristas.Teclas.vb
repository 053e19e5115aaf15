Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Quote lookup. A voucher type in TextBox8 is required before any key is accepted. Enter adds
    ''' the chosen quote, and '*' opens the search.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox8.Focus()
            e.Handled = True
            Exit Sub
        End If

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then AgregarPresupuestoVenta()

            If KeyAscii = 42 Then

                ' The search lists only this client's quotes (TextBox2.Tag) for this voucher type
                ' (TextBox8.Tag) that are open (ESTADO = 0) and not yet linked in
                ' VENTASPRESUPUESTO.
                Buscar_Tabla("PRESUPUESTOVENTAS", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "CODPRESUPUESTO", "NUMPRESUPUESTO", "Buscar Presupuesto de Venta", "CODCLIENTE = " & Val(TextBox2.Tag) & " AND CODPRESUPUESTO NOT IN (SELECT CODPRESUPUESTO FROM VENTASPRESUPUESTO) " & " AND ESTADO = 0 AND CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")

                ' A key of 0 means nothing was picked. Tag and Text are cleared together so the
                ' field never shows a number without its key.
                If Campo_clave_tablas = 0 Then
                    TextBox5.Tag = 0
                    TextBox5.Text = ""
                Else
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                End If
                ' Keeps the '*' out of the text.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Container lookup. Enter on an empty field jumps to cmdAceptarEnvase, otherwise to
    ''' TxtMoneda28. '*' opens the search.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                If TextBox19.Text = "" Then
                    cmdAceptarEnvase.Focus()
                Else
                    TxtMoneda28.Focus()
                End If
            End If

            If KeyAscii = 42 Then

                Buscar_Tabla("ENVASE", "DESENVASE", "CODENVASE", "NUMENVASE", "Buscar Envase", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")

                ' A key of 0 clears the number, key and description label together.
                If Campo_clave_tablas = 0 Then
                    TextBox19.Tag = 0
                    TextBox19.Text = ""
                    Label39.Text = ""
                Else
                    TextBox19.Tag = Campo_clave_tablas
                    TextBox19.Text = Campo_numero_tablas
                    Label39.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves focus TxtMoneda28, then TxtMoneda30, then TextBox21. No characters are filtered
    ''' here.
    ''' </summary>
    Private Sub TxtMoneda28_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TxtMoneda30.Focus()

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TextBox21.Focus()

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down walk a closed loop: TextBox17, TextBox3, Fecha1, TextBox2, TextBox7, TextBox18,
    ''' TextBox6, TxtMoneda1, TxtMoneda17, TextBox9, TxtMoneda33, TxtMoneda3, TxtMoneda4, TxtMoneda5
    ''' and back to TextBox17. Changing one handler needs the matching change in its neighbour.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda5.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox17.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox3.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                Fecha1.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox2.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox7.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox18.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox6.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda17.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda17_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda17.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda1.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            ' Up from TextBox9 goes to TextBox2, not back to TxtMoneda17.
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox2.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda33.Focus()
        End Select
    End Sub

    Private Sub txtmoneda33_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda33.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox9.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda33.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda3.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda4.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox17.Focus()
        End Select
    End Sub
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda13.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                NumericUpDown1.Focus()
        End Select
    End Sub
    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda1.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox3.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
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
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda5.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TextBox8 and TextBox5 form a two-field loop: either arrow key moves to the other one.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox5.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox8.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox8.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox19 and TxtMoneda28 form a two-field loop in the same way.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda28.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda28.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda28_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda28.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox19.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox19.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' From TxtMoneda30, Up returns to TxtMoneda28 and Down to TextBox19.
    ''' </summary>
    Private Sub TxtMoneda30_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda30.KeyDown
        'obtenemos en e.KeyCode el codigo de la tecla presionada
        Select Case e.KeyCode
            Case Keys.Up
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TxtMoneda28.Focus()
            Case Keys.Down
                'MOVER EL FOCO A UN CONTROL DETERMINADO
                TextBox19.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Validates the branch code, then resolves codSucursalPertenece. This must run before
    ''' TextBox3_Validated, because every DETPC query there filters on codSucursalPertenece.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        If TextBox17.Text <> "" Then

            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox17.Tag), EmpCodigo)
            ' ISNULL turns a missing parent into 0, so 0 means "no parent" and the branch's own
            ' code is used.
            If codSucursalPertenece = 0 Then codSucursalPertenece = TextBox17.Tag

        End If
    End Sub
    ''' <summary>
    ''' Validates the voucher type and loads this workstation's settings for the branch and voucher
    ''' type: printer, tax stamp, validity dates and next number. It only does this while cmdGrabar
    ''' is enabled and TextBox3 is editable.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

        If cmdGrabar.Enabled And Not TextBox3.ReadOnly Then
            If Not TextBox3.Tag = 0 Then

                ' A VENTAS value of "0" means the voucher type is not enabled for sales. The Exit
                ' Sub here also skips the Fecha1_Validated call at the end.
                If funcion.Descripcion_Tabla("VENTAS", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "0" Then
                    Mensaje("Este comprobante no esta marcado para que se utilize en las Ventas, favor verificar!", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If

                ' Cleared first so a failed read leaves no printer name from an earlier voucher
                ' type.
                nomImpresora = ""

                Try
                    ' Every DETPC read uses the same key: parent branch, voucher type and this
                    ' machine's IP. The IP is passed as the compared value for the trailing "AND
                    ' IP" column.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    FechaValidezInicio = funcion.Descripcion_Tabla("convert(varchar(10),INICIOVALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    FechaValidez = funcion.Descripcion_Tabla("convert(varchar(10),VALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    ' ULTIMO is checked for existence first, so a workstation with no row gets a
                    ' blank number rather than a read of a missing value.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If


                    If Not TextBox4.Text = "" Then
                        ' The next number is the last one used plus one. For example, ULTIMO 150
                        ' gives 151.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        ' Numbers past the upper limit RANGO2 are not offered. For example, with
                        ' RANGO2 500 and ULTIMO 500, 501 is over the limit and the field is
                        ' blanked.
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        Else

                            ' Tag keeps the bare sequence number and Text is rebuilt in printed
                            ' form. That form is the 3-character CodSucursalTimbrado, then the
                            ' expedition point, then the sequence padded to 7 digits. For example,
                            ' tag 151 ends in "0000151".
                            TextBox4.Tag = TextBox4.Text
                            TextBox4.Text = ""
                            ' These two voucher codes take PuntoExpedicion2; all others take
                            ' PuntoExpedicion.
                            If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then
                                If CodSucursalTimbrado.Length = 3 Then
                                    TextBox4.Text = CodSucursalTimbrado.Trim & PuntoExpedicion2 & CStr(TextBox4.Tag).PadLeft(7, "0"c)
                                Else
                                    Mensaje("El timbrado de la factura es Incorrecto. Verifique!", WinPopup1)
                                End If

                                TextBox4_Validated(Nothing, Nothing)
                            Else
                                If CodSucursalTimbrado.Length = 3 Then
                                    TextBox4.Text = CodSucursalTimbrado.Trim & PuntoExpedicion & CStr(TextBox4.Tag).PadLeft(7, "0"c)
                                Else
                                    Mensaje("El timbrado de la factura es Incorrecto. Verifique!", WinPopup1)
                                End If

                                TextBox4_Validated(Nothing, Nothing)

                            End If
                        End If

                    End If

                Catch ex As Exception
                    ' On any read error the voucher type itself is cleared, so the user has to
                    ' enter it again. The Finally block still runs and reports the missing
                    ' printer.
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' Both an empty name and "0" count as no printer defined for this machine.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        'se establece el objeto que se va a imprimir
                        Dim PrintDocument1 As New Printing.PrintDocument
                        'se establece la impresora que va a utilizar para imprimir
                        PrintDocument1.PrinterSettings.PrinterName = nomImpresora
                        'se verifica que la impresora sea válida
                        If Not PrintDocument1.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            ' An unusable printer is stored as an empty name, the same as no
                            ' printer.
                            nomImpresora = ""
                        End If
                        'siempre se debe liberar los recursos usados
                        PrintDocument1.Dispose()
                    End If
                End Try
            Else
                ' With no voucher type selected, the printer and number are dropped so nothing is
                ' kept from an earlier selection.
                nomImpresora = ""
                TextBox4.Text = ""

            End If
        End If
        Fecha1_Validated(Nothing, Nothing)
    End Sub

End Class
End Namespace
