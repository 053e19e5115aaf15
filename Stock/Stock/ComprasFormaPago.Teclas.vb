' Keyboard handling for the purchase payment form, covering payment type, cash box, cash concept,
' currency, amount and the cheque, card, credit-note and retention detail tabs. In the lookup
' boxes, Enter moves focus along a fixed order, '*' opens MdBuscador.Buscar_Tabla and copies the
' chosen key, number and description into the box's Tag, Text and a label, and the arrow keys step
' between neighbouring fields. The Validated handlers pass each box to
' funcion.validacion_codigo_tabla_dependiente, show the returned message through Mensaje and copy
' the results into form-level variables such as CodTipoPago, NumCaja, CodConcepto and codmoneda.
' The payment code typed in TextBox5 drives the flow: it decides whether the cash-box field is
' visited, how the amount is computed and which detail tab opens after the amount.
Namespace Stock
Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter with an empty payment code jumps straight to cmdAceptar. The codes "EFE" and "AVxxx"
    ''' go through the cash-box field, and any other code skips to the currency box TextBox24.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        ' Asc gives the character code, so 13 is Enter, 42 is '*' and 0 is a null character.
        Dim KeyAscii As Short = Asc(e.KeyChar)

        '-----Teclas Enter o Tabulador----
        If KeyAscii = 13 Then
            If TextBox5.Text.Trim = "" Then
                cmdAceptar.Focus()
            Else
                If TextBox5.Text.Trim = "EFE" Or TextBox5.Text.Trim = "AVxxx" Then
                    TextBox1.Focus()
                Else
                    TextBox24.Focus()
                End If
            End If
        End If

        '-----Teclas Buscador-------
        If KeyAscii = 42 Then
            ' Opens the table searcher on TIPOPAGO. Its result is read back from the
            ' MdBuscador.Campo_* fields rather than returned from the call.
            Call MdBuscador.Buscar_Tabla("TIPOPAGO", "DESTIPOPAGO", "CODTIPOPAGO", "NUMTIPOPAGO", "Buscar Forma de Pago", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 is treated as no selection, so the box keeps what it had. Otherwise Tag
            ' holds the table key, Text holds the visible number and Label60 shows the
            ' description.
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox5.Text = MdBuscador.Campo_numero_tablas.Trim
                Label60.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Marks the '*' keystroke as handled so the asterisk is not typed into the box.
            e.Handled = True
        End If

        '-------------------------------------------
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    'Stock.Validated  ---> Evento Lost Focus
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated 'cuando sale del cuadro..
        Dim msg1 As String
        ' The validator receives the accept button, the box and its description label together
        ' with the table, key, description and number columns and the company code. It returns a
        ' message that Mensaje then shows in WinPopup1.
        msg1 = funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox5, Label60, "CODTIPOPAGO", "TIPOPAGO", "DESTIPOPAGO", "NUMTIPOPAGO", CStr(EmpCodigo))
        Call Mensaje(msg1, WinPopup1)
        ' CodTipoPago and TipoPago are form-level copies of the validated payment type that the
        ' rest of the form reads.
        CodTipoPago = TextBox5.Tag
        TipoPago = TextBox5.Text.Trim
    End Sub

    ''' <summary>
    ''' Enter moves on to the concept box TextBox2, and '*' searches the cash boxes joined to their
    ''' collector.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        '-----Teclas Enter o Tabulador----
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        '-----Teclas Buscador-------
        If KeyAscii = 42 Then
            ' The cash-box filter ends at "C.CODEMPRESA = " with no value, so its completion is
            ' left to Buscar_Tabla. No description label is filled for this box.
            Call MdBuscador.Buscar_Tabla("CAJA C INNER JOIN COBRADOR CO ON C.CODCOBRADOR = CO.CODCOBRADOR", "CO.DESCOBRADOR", "NUMCAJA", "NUMEROCAJA", "Buscar Cajas", "C.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox1.Text = MdBuscador.Campo_numero_tablas.Trim
            End If
            e.Handled = True
        End If

        '-------------------------------------------
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated 'cuando sale del cuadro..
        ' A label that is never displayed is passed here, so the validator has a description
        ' target without changing any visible label.
        Dim labcobrador As New Windows.Forms.Label
        Dim msg1 As String
        ' Both the description and number columns are NUMEROCAJA, so the validated description is
        ' just the cash-box number.
        msg1 = funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox1, labcobrador, "NUMCAJA", "CAJA", "NUMEROCAJA", "NUMEROCAJA", CStr(EmpCodigo))
        Call Mensaje(msg1, WinPopup1)
        NumCaja = TextBox1.Tag ' Codigo Cobrador
        NumeroCaja = TextBox1.Text ' Numero Cobrador

        ' Cash box "1" rejects a TipoComprobante of 1 and cash box "2" rejects a TipoComprobante
        ' of 0. In either case the message is shown, focus returns to the box and the handler
        ' stops.
        If NumeroCaja = "1" And TipoComprobante = 1 Then
            msg1 = "Comprobantes de B no pueden ser cancelados con la caja " + NumeroCaja + " "
            Call Mensaje(msg1, WinPopup1)
            TextBox1.Focus()
            Exit Sub
        End If

        ' The two checks compare the text form of the box number, so a value such as " 2" with a
        ' space, or "02", does not match.
        If NumeroCaja = "2" And TipoComprobante = 0 Then
            msg1 = "Comprobantes de A no pueden ser cancelados con la caja " + NumeroCaja + " "
            Call Mensaje(msg1, WinPopup1)
            TextBox1.Focus()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Enter moves to the currency box, and '*' searches the TIPOEGRESO concepts.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        '-----Teclas Enter o Tabulador----
        If KeyAscii = 13 Then
            TextBox24.Focus()
        End If

        '-----Teclas Buscador-------
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("TIPOEGRESO", "DESTIPOEGRESO", "CODTIPOEGRESO", "NUMTIPOEGRESO", "Buscar Concepto de Caja", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox2.Text = MdBuscador.Campo_numero_tablas.Trim
                Label2.Text = MdBuscador.Campo_descripcion_tablas.Trim
            End If
            e.Handled = True
        End If

        '-------------------------------------------
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated 'cuando sale del cuadro..
        Dim labConcepto As New Windows.Forms.Label
        Dim msg1 As String
        ' Unlike the cash box, the concept uses the visible Label2 as its description target.
        ' DesConcepto is then read back from that label.
        msg1 = funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox2, Label2, "CODTIPOEGRESO", "TIPOEGRESO", "DESTIPOEGRESO", "NUMTIPOEGRESO", CStr(EmpCodigo))
        Call Mensaje(msg1, WinPopup1)
        CodConcepto = TextBox2.Tag ' Codigo Cobrador
        NumConcepto = TextBox2.Text.Trim
        DesConcepto = Label2.Text.Trim
    End Sub

    ''' <summary>
    ''' Enter moves to TxtMoneda36, the first of the three currency amount fields, which are visited
    ''' in the order 36, 34, 32.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        '-----Teclas Enter o Tabulador----
        If KeyAscii = 13 Then
            TxtMoneda36.Focus()
        End If

        '-----Teclas Buscador-------
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox24.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox24.Text = MdBuscador.Campo_numero_tablas.Trim
                Label55.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        '-------------------------------------------
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated 'cuando sale del cuadro..
        ' Currency validation and the amount calculation run only when a payment code has been
        ' entered. With an empty TextBox5 nothing here happens.
        If TextBox5.Text.Trim <> "" Then
            Dim msg1 As String
            msg1 = funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox24, Label55, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", CStr(EmpCodigo))
            Call Mensaje(msg1, WinPopup1)

            ' Continues only while the accept button is enabled, which is the button handed to the
            ' validator just above.
            If cmdAceptaFormaPago.Enabled = True Then

                ' With no currency typed, MonedaPredeterminadaPago is called and focus goes
                ' straight to the amount. Otherwise the rate routine runs first, then codmoneda
                ' and Moneda are stored, then DecimalMonedaPago is called.
                If TextBox24.Text.Trim = "" Then
                    Call MonedaPredeterminadaPago()
                    TxtMoneda32.Focus()
                Else
                    Call MonedaCotizacionPago()
                    codmoneda = TextBox24.Tag
                    Moneda = TextBox24.Text
                    Call DecimalMonedaPago()
                End If 'If TextBox24.Text.Trim = "" Then

            End If

            'Para que la moneda local no tenga un valor en la cotizacion 
            If Moneda = NumMoneda Then
                If TextBox5.Text.Trim = "RET" Then
                    TxtMoneda32.Text = Math.Round(CDec(TxtTotalImporteRetencion.Text), canDecimalesFormaPago)
                Else
                    TxtMoneda32.Text = Math.Round(diferencia, canDecimalesFormaPago) 'serian '1,463.04.
                End If
            Else
                If TextBox5.Text.Trim = "RET" Then
                    TxtMoneda32.Text = Math.Round(CDec(TxtTotalImporteRetencion.Text), canDecimalesFormaPago)
                Else
                    ' For a foreign currency the amount is diferencia times TxtMoneda34, divided
                    ' by TxtMoneda36. For example, with diferencia 100, TxtMoneda34 21 and
                    ' TxtMoneda36 5: importeAuxiliar = 2100, and 2100 / 5 gives 420, rounded to
                    ' canDecimalesFormaPago places.
                    aux = CDec(TxtMoneda34.Text)  '21,000
                    importeAuxiliar = diferencia * aux ' 770.000,00
                    aux = CDec(TxtMoneda36.Text)  '5.100
                    ' An empty or non-numeric TxtMoneda36 or TxtMoneda34 makes CDec throw, and a
                    ' zero in TxtMoneda36 makes the division fail.
                    TxtMoneda32.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaPago)
                End If
            End If

            ' Passes the rounded amount back to the amount control through its TextoSQL method.
            TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        End If
    End Sub

    ''' <summary>
    ''' Enter on the amount chooses the next step from the payment code: "CHE", "TAR", "NC" and
    ''' "RET" each open their detail tab, and any other code ends at the accept button.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        '-----Teclas Enter o Tabulador----
        If KeyAscii = 13 Then

            Select Case TextBox5.Text.Trim
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    ' For cheques the proveedor code and description, and Fecha1 as the date, are
                    ' pre-filled so the user only overrides them if needed.
                    TextBox26.Tag = CodProveedor
                    TextBox26.Text = DesProveedor
                    TextBox28.Text = Fecha1.Text
                Case "TAR"
                    TabControl1.SelectedTab = TabPage4
                    TextBox32.Focus()
                Case "NC"
                    TabControl1.SelectedTab = TabPage5
                    TextBox33.Focus()
                Case "RET"
                    TabControl1.SelectedTab = TabPage6
                    TextBox6.Focus()
                Case Else
                    ' Other payment codes need no detail, so the cheque, card, credit-note and
                    ' retention fields are all cleared before focusing the accept button.
                    Call LimpiarCheque()
                    Call LimpiarTarjeta()
                    Call LimpiarNotaCredito()
                    Call LimpiarRetencion()
                    cmdAceptaFormaPago.Focus()
            End Select

        End If

        '-------------------------------------------
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' TxtMoneda36 and TxtMoneda34 only pass Enter along the chain 36 to 34 to 32. They have no
    ''' search key.
    ''' </summary>
    Private Sub TxtMoneda36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda36.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        '-----Teclas Enter o Tabulador----
        If KeyAscii = 13 Then
            TxtMoneda34.Focus()
        End If

        '-------------------------------------------
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        '-----Teclas Enter o Tabulador----
        If KeyAscii = 13 Then
            TxtMoneda32.Focus()
        End If

        '-------------------------------------------
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are set to 0 and then swallowed by the final check.
    ''' Enter and '*' act only when they are in that set.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox29.Focus()
            End If

            '-----Teclas Buscador-------
            If KeyAscii = 42 Then
                ' The banks found here also scope the account search in TextBox29, which reads
                ' this box's Tag.
                Call MdBuscador.Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")

                ' These handlers compare the key with the string "0" and store Val of the key in
                ' Tag, so a non-numeric key becomes 0.
                If Not MdBuscador.Campo_clave_tablas = "0" Then
                    TextBox30.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox30.Text = MdBuscador.Campo_numero_tablas
                    Label67.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True

            End If

        End If

        '-------------------------------------------
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated 'cuando sale del cuadro..
        Dim msg1 As String
        ' Only validates the bank. Unlike the earlier boxes, it copies nothing into form
        ' variables.
        msg1 = funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox30, Label67, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", CStr(EmpCodigo))
        Call Mensaje(msg1, WinPopup1)
    End Sub

    ''' <summary>
    ''' On the cheque tab, Enter follows the order 30, 29, 3, 4, 27, 26, 28 and then the accept
    ''' button. The arrow handlers further down use the same order.
    ''' </summary>
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox26.Focus()
            End If

        End If

        '-------------------------------------------
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If

            '-----Teclas Buscador-------
            If KeyAscii = 42 Then
                ' '*' searches debit types and fills TextBox3's Tag, Text and Label5.
                Call MdBuscador.Buscar_Tabla("TIPODEBITO", "DESTIPODEBITO", "CODTIPODEBITO", "NUMTIPODEBITO", "Buscar Tipo de Débito", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = "0" Then
                    TextBox3.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox3.Text = MdBuscador.Campo_numero_tablas
                    Label5.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If

        End If

        '-------------------------------------------
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox27.Focus()
            End If

            '-----Teclas Buscador-------
            If KeyAscii = 42 Then
                ' '*' searches cheque types and fills TextBox4's Tag, Text and Label7.
                Call MdBuscador.Buscar_Tabla("TIPOCHEQUE", "DESTIPOCHEQUE", "CODTIPOCHEQUE", "NUMTIPOCHEQUE", "Buscar Tipo de Cheque", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = "0" Then
                    TextBox4.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox4.Text = MdBuscador.Campo_numero_tablas
                    Label7.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If

        End If

        '-------------------------------------------
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox28.Focus()
            End If

        End If

        '-------------------------------------------
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim S As String
        ' The date box accepts only digits, '/', '*', backspace, Enter and space.
        S = "0123456789/*" & Chr(8) & Chr(13) & Chr(32)

        If InStr(S, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' When the box already holds 2 or 5 characters, a slash is appended before the typed
            ' digit is inserted. Typing eight digits therefore yields a NN/NN/NNNN layout without
            ' typing the slashes.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5) Then
                TextBox28.AppendText("/")
            End If

            If KeyAscii = 13 Then
                ' Enter ends cheque entry by returning to the main tab and focusing the accept
                ' button.
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaPago.Focus()
            End If

            If KeyAscii = 42 Then
                ' '*' fills the date with today plus 30 days in the short date format and
                ' suppresses the asterisk itself.
                TextBox28.Text = Now.AddDays(+30).ToShortDateString
                e.Handled = True
            End If
        End If

        '-------------------------------------------
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' On the card tab, Enter moves from the card type to TextBox31, and '*' searches the
    ''' TIPOTARJETA table.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox31.Focus()
            End If
            '-----Teclas Buscador-------
            If KeyAscii = 42 Then
                Call MdBuscador.Buscar_Tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "Buscar Tipo de Tarjetas", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = "0" Then
                    TextBox32.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox32.Text = MdBuscador.Campo_numero_tablas
                    Label68.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If

        End If

        '-------------------------------------------
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' This box has no StringCadena filter, so any character is accepted. Enter returns to the main
    ''' tab and the accept button.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaPago.Focus()
        End If

        '-------------------------------------------
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Filtering here also uses StringCadena, so the local string S has no effect on which
    ''' characters are accepted.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim S As String
        S = "01234567890" & Chr(8) & Chr(13)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            '-----Teclas Enter o Tabulador----
            If KeyAscii = 13 Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaPago.Focus()
            End If
        End If

        '-------------------------------------------
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter continues the cheque chain to TextBox3, and '*' searches bank accounts.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If

            '-----Teclas Buscador-------
            If KeyAscii = 42 Then
                ' The account search is limited to the bank chosen in TextBox30. An empty Tag
                ' gives Val of 0, and the company condition is left open, as in the cash-box
                ' search.
                Call MdBuscador.Buscar_Tabla("CUENTABANCARIA", "DESCRIPCION", "CODBANCO", "NUMCUENTA", "Buscar Cuenta Bancaria", "CODBANCO = " + CStr(Val(TextBox30.Tag)) + " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "") ' Caso Especial
                If Not MdBuscador.Campo_clave_tablas = "0" Then
                    TextBox29.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox29.Text = MdBuscador.Campo_numero_tablas
                    Label50.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If

        End If

        '-------------------------------------------
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The arrow keys link the main fields in a ring: Fecha2, TextBox5, TextBox1, TextBox2,
    ''' TextBox24, TxtMoneda36, TxtMoneda34, TxtMoneda32 and back to Fecha2.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda36.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda36.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox24.Focus()
            Case Keys.Down
                TxtMoneda34.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda34_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda34.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda36.Focus()
            Case Keys.Down
                TxtMoneda32.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda32.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda34.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The cheque-tab arrows form a closed ring through 30, 29, 3, 4, 27, 26 and 28, so Down on
    ''' TextBox28 wraps to TextBox30.
    ''' </summary>
    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox29.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox27.Focus()
        End Select
    End Sub

    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()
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

    ''' <summary>
    ''' The card tab has two fields, so Up and Down on either one just toggles focus to the other.
    ''' </summary>
    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                TextBox32.Focus()
        End Select
    End Sub

    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox31.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select
    End Sub

End Class
End Namespace
