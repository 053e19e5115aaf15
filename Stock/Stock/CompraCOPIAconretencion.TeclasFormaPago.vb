' Keyboard and validation handlers for entering payment lines on a purchase form. Enter moves
' focus through a fixed chain of fields, Up and Down arrows cycle within the same chain, and '*'
' opens a lookup whose result is read back from Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas. The general chain runs TextBox5, TextBox24, TxtMoneda32, and the value
' typed in TextBox5 decides whether focus then moves to the cheque, card or credit-note tab or
' straight to cmdAceptaFormaPago. The cheque chain runs TextBox30, TextBox29, TextBox13,
' TextBox19, TextBox27, TextBox26, TextBox28. Validated handlers check codes, convert the pending
' amount into the chosen currency and propose the next cheque number.
Imports CrystalDecisions.CrystalReports.Engine

Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports MetroFramework


Namespace Stock
Partial Public Class CompraCOPIAconretencion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the entry fields of the current payment line, both tag codes and visible text, but
    ''' leaves detFormaPago and the grid untouched, so lines already added survive.
    ''' </summary>
    Private Sub limpiarFormaDePago()
        TextBox5.Tag = 0
        TextBox5.Text = ""
        TextBox24.Tag = 0
        TextBox24.Text = ""
        Label55.Text = ""
        Label60.Text = ""
        TxtMoneda36.Text = ""
        TxtMoneda34.Text = ""
        TxtMoneda32.Text = ""
    End Sub

    Sub agregarNuevaFormaPago()
        limpiarFormaDePago()
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Adds up the IMPORTE column of every row in detFormaPago and writes the sum into TxtMoneda33.
    ''' The loop runs 1 To Count and indexes i - 1, so an empty table gives 0. Example: rows of
    ''' 100.50 and 49.50 give 150.00.
    ''' </summary>
    Private Sub MakeTotalesFormaPago()
        Dim i As Integer
        Dim total As Decimal
        Dim contador As Integer
        contador = detFormaPago.Rows.Count
        total = 0
        ' Walks each detail row by its zero-based index.
        For i = 1 To contador
            total = total + CDec(detFormaPago.Rows(i - 1)!IMPORTE)
        Next i
        TxtMoneda33.TextoSQL(CType(total, String))
    End Sub

    ''' <summary>
    ''' Unlike limpiarFormaDePago, this also empties detFormaPago and unbinds dgFormaPago, so every
    ''' entered payment line is discarded. The currency fields and TxtMoneda36 are left as they are.
    ''' </summary>
    Private Sub limpiarDetalleFormaPago()
        TextBox5.Tag = 0
        TextBox5.Text = ""
        Label60.Text = ""
        TxtMoneda32.Text = ""
        detFormaPago.Rows.Clear()
        dgFormaPago.TableStyles.Clear()
        dgFormaPago.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Enter on an empty payment type goes to btAceptarFp, ending entry; otherwise it moves on to
    ''' the currency field. '*' runs the TIPOPAGO lookup.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            If TextBox5.Text.Trim = "" Then
                btAceptarFp.Focus()
            Else
                TextBox24.Focus()
            End If
        End If
        If tecla = 42 Then
            Buscar_Tabla("TIPOPAGO", "DESTIPOPAGO", "CODTIPOPAGO", "NUMTIPOPAGO", "Buscar Forma de Pago", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The lookup is treated as cancelled when the key comes back as zero, and then the
            ' field keeps its previous value.
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas.Trim
                TextBox5.Text = Campo_numero_tablas.Trim
                Label60.Text = Campo_descripcion_tablas
            End If
            ' Marks the '*' as handled so it is not typed into the box.
            e.Handled = True
        End If
        ' Other handlers turn rejected keys into zero; here a zero is simply swallowed.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the amount; '*' runs the MONEDA lookup and fills the code, the number and
    ''' the description label.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda32.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox24.Tag = Campo_clave_tablas.Trim
                TextBox24.Text = Campo_numero_tablas.Trim
                Label55.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Enter on the amount picks the next step from the payment type code held in TextBox5
        ' (compared after Trim).
        If tecla = 13 Then
            Select Case TextBox5.Text.Trim
                ' A cheque opens the cheque tab at the bank field and pre-fills the beneficiary
                ' from TextBox2's tag and Label19's text.
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    TextBox26.Tag = TextBox2.Tag
                    TextBox26.Text = Label19.Text
                Case "TAR"
                    ' For a card, the card tab opens only while no card type is set, so an already
                    ' completed card skips straight past.
                    If TextBox32.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage4
                        TextBox32.Focus()
                    End If
                Case "NC"
                    If TextBox33.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage5
                        TextBox33.Focus()
                    End If
                ' Any other type needs no extra data, so leftover cheque, card and credit-note
                ' details are cleared before focus goes to the accept button.
                Case Else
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

    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Any character not found in StringCadena is turned into zero and then swallowed at the
        ' end, so only characters from that set reach the box.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox29.Focus()
            End If
            If tecla = 42 Then
                Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Here the key is compared with the string "0", and its Val is kept in Tag.
                If Campo_clave_tablas <> "0" Then
                    TextBox30.Tag = Val(Campo_clave_tablas)
                    TextBox30.Text = Campo_numero_tablas
                    Label67.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox26.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox28.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim tecla As Short

        ' Accepts only digits, '/', '*', backspace, Enter and space.
        Dim acepta_letras As String = "0123456789/" & Chr(42) & Chr(8) & Chr(13) & " "
        tecla = Asc(e.KeyChar)
        If InStr(acepta_letras, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            ' Before a non-backspace key is inserted, a '/' is appended whenever the text has 2 or
            ' 5 characters. Typing 1,2,0,3,2,0,2,4 therefore gives "12/03/2024" without typing the
            ' slashes.
            If Not tecla = 8 And (TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5) Then
                TextBox28.AppendText("/")
            End If
            ' Enter leaves the cheque tab and returns to the general tab's accept button, ending
            ' the cheque chain.
            If tecla = 13 Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaPago.Focus()
            End If
            If tecla = 42 Then
                ' '*' fills in today's date plus 30 days in the short date format of the current
                ' culture.
                TextBox28.Text = Now.AddDays(30).ToShortDateString
                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox31.Focus()
            End If
            If tecla = 42 Then
                Buscar_Tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "Buscar Tipo de Tarjetas", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox32.Tag = Val(Campo_clave_tablas)
                    TextBox32.Text = Campo_numero_tablas
                    Label68.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on this card field ends the card data and returns to the general tab.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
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
    ''' Enter on the credit-note field ends its entry and returns to the general tab.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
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
    ''' Part of the cheque chain: after the account field, before the cheque type.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox19.Focus()
            End If
            If tecla = 42 Then
                ' '*' runs the TIPODEBITO lookup.
                Buscar_Tabla("TIPODEBITO", "DESTIPODEBITO", "CODTIPODEBITO", "NUMTIPODEBITO", "Buscar Tipo de Movimiento", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox13.Tag = Val(Campo_clave_tablas)
                    TextBox13.Text = Campo_numero_tablas
                    Label51.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes on to the cheque number; '*' runs the TIPOCHEQUE lookup.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox27.Focus()
            End If
            If tecla = 42 Then
                Buscar_Tabla("TIPOCHEQUE", "DESTIPOCHEQUE", "CODTIPOCHEQUE", "NUMTIPOCHEQUE", "Buscar Tipo de Cheque", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox19.Tag = Val(Campo_clave_tablas)
                    TextBox19.Text = Campo_numero_tablas
                    Label64.Text = Campo_descripcion_tablas

                End If
                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes on to the movement type; '*' lists bank accounts.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox13.Focus()
            End If
            If tecla = 42 Then
                ' The lookup filter uses the bank chosen in TextBox30, so the bank must be picked
                ' first. An empty bank tag makes Val return 0.
                Buscar_Tabla("CUENTABANCARIA", "DESCRIPCION", "CODBANCO", "NUMCUENTA", "Buscar Cuenta Bancaria", "CODBANCO = " & Val(TextBox30.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox29.Tag = Val(Campo_clave_tablas)
                    TextBox29.Text = Campo_numero_tablas
                    Label50.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down cycle the three general entry fields as a ring: the first field's Up wraps to
    ''' the amount, and the amount's Down wraps back to the first field.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda32.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda32.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda32_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox24.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The cheque fields follow the same Up and Down order as their Enter chain.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox27.Focus()
        End Select
    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from the due date wraps to the bank field, closing the cheque ring.
    ''' </summary>
    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox27.Focus()
            Case Keys.Down
                TextBox28.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' After the payment type is validated, its code and text are stored in CodTipoPago and
    ''' TipoPago for use elsewhere in the form.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox5, Label60, "CODTIPOPAGO", "TIPOPAGO", "DESTIPOPAGO", "NUMTIPOPAGO", EmpCodigo), WinPopup1)
        CodTipoPago = TextBox5.Tag
        TipoPago = TextBox5.Text.Trim
    End Sub

    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As EventArgs)
        ' Nothing happens until a payment type is entered.
        If Not TextBox5.Text.Trim = "" Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox24, Label55, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
            ' Currency handling runs only while cmdAceptaFormaPago is still enabled after
            ' validation. A blank currency falls back to MonedaPredeterminadaPago; a filled one
            ' calls MonedaCotizacionPago, records codmoneda and Moneda, then calls
            ' DecimalMonedaPago before the rounding below.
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
            ' When the payment currency matches TextBox6, the amount is diferencia rounded to
            ' canDecimalesFormaPago decimals.
            If Moneda = TextBox6.Text Then
                TxtMoneda32.Text = Math.Round(diferencia, canDecimalesFormaPago)
            Else
                ' Otherwise the amount is diferencia times TxtMoneda1 divided by TxtMoneda36.
                ' Example: diferencia 100, TxtMoneda1 1 and TxtMoneda36 40 give 2.5 before
                ' rounding.
                aux = TxtMoneda1.Text
                importeAuxiliar = diferencia * aux
                aux = TxtMoneda36.Text
                TxtMoneda32.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaPago)
            End If
            TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        End If
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox30, Label67, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' Once both the bank number and the cheque number are present, checks DEBITOS for a cheque
    ''' with that number at that bank.
    ''' </summary>
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As EventArgs)
        If cmdAceptaFormaPago.Enabled = True Then
            If TextBox30.Text.Length <> 0 And TextBox27.Text.Length <> 0 Then
                ' The bank tag is reloaded from the bank number so the DEBITOS search uses the
                ' current bank code.
                TextBox30.Tag = funcion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)
                CodDebito = funcion.Validar_Tabla("CODDEBITO", "DEBITOS", "CODBANCO = " & TextBox30.Tag & " AND NUMBOLETA", (TextBox27.Text.Trim), EmpCodigo)
                ' A non-zero code means the cheque already exists. On Yes, its beneficiary and due
                ' date are loaded; SQL style 103 returns the date as dd/mm/yyyy. On No, focus goes
                ' back to the number.
                If Not CodDebito = 0 Then
                    If MsgBox("Este Cheque ya existe.¿Desea actualizar el importe del cheque con el importe afectado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = vbYes Then
                        TextBox26.Text = funcion.Descripcion_Tabla("NOMBREBENE", "DEBITOS", "CODDEBITO", CodDebito, EmpCodigo)
                        TextBox28.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENCIMIENTO,103)", "DEBITOS", "CODDEBITO", CodDebito, EmpCodigo)
                        TextBox26.Focus()
                    Else
                        Mensaje("Operación Cancelada", WinPopup1)
                        TextBox27.Focus()
                    End If
                Else
                    Mensaje("Cheque nuevo", WinPopup1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A due date that IsDate rejects under the current culture is cleared and a message is shown;
    ''' an empty date passes.
    ''' </summary>
    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As EventArgs)
        If cmdAceptaFormaPago.Enabled = True Then
            If Not TextBox28.Text.Trim = "" Then
                If Not IsDate(TextBox28.Text.Trim) Then
                    Mensaje("La fecha esta mal escrita", WinPopup1)
                    TextBox28.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox32, Label68, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox13, Label51, "CODTIPODEBITO", "TIPODEBITO", "DESTIPODEBITO", "NUMTIPODEBITO", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' After the cheque type is validated, the next cheque number is proposed from CHEQUERA for
    ''' this bank, cheque type and account.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Dim nrocheque As Long
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox19, Label64, "CODTIPOCHEQUE", "TIPOCHEQUE", "DESTIPOCHEQUE", "NUMTIPOCHEQUE", EmpCodigo), WinPopup1)
        nrocheque = funcion.Descripcion_Tabla("RANGO2", "CHEQUERA", "CODBANCO = " & TextBox30.Tag & "" & "  and CODTIPOCHEQUE = " & TextBox19.Tag & " AND NUMCUENTA", TextBox29.Text.Trim, EmpCodigo)
        ' If ULTIMONUMERO+1 exceeds RANGO2, the checkbook is used up and the number is cleared.
        ' Example: RANGO2 500 and ULTIMONUMERO 500 give 501, so the number is cleared;
        ' ULTIMONUMERO 120 would propose 121.
        If nrocheque < Val(funcion.Descripcion_Tabla("ULTIMONUMERO+1", "CHEQUERA", "CODBANCO = " & TextBox30.Tag & "" & "  and CODTIPOCHEQUE = " & TextBox19.Tag & " AND NUMCUENTA", TextBox29.Text.Trim, EmpCodigo)) Then
            Mensaje("El número de Cheque generado supera el rango establecido, verifique la chequera", WinPopup1)
            TextBox27.Text = ""
        Else
            TextBox27.Text = funcion.Descripcion_Tabla("ULTIMONUMERO+1", "CHEQUERA", "CODBANCO = " & TextBox30.Tag & "" & "  and CODTIPOCHEQUE = " & TextBox19.Tag & " AND NUMCUENTA", TextBox29.Text.Trim, EmpCodigo)
            If TextBox27.Text = "0" Then   'esto lo hize para qQuede vacio cuado no hay chequera 
                TextBox27.Text = ""

            End If
        End If
    End Sub

End Class
End Namespace
