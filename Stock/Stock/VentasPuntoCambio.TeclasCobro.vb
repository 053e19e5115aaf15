' Handles keyboard and validation events for the payment-entry panel of a point-of-sale form, plus
' the invoice discount fields. The payment type in TextBox23 controls the flow: it must be filled
' before the currency amount is recalculated, and on Enter in TxtMoneda28 it picks which tab
' (cheque, card or credit note) gets focus next. Each code box reacts to Enter by moving focus
' along a fixed chain, and to '*' by setting the shared CodigoBus, DescripcionBus, NumCodigoBus
' and NombretablaBus values and then opening a BuscarCodigo lookup dialog. Validated handlers read
' and write form-wide state such as diferencia, Moneda, codmoneda and canDecimalesFormaCobro, and
' call the Limpiar* and MakeTotales routines of the same class.
Imports MetroFramework
Imports Funcion
Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes the amount in TxtMoneda28 whenever the currency code is left, but only once a
    ''' payment type is present in TextBox23.
    ''' </summary>
    Private Sub TextBox24_Validated(sender As Object, e As System.EventArgs) Handles TextBox24.Validated
        If TextBox23.Text.Trim <> "" Then
            ' The validation receives cmdSalirFormaCobro, the code box and its description label,
            ' followed by the code, table, description and number column names. The Enabled state
            ' of that button is then used as the gate for the rest of this handler.
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox24, Label45, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
            If cmdSalirFormaCobro.Enabled Then
                ' An empty currency falls back to MonedaPredeterminadaCobro and moves focus to
                ' TxtMoneda30. A filled one loads its rate, stores the internal code from Tag and
                ' the visible number in Moneda, and then sets the decimals that the rounding below
                ' relies on.
                If TextBox24.Text.Trim = "" Then
                    MonedaPredeterminadaCobro()
                    TxtMoneda30.Focus()
                Else
                    MonedaCotizacionCobro()
                    ' CLng needs Tag to hold a numeric code, as set by the lookup dialog or by the
                    ' validation call above.
                    codmoneda = CLng(TextBox24.Tag)
                    Moneda = TextBox24.Text
                    DecimalMonedaCobro()
                End If
            End If
            ' In the TextBox6 currency the remaining difference is shown as it is, only rounded.
            ' Otherwise it is converted through the TxtMoneda1 value and then divided by the
            ' TxtMoneda30 value. Example: diferencia 100, TxtMoneda1 7, TxtMoneda30 5 gives 100*7
            ' = 700, and 700/5 = 140 at canDecimalesFormaCobro places.
            If Moneda = TextBox6.Text Then
                TxtMoneda28.Text = Math.Round(diferencia, canDecimalesFormaCobro)
            Else
                aux = TxtMoneda1.Text
                importeAuxiliar = diferencia * aux
                ' The division only happens for a numeric, non-zero TxtMoneda30. If that check
                ' fails, TxtMoneda28 keeps whatever text it already had.
                If IsNumeric(TxtMoneda30.Text) AndAlso CDbl(TxtMoneda30.Text) <> 0 Then
                    aux = TxtMoneda30.Text
                    TxtMoneda28.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaCobro)
                End If
            End If
            ' Writes the text back through TextoSQL, so whatever path ran above, the field ends up
            ' in that routine's format.
            TxtMoneda28.TextoSQL(TxtMoneda28.Text)
        End If
    End Sub
    Private Sub TextBox30_Validated(sender As Object, e As System.EventArgs) Handles TextBox30.Validated
        ' Checks the bank code against BANCO and fills Label55 with the same dependent-table
        ' validation used for currency, state and card type.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox30, Label55, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", Principal.EmpCodigo))
    End Sub
    ''' <summary>
    ''' Warns about a cheque number that is already recorded for the same bank. The bank and the
    ''' number must both be non-empty.
    ''' </summary>
    Private Sub TextBox27_Validated(sender As Object, e As System.EventArgs) Handles TextBox27.Validated
        If cmdSalirFormaCobro.Enabled Then
            If TextBox30.Text.Length <> 0 And TextBox27.Text.Length <> 0 Then
                ' Converts the visible bank number into its internal CODBANCO and stores it in
                ' Tag, because the duplicate query below filters on that code and not on the typed
                ' number.
                TextBox30.Tag = sentFuncion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, Principal.EmpCodigo)
                ' The condition string ends with the column name NUMCHEQUE, and the trimmed cheque
                ' number is passed as a separate argument. On a duplicate, the number is left in
                ' place and focus returns so it can be edited.
                If sentFuncion.Validar_Tabla_cod_string("NUMCHEQUE", "CAJACHEQUESRECIBIDOS", "CODBANCO = " & TextBox30.Tag & " AND NUMCHEQUE" _
                       , TextBox27.Text.Trim, Principal.EmpCodigo) Then
                    Mensaje("Este Cheque ya existe en el Banco " & Label55.Text.Trim)
                    TextBox27.Focus()
                Else
                    Mensaje("Cheque nuevo")
                End If
            End If
        End If
    End Sub
    Private Sub TextBox29_Validated(sender As Object, e As System.EventArgs) Handles TextBox29.Validated
        ' Validates the cheque state code against ESTADOCHEQUE and fills Label51.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox29, Label51, "CODESTADO", "ESTADOCHEQUE", "DESESTADO", "NUMESTADO", Principal.EmpCodigo))
    End Sub
    ''' <summary>
    ''' When the date is not parseable by IsDate, it is blanked after the message. An empty date is
    ''' accepted without a check.
    ''' </summary>
    Private Sub TextBox28_Validated(sender As Object, e As System.EventArgs) Handles TextBox28.Validated
        If cmdSalirFormaCobro.Enabled Then
            If TextBox28.Text.Trim <> "" Then
                If Not IsDate(TextBox28.Text.Trim) Then
                    Mensaje("La fecha esta mal escrita")
                    TextBox28.Text = ""
                End If
            End If
        End If
    End Sub
    Private Sub TextBox32_Validated(sender As Object, e As System.EventArgs) Handles TextBox32.Validated
        ' Validates the card type, then follows two lookups, and runs whether or not
        ' cmdSalirFormaCobro is enabled. The card type code in Tag gives the CODCLIENTE from
        ' TIPOTARJETA, and that client gives DIASVENCIMIENTO from CLIENTES. Both results are left
        ' in fields for PrimerVencimientoTarjeta, so the order of these three calls matters.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox32, Label56, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", Principal.EmpCodigo))
        codclientetarjeta = sentFuncion.Validar_Tabla("CODCLIENTE", "TIPOTARJETA", "CODTARJETA", CStr(TextBox32.Tag), Principal.EmpCodigo)
        diasVencimientoTar = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "CODCLIENTE", CStr(codclientetarjeta), Principal.EmpCodigo)
        PrimerVencimientoTarjeta()

    End Sub
    ''' <summary>
    ''' Rejects a credit-note number that already exists for the current payment type, with
    ''' TextBox23.Tag as the CODFORMACOBRO. Unlike the cheque check, this lookup has no company
    ''' filter, and a duplicate number is cleared.
    ''' </summary>
    Private Sub TextBox33_Validated(sender As Object, e As System.EventArgs) Handles TextBox33.Validated
        If cmdSalirFormaCobro.Enabled Then
            If TextBox33.Text.Length <> 0 And TextBox23.Text.Length <> 0 Then
                If sentFuncion.Validar_Tabla_Sin_Empresa("NUMNOTACREDITO", "CAJANOTACREDITO", "CODFORMACOBRO = " & TextBox23.Tag & _
                                                          " AND NUMNOTACREDITO", TextBox33.Text.Trim) Then
                    Mensaje("Esta Nota de Credito ya existe!")
                    TextBox33.Text = ""
                Else
                    Mensaje("Nota de Credito nueva")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only keys found in StringCadena are let through. Enter on an empty payment type clears the
    ''' payment entry and jumps to the exit button; otherwise focus moves to the currency box.
    ''' </summary>
    Private Sub TextBox23_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                If TextBox23.Text.Trim = "" Then
                    LimpiarFormaCobro()
                    cmdSalirFormaCobro.Focus()
                Else
                    TextBox24.Focus()
                End If
            End If
            ' '*' (code 42) opens the payment-type lookup, which is the only lookup here with an
            ' extra filter. That filter keeps CAJA = 1 rows and ends in "CODEMPRESA = ", with the
            ' company value left to be supplied at search time.
            If keyascii = 42 Then
                Dim buscar As New BuscarCodigo
                CodigoBus = "CODFORCOBRO"
                DescripcionBus = "DESFORCOBRO"
                NumCodigoBus = "NUMFORCOBRO"
                NombretablaBus = "TIPOFORMACOBRO"
                buscar.sentencia_where = "CAJA = 1 AND CODEMPRESA = "
                buscar.Text = "Tipo Forma de Cobro"
                buscar.ShowDialog()
                If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim resultado As parametros
                    resultado = buscar.ResultadoBusqueda
                    ' Tag gets the internal code, Text gets NUMFORCOBRO and Label48 gets the
                    ' description. Later code reads Tag for queries and compares Text against
                    ' literals such as "CHE" and "TAR".
                    TextBox23.Tag = resultado.CodBuscar
                    TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", resultado.CodBuscar, Principal.EmpCodigo)
                    Label48.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", resultado.CodBuscar, Principal.EmpCodigo)
                End If
                buscar.Dispose()
                ' Marks the key as handled so the '*' is not typed into the box.
                e.Handled = True
            End If
        End If
        ' A key rejected by the StringCadena filter was set to 0 above. Marking it handled here
        ' stops it from reaching the box.
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter and lookup pattern as the payment type, for MONEDA. Enter skips the two rate
    ''' boxes and goes straight to the amount field TxtMoneda28.
    ''' </summary>
    Private Sub TextBox24_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda28.Focus()
            End If
            If keyascii = 42 Then
                ' The local funcionBusqueda is created but not referenced; the descriptions come
                ' from sentFuncion.
                Dim buscar As New BuscarCodigo
                Dim funcionBusqueda As New Funcion.Funcion
                CodigoBus = "CODMONEDA"
                DescripcionBus = "DESMONEDA"
                NumCodigoBus = "NUMMONEDA"
                NombretablaBus = "MONEDA"
                buscar.Text = "Moneda"
                buscar.ShowDialog()
                If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim resultado As parametros
                    resultado = buscar.ResultadoBusqueda
                    TextBox24.Tag = resultado.CodBuscar
                    TextBox24.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", resultado.CodBuscar, Principal.EmpCodigo)
                    Label45.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", resultado.CodBuscar, Principal.EmpCodigo)
                End If
                buscar.Dispose()
                e.Handled = True
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the TxtMoneda30 rate moves on to TxtMoneda29. These amount boxes use no character
    ''' filter, so the 0 test only matches a typed NUL character.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda29.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda29_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda28.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the amount routes by payment type. "CHE" opens the cheque tab at the bank and
    ''' prefills the client from codCliente and Cliente. "TAR" goes to the card tab, and "NC", "NC2"
    ''' or any other type starting with "NC" go to the credit-note tab. In both of those cases this
    ''' only happens while the respective field is still empty.
    ''' </summary>
    Private Sub TxtMoneda28_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Select Case TextBox23.Text.Trim
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    TextBox26.Tag = codCliente
                    TextBox26.Text = Cliente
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
                Case "NC2"
                    If TextBox33.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage5
                        TextBox33.Focus()
                    End If
                Case Else
                    ' Example: "NC3" matches no Case, but its first two letters are "NC", so it
                    ' gets the credit-note tab. A type such as "EFE" falls through to clearing the
                    ' cheque, card and credit-note data before focusing the accept button.
                    If Strings.Left(TextBox23.Text.Trim, 2) = "NC" Then
                        If TextBox33.Text.Trim = "" Then
                            TabControl1.SelectedTab = TabPage5
                            TextBox33.Focus()
                        End If
                    Else
                        LimpiarCheque()
                        LimpiarTarjeta()
                        LimpiarNotaCredito()
                        cmdAceptaFormaCobro.Focus()
                    End If
            End Select
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Start of the cheque chain used by Enter: bank, number (TextBox27), state (TextBox29),
    ''' TextBox26 and then the date (TextBox28).
    ''' </summary>
    Private Sub TextBox30_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox27.Focus()
            End If
            If keyascii = 42 Then
                Dim buscar As New BuscarCodigo
                Dim funcionBusqueda As New Funcion.Funcion
                CodigoBus = "CODBANCO"
                DescripcionBus = "DESBANCO"
                NumCodigoBus = "NUMBANCO"
                NombretablaBus = "BANCO"
                buscar.Text = "Banco"
                buscar.ShowDialog()
                If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim resultado As parametros
                    resultado = buscar.ResultadoBusqueda
                    TextBox30.Tag = resultado.CodBuscar
                    TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", resultado.CodBuscar, Principal.EmpCodigo)
                    Label55.Text = sentFuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", resultado.CodBuscar, Principal.EmpCodigo)
                End If
                buscar.Dispose()
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The cheque number has no lookup; Enter only moves focus to the state code.
    ''' </summary>
    Private Sub TextBox27_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox29.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' '*' opens the ESTADOCHEQUE lookup and fills Tag, the number and Label51 in the same way as
    ''' the other lookups.
    ''' </summary>
    Private Sub TextBox29_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox26.Focus()
            End If
            If keyascii = 42 Then
                Dim buscar As New BuscarCodigo
                Dim funcionBusqueda As New Funcion.Funcion
                CodigoBus = "CODESTADO"
                DescripcionBus = "DESESTADO"
                NumCodigoBus = "NUMESTADO"
                NombretablaBus = "ESTADOCHEQUE"
                buscar.Text = "Estado"
                buscar.ShowDialog()
                If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim resultado As parametros
                    resultado = buscar.ResultadoBusqueda
                    TextBox29.Tag = resultado.CodBuscar
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", resultado.CodBuscar, Principal.EmpCodigo)
                    Label51.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", resultado.CodBuscar, Principal.EmpCodigo)
                End If
                buscar.Dispose()
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox26_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox28.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The date box accepts digits, '/', '*', backspace (8), Enter and space, and nothing else.
    ''' Enter returns to TabPage2 and the accept button, which ends the cheque chain.
    ''' </summary>
    Private Sub TextBox28_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim letras As String = "0123456789/*" & Chr(8) & vbCr & " "
        If InStr(letras, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaCobro.Focus()
            End If
            ' '*' fills in today plus 30 days in the system short-date format. It is marked
            ' handled so the asterisk itself is not inserted.
            If keyascii = 42 Then
                Me.TextBox28.Text = Now.AddDays(30).ToShortDateString
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Card chain: the card type, then TextBox31, then NumericUpDown2. '*' opens the TIPOTARJETA
    ''' lookup.
    ''' </summary>
    Private Sub TextBox32_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox31.Focus()
            End If
            If keyascii = 42 Then
                Dim buscar As New BuscarCodigo
                Dim funcionBusqueda As New Funcion.Funcion
                CodigoBus = "CODTARJETA"
                DescripcionBus = "DESTARJETA"
                NumCodigoBus = "NUMTIPOTARJE"
                NombretablaBus = "TIPOTARJETA"
                buscar.Text = "Tipo Tarjeta"
                buscar.ShowDialog()
                If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim resultado As parametros
                    resultado = buscar.ResultadoBusqueda
                    TextBox32.Tag = resultado.CodBuscar
                    TextBox32.Text = sentFuncion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", resultado.CodBuscar, Principal.EmpCodigo)
                    Label56.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", resultado.CodBuscar, Principal.EmpCodigo)
                End If
                buscar.Dispose()
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TextBox31 has no character filter; Enter passes focus to NumericUpDown2.
    ''' </summary>
    Private Sub TextBox31_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            NumericUpDown2.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Enter on the credit-note number goes back to TabPage2 and the accept button, as the cheque
    ''' date does.
    ''' </summary>
    Private Sub TextBox33_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk a ring: TextBox23, TextBox24, TxtMoneda30, TxtMoneda29, TxtMoneda28, and
    ''' from TxtMoneda28 back to TextBox23.
    ''' </summary>
    Private Sub TextBox23_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox24.Focus()
        End If
    End Sub
    Private Sub TextBox24_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox23.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda30.Focus()
        End If
    End Sub
    Private Sub TxtMoneda30_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox24.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda29.Focus()
        End If
    End Sub
    Private Sub TxtMoneda29_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda30.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda28.Focus()
        End If
    End Sub
    Private Sub TxtMoneda28_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox23.Focus()
        End If
    End Sub
    ''' <summary>
    ''' On the cheque tab, Up and Down walk the ring TextBox30, TextBox27, TextBox29, TextBox26,
    ''' TextBox28 and back to TextBox30.
    ''' </summary>
    Private Sub TextBox30_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox27.Focus()
        End If
    End Sub
    Private Sub TextBox27_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox30.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox29.Focus()
        End If
    End Sub
    Private Sub TextBox29_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox27.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox26.Focus()
        End If
    End Sub
    Private Sub TextBox26_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox28.Focus()
        End If
    End Sub
    Private Sub TextBox28_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox26.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox30.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Up and Down both lead to TextBox31, as there are only two card boxes in this ring.
    ''' </summary>
    Private Sub TextBox32_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox31.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox31.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Down leaves the card boxes for NumericUpDown2, which matches the Enter path.
    ''' </summary>
    Private Sub TextBox31_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox32.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            NumericUpDown2.Focus()
        End If
    End Sub

    Private Sub cmdAceptaFormaCobro_Click(sender As System.Object, e As System.EventArgs) Handles cmdAceptaFormaCobro.Click
        AgregarFormaCobro()
    End Sub

    Private Sub cmdEliminaFormaCobro_Click(sender As System.Object, e As System.EventArgs) Handles cmdEliminaFormaCobro.Click
        EliminarFormaCobro()
    End Sub

    ''' <summary>
    ''' Hiding the payment panel clears the payment, cheque and card entries and resets the four
    ''' modificar flags. Showing it again always starts on the first tab.
    ''' </summary>
    Private Sub Panel3_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles Panel3.VisibleChanged
        If Panel3.Visible = False Then
            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            TabControl1.SelectedIndex = 0

        End If
    End Sub

    ''' <summary>
    ''' Applies the discount percentage from TxtMoneda17, and only while cmdGrabar is enabled. An
    ''' empty box counts as 0.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled = True Then
            If TxtMoneda17.Text.Length = 0 Then
                TxtMoneda17.Text = 0
            End If
            Dim porc As Decimal = TxtMoneda17.Text
            ' A percentage above PorcientoDescuento is refused and reset to 0, so the code below
            ' applies no discount. The limit is rounded to 2 decimals only for the message.
            If porc > PorcientoDescuento Then
                PorcientoDescuento = Math.Round(PorcientoDescuento, 2)
                Mensaje("UD. necesita autorización para realizar un Descuento mayor a  " & PorcientoDescuento & " % !!...")
                TxtMoneda17.TextoSQL(0)
                porc = 0
                TxtMoneda17.Focus()
            End If
            ' With CALCDESC = 1 the totals routine handles the discount alone. Otherwise each
            ' detail row gets its own discount written before the totals are rebuilt.
            If CALCDESC = 1 Then
                MakeTotales()
            Else
                If detVentasPunto.Rows.Count > 0 Then
                    Dim i As Integer, Importe As Decimal, cantidad As Decimal, Precio As Decimal
                    For i = 0 To detVentasPunto.Rows.Count - 1
                        cantidad = detVentasPunto.Rows(i)("cantidad")
                        Precio = detVentasPunto.Rows(i)("precioventabruto")
                        ' Example: cantidad 3, precioventabruto 12.50 and porc 10 give Descuento
                        ' 3.75. precioventaneto is 12.50 - 1.25 = 11.25 with canDecimales 2.
                        Importe = cantidad * Precio * porc / 100
                        Importe = Math.Round(Importe, canDecimales)
                        detVentasPunto.Rows(i)("Descuento") = Importe
                        ' The net price is the gross price minus one unit's discount.
                        detVentasPunto.Rows(i)("precioventaneto") = detVentasPunto.Rows(i)("precioventabruto") - Math.Round(Precio * porc / 100, canDecimales)
                        ' MakeTotales runs once per row inside the loop, so the totals are
                        ' refreshed after every row is updated.
                        MakeTotales()
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' From either radio button, Enter moves focus to TextBox3.
    ''' </summary>
    Private Sub RadioButton1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox3.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub RadioButton2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TextBox3.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The courtesy discount in TxtMoneda31 may not exceed the invoice total in TxtMoneda12, and it
    ''' only applies while cmdGrabar is enabled. Example: total 500 with discount 600 is reset to 0.
    ''' Totals are recalculated in every case, including after that reset.
    ''' </summary>
    Private Sub TxtMoneda31_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda31.Validated
        If cmdGrabar.Enabled Then

            If TxtMoneda31.Text.Length = 0 Then
                TxtMoneda31.Text = 0
            End If

            Dim total As Decimal = TxtMoneda12.Text
            Dim descuento As Decimal = TxtMoneda31.Text

            If descuento > total Then
                Mensaje("No puede realizar un descuento de gentileza mayor al Total de factura!!...")
                TxtMoneda31.TextoSQL(0)
                TxtMoneda31.Focus()
            End If

            MakeTotales()

        End If

    End Sub
    ''' <summary>
    ''' Enter on the courtesy discount moves focus straight to the save button.
    ''' </summary>
    Private Sub TxtMoneda31_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda31.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            cmdGrabar.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Both arrow keys lead from the courtesy discount to TextBox17.
    ''' </summary>
    Private Sub TxtMoneda31_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda31.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox17.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox17.Focus()
        End If
    End Sub


End Class
End Namespace
