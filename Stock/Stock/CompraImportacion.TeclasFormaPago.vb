Imports MetroFramework
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class CompraImportacion
    Inherits System.Windows.Forms.Form

    Private Sub TxtMoneda32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case Keys.Return
                Select Case TextBox5.Text.Trim
                    Case "CHE"
                        TabControl1.SelectedTab = TabPage3
                        TextBox30.Focus()

                        TextBox26.Tag = TextBox2.Tag
                        TextBox26.Text = Label19.Text

                    Case "TAR"
                        If TextBox32.Text.Trim = "" Then
                            TabControl1.SelectedTab = TabPage4
                            TextBox32.Focus()
                        End If
                    Case "NC"
                        If TextBox33.Text.Trim = "" Then
                            TabControl1.SelectedTab = TabPage5
                            TextBox33.Focus()
                        End If
                    Case Else
                        LimpiarCheque()
                        LimpiarTarjeta()
                        LimpiarNotaCredito()
                        cmdAceptaFormaPago.Focus()
                End Select
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Keys.Return
                    TextBox29.Focus()
                Case 42
                    Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                    If Campo_clave_tablas <> "0" Then
                        TextBox30.Tag = Val(Campo_clave_tablas)
                        TextBox30.Text = Campo_numero_tablas
                        Label67.Text = Campo_descripcion_tablas
                    End If
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox27_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Keys.Return
                    TextBox26.Focus()
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox26_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Keys.Return
                    TextBox28.Focus()
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox28_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        Dim nops As String
        nops = "0123456789/*" & Chr(Keys.Back) & Chr(Keys.Return) & " "
        If InStr(nops, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5) Then TextBox28.AppendText("/")
            Select Case KeyAscii
                Case Keys.Return
                    TabControl1.SelectedTab = TabPage2
                    cmdAceptaFormaPago.Focus()
                Case 42
                    TextBox28.Text = Now.AddDays(30).ToShortDateString
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Keys.Return
                    TextBox31.Focus()
                Case 42
                    Buscar_Tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "Buscar Tipo de Tarjetas", "", "", "", "", "", "", "", "", "", "", "", "")
                    If Campo_clave_tablas <> "0" Then
                        TextBox32.Tag = Val(Campo_clave_tablas)
                        TextBox32.Text = Campo_numero_tablas
                        Label68.Text = Campo_descripcion_tablas
                    End If
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox31_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case Keys.Return
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaPago.Focus()
        End Select

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox33_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case Keys.Return
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaPago.Focus()
        End Select

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Keys.Return
                    TextBox19.Focus()
                Case 42
                    Buscar_Tabla("TIPODEBITO", "DESTIPODEBITO", "CODTIPODEBITO", "NUMTIPODEBITO", "Buscar Tipo de Movimiento", "", "", "", "", "", "", "", "", "", "", "", "")
                    If Campo_clave_tablas <> "0" Then
                        TextBox13.Tag = Val(Campo_clave_tablas)
                        TextBox13.Text = Campo_numero_tablas
                        Label51.Text = Campo_descripcion_tablas
                    End If
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Keys.Return
                    TextBox27.Focus()
                Case 42
                    Buscar_Tabla("TIPOCHEQUE", "DESTIPOCHEQUE", "CODTIPOCHEQUE", "NUMTIPOCHEQUE", "Buscar Tipo de Cheque", "", "", "", "", "", "", "", "", "", "", "", "")
                    If Campo_clave_tablas <> "0" Then
                        TextBox19.Tag = Val(Campo_clave_tablas)
                        TextBox19.Text = Campo_numero_tablas
                        Label64.Text = Campo_descripcion_tablas
                    End If
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Keys.Return
                    TextBox13.Focus()
                Case 42
                    Buscar_Tabla("CUENTABANCARIA", "DESCRIPCION", "CODBANCO", "NUMCUENTA", "Buscar Cuenta Bancaria", "CODBANCO = " & Val(TextBox30.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                    If Campo_clave_tablas <> "0" Then
                        TextBox29.Tag = Val(Campo_clave_tablas)
                        TextBox29.Text = Campo_numero_tablas
                        Label50.Text = Campo_descripcion_tablas
                    End If
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda32.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub
    Private Sub TextBox24_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda32.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda32_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda32.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox24.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            TextBox5.Focus()
        End If
    End Sub
    Private Sub TextBox13_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()

            Case Keys.Down
                TextBox19.Focus()

        End Select
    End Sub
    Private Sub TextBox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()

            Case Keys.Down
                TextBox27.Focus()

        End Select
    End Sub
    Private Sub TextBox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()

            Case Keys.Down
                TextBox13.Focus()

        End Select
    End Sub
    Private Sub TextBox27_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()

            Case Keys.Down
                TextBox26.Focus()

        End Select
    End Sub
    Private Sub TextBox28_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()

            Case Keys.Down
                TextBox30.Focus()

        End Select
    End Sub
    Private Sub TextBox26_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox27.Focus()

            Case Keys.Down
                TextBox28.Focus()

        End Select
    End Sub
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated


        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox5, Label60, "CODTIPOPAGO", "TIPOPAGO", "DESTIPOPAGO", "NUMTIPOPAGO", EmpCodigo), WinPopup1)
        CodTipoPago = TextBox5.Tag
        TipoPago = TextBox5.Text.Trim
    End Sub
    Private Sub TextBox24_Validated(sender As Object, e As EventArgs) Handles TextBox24.Validated

        If TextBox5.Text.Trim = "" Then Exit Sub

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox24, Label55, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)

        If cmdAceptaFormaPago.Enabled = True Then
            If TextBox24.Text.Trim = "" Then
                MonedaPredeterminadaPago()
                TxtMoneda32.Focus()
            Else
                MonedaCotizacionPago()
                codmoneda = TextBox24.Tag
                Moneda = TextBox24.Text
                DecimalMonedaPago()
            End If
        End If

        If Moneda = TextBox6.Text Then
            TxtMoneda32.Text = Math.Round(diferencia, canDecimalesFormaPago)
        Else
            aux = TxtMoneda1.Text
            importeAuxiliar = diferencia * aux

            aux = TxtMoneda36.Text
            TxtMoneda32.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaPago)

        End If
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
    End Sub
    Private Sub TextBox30_Validated(sender As Object, e As EventArgs) Handles TextBox30.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox30, Label67, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo), WinPopup1)

    End Sub
    Private Sub TextBox27_Validated(sender As Object, e As EventArgs) Handles TextBox27.Validated

        If cmdAceptaFormaPago.Enabled = True Then
            If TextBox30.Text.Length = 0 Or TextBox27.Text.Length = 0 Then Exit Sub

            TextBox30.Tag = funcion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)
            CodDebito = funcion.Validar_Tabla("CODDEBITO", "DEBITOS", "CODBANCO = " & TextBox30.Tag & " AND NUMBOLETA", TextBox27.Text.Trim, EmpCodigo)

            If CodDebito <> 0 Then
                If MsgBox("Este Cheque ya existe.¿Desea actualizar el importe del cheque con el importe afectado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
                    TextBox26.Text = funcion.Descripcion_Tabla("NOMBREBENE", "DEBITOS", "CODDEBITO", CodDebito, EmpCodigo)
                    TextBox28.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENCIMIENTO,103)", "DEBITOS", "CODDEBITO", CodDebito, EmpCodigo)
                    TextBox26.Focus()
                Else
                    Mensaje("Operación Cancelada", WinPopup1)
                    TextBox27.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("Cheque nuevo", WinPopup1)
            End If
        End If


    End Sub
    Private Sub TextBox28_Validated(sender As Object, e As EventArgs) Handles TextBox28.Validated

        If cmdAceptaFormaPago.Enabled = False Then Exit Sub

        If TextBox28.Text.Trim = "" Then Exit Sub
        If IsDate(TextBox28.Text.Trim) = False Then
            Mensaje("La fecha esta mal escrita", WinPopup1)
            TextBox28.Text = ""
        End If
    End Sub

    Private Sub TextBox32_Validated(sender As Object, e As EventArgs) Handles TextBox32.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox32, Label68, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", EmpCodigo), WinPopup1)

    End Sub
    Private Sub TextBox13_Validated(sender As Object, e As EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox13, Label51, "CODTIPODEBITO", "TIPODEBITO", "DESTIPODEBITO", "NUMTIPODEBITO", EmpCodigo), WinPopup1)

    End Sub


    Private Sub TextBox19_Validated(sender As Object, e As EventArgs) Handles TextBox19.Validated
        Dim rangoinicio As Long

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox19, Label64, "CODTIPOCHEQUE", "TIPOCHEQUE", "DESTIPOCHEQUE", "NUMTIPOCHEQUE", EmpCodigo), WinPopup1)

        rangoinicio = funcion.Descripcion_Tabla("RANGO2", "CHEQUERA", "CODBANCO = " & Val(TextBox30.Tag) & "" & "  and CODTIPOCHEQUE = " & Val(TextBox19.Tag) & " AND NUMCUENTA", TextBox29.Text.Trim, EmpCodigo)

        If rangoinicio < Val(funcion.Descripcion_Tabla("ULTIMONUMERO+1", "CHEQUERA", "CODBANCO = " & Val(TextBox30.Tag) & "" & "  and CODTIPOCHEQUE = " & Val(TextBox19.Tag) & " AND NUMCUENTA", TextBox29.Text.Trim, EmpCodigo)) Then
            Mensaje("El número de Cheque generado supera el rango establecido, verifique la chequera", WinPopup1)
            TextBox27.Text = ""
            Exit Sub
        End If

        TextBox27.Text = funcion.Descripcion_Tabla("ULTIMONUMERO+1", "CHEQUERA", "CODBANCO = " & Val(TextBox30.Tag) & "" & "  and CODTIPOCHEQUE = " & Val(TextBox19.Tag) & " AND NUMCUENTA", TextBox29.Text.Trim, EmpCodigo)
        If TextBox27.Text = "0" Then TextBox27.Text = ""

    End Sub
    Private Sub TextBox29_Validated(sender As Object, e As EventArgs) Handles TextBox29.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox29, Label50, "CODBANCO", "CUENTABANCARIA", "DESCRIPCION", "CODBANCO = " & Val(TextBox30.Tag) & " AND NUMCUENTA", EmpCodigo), WinPopup1)

        If TextBox30.Text.Trim <> "" And TextBox29.Text.Trim <> "" Then
            Label50.Tag = funcion.Descripcion_Tabla("CODMONEDA", "CUENTABANCARIA", "CODBANCO = " & Val(TextBox30.Tag) & " AND NUMCUENTA", TextBox29.Text, EmpCodigo)

            If Val(Label50.Tag) <> Val(TextBox24.Tag) Then
                Mensaje("La moneda de la cuenta es distinta a la ingresada", WinPopup1)
                TextBox29.Focus()
            End If
        End If


    End Sub

    Private Sub MonedaPredeterminadaPago()
        Try

            Dim data As New DataSet
            data = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")


            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()

            Label55.DataBindings.Add(New Binding("Text", data, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", data, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", data, "Table.CODMONEDA"))

            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()


            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text


            DecimalMonedaPago()
            MonedaCotizacionPago()

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If TextBox24.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
        End Try

    End Sub
End Class
End Namespace
