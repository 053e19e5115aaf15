' Keyboard and validation handlers for the payment section of the purchase form. Enter and the
' arrow keys move focus from field to field, '*' opens a lookup, and leaving a field checks its
' code against its table. The payment type typed in TextBox17 picks the next tab: cheque fields on
' TabPage3, card fields on TabPage4, the credit-note field on TabPage5. Each path ends back on
' TabPage2 at cmdAceptaFormaPago. Choosing a currency turns the pending difference into the amount
' field, using the buy rates loaded for the document date. The cheque handlers read keys that
' earlier fields left in their Tag, so the bank must be set before the account, and both before
' the cheque type that proposes the next cheque number.
Namespace stock
Partial Public Class Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Currency field. Enter moves to the amount. '*' opens the MONEDA lookup and fills the number
    ''' (Text), the internal key (Tag) and the description (Label55). Unlike most fields here, keys
    ''' are not filtered through StringCadena.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda32.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The fields are only overwritten when the lookup leaves a key other than 0; a key of
            ' 0 keeps the previous values.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox24.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox24.Text = MdBuscador.Campo_numero_tablas.Trim
                Label55.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' The '*' is marked handled so the star itself never lands in the text box.
            e.Handled = True
        End If
        ' A character code of 0 is how these handlers mark a key to discard; setting Handled stops
        ' it from reaching the control.
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Amount field. On Enter the payment type code in TextBox17 decides where the user goes next.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            Select Case TextBox17.Text.Trim
                ' For a cheque, open the cheque tab at the bank field. TextBox26 is prefilled from
                ' the Tag of TextBox2 and the text of Label19.
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    TextBox26.Tag = TextBox2.Tag
                    TextBox26.Text = Label19.Text
                Case "TAR"
                    ' Card and credit note only jump to their tab while its first field is still
                    ' empty; once that field is filled, Enter leaves focus on the amount.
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
                    ' Any other payment type needs no extra data, so leftover cheque, card and
                    ' credit-note entries are cleared before focus moves to the accept button.
                    LimpiarCheque()
                    LimpiarTarjeta()
                    LimpiarNotaCredito()
                    cmdAceptaFormaPago.Focus()
            End Select
        End If
        If tecla = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Bank field of the cheque tab. Keys missing from the StringCadena whitelist become 0 and are
    ''' discarded at the end. Enter goes on to the account, and '*' opens the BANCO lookup.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox29.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                ' Tag keeps the numeric bank key that the account, chequera and DEBITOS queries
                ' below build their conditions from.
                TextBox30.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox30.Text = MdBuscador.Campo_numero_tablas
                Label67.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Cheque number field, filtered by StringCadena; Enter moves to TextBox26.
    ''' </summary>
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox26.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Filtered by StringCadena; Enter moves on to the date field.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox28.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' The date field has its own whitelist: digits, '/', '*', backspace, Enter and space.
        Dim strCadena As String = "0123456789/*" & Chr(8) & Chr(13) & " "
        If InStr(strCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else

            ' Slashes are added automatically. When a digit is typed and the text already holds 2
            ' or 5 characters, '/' is appended first and the digit lands after it. For example,
            ' "12" plus the key 0 becomes "12/0".
            If (tecla >= 48 And tecla <= 57 And (TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5)) Then
                TextBox28.AppendText("/")
            End If
            ' Enter on the date closes the cheque entry and returns to the main payment tab.
            If tecla = 13 Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaPago.Focus()
            End If

            If tecla = 42 Then
                ' '*' fills in today plus 30 days in the current culture's short date format and
                ' is swallowed, so the star is not added.
                TextBox28.Text = Now.AddDays(30).ToShortDateString
                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Card type field. Enter goes to TextBox31. '*' opens the TIPOTARJETA lookup and stores the
    ''' key in Tag, the number in Text and the description in Label68.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox31.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox32.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox32.Text = MdBuscador.Campo_numero_tablas
                Label68.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Last card field. Enter returns to TabPage2 and the accept button; there is no whitelist
    ''' filtering here.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaPago.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Credit-note field. Like the card's last field, Enter goes straight back to the accept
    ''' button.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaPago.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Debit type field in the cheque chain, between the account and the cheque type. '*' opens the
    ''' TIPODEBITO lookup.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox19.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("TIPODEBITO", "DESTIPODEBITO", "CODTIPODEBITO", "NUMTIPODEBITO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox18.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox18.Text = MdBuscador.Campo_numero_tablas
                Label51.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Cheque type field. Enter leads to the cheque number. Leaving it runs TextBox19_Validated,
    ''' which proposes the next number from the chequera.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox27.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("TIPOCHEQUE", "DESTIPOCHEQUE", "CODTIPOCHEQUE", "NUMTIPOCHEQUE", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox19.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox19.Text = MdBuscador.Campo_numero_tablas
                Label64.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Account field. Enter goes to the debit type. '*' opens the BuscarProducto search, which is
    ''' configured through the shared CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus
    ''' variables set just before ShowDialog.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox18.Focus()
        End If

        If tecla = 42 Then
            Dim f As New BuscarProducto
            CodigoBus = "CODBANCO"
            NumCodigoBus = "NUMCUENTA"
            DescripcionBus = "DESCRIPCION"
            NombretablaBus = "CUENTABANCARIA"
            ' The condition limits accounts to the bank chosen in TextBox30. Val on an empty Tag
            ' gives 0, so with no bank chosen the filter reads CODBANCO = 0.
            f.sentencia_where = "CODBANCO = " & Val(TextBox30.Tag) & " AND CODEMPRESA = "
            f.Text = "Buscar Cuenta"
            f.ShowDialog()
            ' The account number is copied only when the dialog returns OK; the dialog is disposed
            ' either way.
            If f.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim parametro As parametros
                parametro = f.ResultadoBusqueda
                TextBox29.Text = parametro.NumBuscar
            End If
            f.Dispose()
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Up and Down cycle among the general fields: type, currency and amount. Down from the amount
    ''' wraps to the type, and Up from the type goes to the card type field.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub


    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TxtMoneda32.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda32.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox24.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox17.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys on the cheque tab follow the Enter order: bank, account, debit type, cheque type,
    ''' number, TextBox26, date. Down from the date wraps to the bank.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox27.Focus()
        End Select
    End Sub


    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub


    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub
    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub


    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox27.Focus()
            Case Keys.Down
                TextBox28.Focus()
        End Select
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        ' Checks the payment type against TIPOPAGO for the company and shows whatever text the
        ' validator returns. Its key and trimmed code are then copied to CodTipoPago and TipoPago.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox17, Label60, "CODTIPOPAGO", "TIPOPAGO", "DESTIPOPAGO", "NUMTIPOPAGO", EmpCodigo))
        CodTipoPago = TextBox17.Tag
        TipoPago = TextBox17.Text.Trim
    End Sub
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        ' This runs only once a payment type is present. After the check, an empty currency falls
        ' back to the default one; otherwise the rate, key and decimal count are loaded for the
        ' typed currency.
        If TextBox17.Text.Trim <> "" Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox24, Label55, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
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
            ' This parses as (Moneda = TextBox6.Text) = True. When the payment currency matches
            ' TextBox6, the difference is copied as is. Otherwise it becomes diferencia ×
            ' TxtMoneda1 ÷ TxtMoneda36. For example, 100 × 3 ÷ 7 = 42.857…, which rounds to 42.86
            ' with two decimals.
            If Moneda = TextBox6.Text = True Then
                TxtMoneda32.Text = Math.Round(diferencia, canDecimalesFormaPago)
            Else
                ' aux is reused for both rates, and each is read from its text box just before it
                ' is used.
                aux = TxtMoneda1.Text
                importeAuxiliar = diferencia * aux
                aux = TxtMoneda36.Text
                TxtMoneda32.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaPago)
            End If
            TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        End If

    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        ' Checks the bank number against BANCO and shows the validator's message.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox30, Label67, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo))
    End Sub
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        ' Runs only when accepting is enabled and both bank and number are filled. The bank key is
        ' re-read from its number, then DEBITOS is searched for a NUMBOLETA equal to this cheque
        ' number under that bank.
        If cmdAceptaFormaPago.Enabled = True Then
            If TextBox30.Text.Length <> 0 And TextBox27.Text.Length <> 0 Then
                TextBox30.Tag = sentFuncion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)
                If sentFuncion.Validar_Tabla_cod_string("NUMBOLETA", "DEBITOS", "CODBANCO = " & TextBox30.Tag & " AND NUMBOLETA", TextBox27.Text.Trim, EmpCodigo) Then
                    ' A repeated number is kept only if the user agrees to add this invoice to the
                    ' existing cheque: Yes sets modificaCheque to "S", and No clears the number,
                    ' refocuses it and sets "N". A number that is not found only shows "Cheque
                    ' nuevo" and leaves modificaCheque untouched.
                    If MsgBox("¿Este cheque ya fue ingresado al sistema, desea sumar el total de esta factura al total del cheque?", MsgBoxStyle.YesNo, "Cheque") = MsgBoxResult.No Then
                        TextBox27.Text = ""
                        TextBox27.Focus()
                        modificaCheque = "N"
                    Else
                        modificaCheque = "S"
                    End If
                Else
                    Mensaje("Cheque nuevo")
                End If
            End If
        End If
    End Sub
    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        ' A non-empty date that IsDate cannot parse under the current culture is reported and
        ' erased; an empty date passes.
        If cmdAceptaFormaPago.Enabled = True Then
            If TextBox28.Text.Trim <> "" Then
                If Not IsDate(TextBox28.Text.Trim) Then
                    Mensaje("La fecha esta mal escrita")
                    TextBox28.Text = ""
                End If
            End If
        End If

    End Sub
    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        ' Checks the card type against TIPOTARJETA.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox32, Label68, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", EmpCodigo))
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        ' Checks the debit type against TIPODEBITO.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox18, Label51, "CODTIPODEBITO", "TIPODEBITO", "DESTIPODEBITO", "NUMTIPODEBITO", EmpCodigo))

    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Dim cheque As Long
        ' Validates the cheque type, then reads the chequera row for this bank, cheque type and
        ' account (TextBox30.Tag, TextBox19.Tag, TextBox29) to propose the next number.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox19, Label64, "CODTIPOCHEQUE", "TIPOCHEQUE", "DESTIPOCHEQUE", "NUMTIPOCHEQUE", EmpCodigo))
        ' RANGO2 is read as the chequera's upper bound. The next number is requested with the
        ' column expression ULTIMONUMERO+1, so the value returned is already one past the last
        ' used number.
        cheque = CLng(sentFuncion.Descripcion_Tabla("RANGO2", "CHEQUERA", "CODBANCO = " & TextBox30.Tag & "" & "  and CODTIPOCHEQUE = " & TextBox19.Tag & " AND NUMCUENTA", TextBox29.Text.Trim, EmpCodigo))

        ' With RANGO2 500 and ULTIMONUMERO 499, the next number is 500; it fits and fills the
        ' number field. With ULTIMONUMERO 500, the next number is 501, which is above 500, so the
        ' number is cleared with a warning.
        If cheque < Val(sentFuncion.Descripcion_Tabla("ULTIMONUMERO+1", "CHEQUERA", "CODBANCO = " & TextBox30.Tag & "" & "  and CODTIPOCHEQUE = " & TextBox19.Tag & " AND NUMCUENTA", TextBox29.Text.Trim, EmpCodigo)) Then
            Mensaje("El número de Cheque generado supera el rango establecido, verifique la chequera")
            TextBox27.Text = ""
        Else
            TextBox27.Text = sentFuncion.Descripcion_Tabla("ULTIMONUMERO+1", "CHEQUERA", "CODBANCO = " & TextBox30.Tag & "" & "  and CODTIPOCHEQUE = " & TextBox19.Tag & " AND NUMCUENTA", TextBox29.Text.Trim, EmpCodigo)
            ' A result of "0" is shown as blank instead of as cheque number 0.
            If TextBox27.Text = "0" Then
                TextBox27.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        ' Validates the account within the selected bank. When bank and account are both given,
        ' the account's currency key is kept in Label50.Tag.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox29, Label50, "CODBANCO", "CUENTABANCARIA", "DESCRIPCION", "CODBANCO = " & Val(TextBox30.Tag) & " AND NUMCUENTA", EmpCodigo))
        If TextBox30.Text.Trim <> "" And TextBox29.Text.Trim <> "" Then
            Label50.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "CUENTABANCARIA", "CODBANCO = " & Val(TextBox30.Tag) & " AND NUMCUENTA", TextBox29.Text, EmpCodigo)
            ' A currency that differs from the payment currency in TextBox24.Tag is reported and
            ' focus returns to the account; Val treats missing values as 0.
            If Val(Label50.Tag) <> Val(TextBox24.Tag) Then
                Mensaje("La moneda de la cuenta es distinta a la ingresada")
                TextBox29.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills the currency fields with the company's default currency, as returned by
    ''' Predeterminado, which is given PRIORIDAD.
    ''' </summary>
    Private Sub MonedaPredeterminadaPago()
        Dim ds3 As New DataSet()
        Try
            ds3 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()
            ' Adding each Binding pushes the current row of "Table" into the control. Clearing the
            ' bindings right afterwards keeps the copied values but leaves the controls unlinked
            ' from the DataSet.
            Label55.DataBindings.Add(New Binding("Text", ds3, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", ds3, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", ds3, "Table.CODMONEDA"))
            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()
            ' MonedaCotizacionPago reads TextBox24.Tag, so the default currency must already be in
            ' place before it runs.
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text
            DecimalMonedaPago()
            MonedaCotizacionPago()
        Catch
        Finally
            ' Errors are swallowed by the empty Catch; an empty TextBox24 is the only sign that no
            ' default currency was loaded, and this check reports it.
            If TextBox24.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the buy rates for the currency in TextBox24.Tag on the date in TextBox5.
    ''' Cotizacion1Compra goes to TxtMoneda36, the divisor used by TextBox24_Validated, and
    ''' Cotizacion2Compra to TxtMoneda34, using the same bind-then-clear copy.
    ''' </summary>
    Private Sub MonedaCotizacionPago()
        Dim ds3 As New DataSet()
        Try
            ds3 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, TextBox5.Text)
            TxtMoneda36.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()
            TxtMoneda36.DataBindings.Add(New Binding("Text", ds3, "Table.Cotizacion1Compra"))
            TxtMoneda34.DataBindings.Add(New Binding("Text", ds3, "Table.Cotizacion2Compra"))
            TxtMoneda36.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()
            DecimalCotizacion()
            TxtMoneda36.TextoSQL(TxtMoneda36.Text)
            TxtMoneda34.TextoSQL(TxtMoneda34.Text)
        Catch
            ' On any error both rates are blanked, so the Finally check reports that no rate
            ' exists for that date.
            TxtMoneda36.Text = ""
            TxtMoneda34.Text = ""
        Finally
            If TxtMoneda36.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub
End Class
End Namespace
