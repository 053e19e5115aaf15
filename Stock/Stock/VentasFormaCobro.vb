' Collects the payment forms of a sale: the user enters a payment-type code, a currency and an
' amount, and cheque, card and credit-note codes lead to their own tab for extra fields before a
' detail line is added. KeyPress handlers move focus on Enter, open a table lookup on '*' and read
' the shared Campo_*_tablas results; KeyDown handlers move between fields on the arrow keys.
' Validated handlers check codes against their tables and copy tag and text into the form's
' fields. Choosing a currency loads its quote and decimal places, then writes diferencia into
' TxtMoneda32, converted when the currency differs from NumMoneda.
Imports WinPopup.WinPopup
Namespace Stock
Partial Public Class VentasFormaCobro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Table lookups and code validations used by every Validated handler and by the currency
    ''' helpers.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Gives the date used for the quote lookup and the default cheque date copied into TextBox28.
    ''' </summary>
    Public Fecha1 As New Fecha.Fecha
    ''' <summary>
    ''' Holds the currency number text. TextBox24_Validated compares it with NumMoneda: when they
    ''' are equal, diferencia is only rounded, not converted.
    ''' </summary>
    Public Moneda As String
    Public NumMoneda As String
    ''' <summary>
    ''' Copied into TextBox26 (tag and text) when the CHE branch opens the cheque tab.
    ''' </summary>
    Public CodProveedor As Long
    Public DesProveedor As String
    ''' <summary>
    ''' Set from TextBox24.Tag once a currency is validated or the default currency is loaded.
    ''' </summary>
    Dim codmoneda As Long
    ''' <summary>
    ''' Scratch value: first holds TxtMonedaC1 as a number, then the parsed quote from TxtMoneda36.
    ''' </summary>
    Private aux As Decimal
    Private importeAuxiliar As Decimal
    ''' <summary>
    ''' Either 0 or CANDECIMALESIMPORTE, chosen by DecimalMonedaPago. It sets the rounding of the
    ''' converted amount and the decimals of both amount boxes.
    ''' </summary>
    Private canDecimalesFormaCobro As Integer
    Private Banco As String
    Private Cheque As String
    Private Tarjeta As String
    ''' <summary>
    ''' Both are set in TextBox5_Validated from the validated payment-type box.
    ''' </summary>
    Private CodTipoCobro As Long
    Private TipoCobro As String
    Private TxtImporteFormaCobro As New TxtMoneda.TxtMoneda
    Public TxtMonedaC1 As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' The amount that TextBox24_Validated rounds, or converts, into TxtMoneda32.
    ''' </summary>
    Dim diferencia As Decimal

    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdAceptaFormaPago As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox

#Region "VALIDAR FORMAS DE COBRO"
    ''' <summary>
    ''' Enter moves to the amount. '*' opens the currency lookup and, when the lookup returns a key
    ''' other than 0, fills the tag, number and description label. e.Handled keeps the asterisk out
    ''' of the text.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then TxtMoneda32.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox24.Tag = Campo_clave_tablas.Trim
                TextBox24.Text = Campo_numero_tablas.Trim
                Label55.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' keyAscii is never changed in this handler, so only a NUL character is swallowed here.
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' On Enter, branches on the trimmed payment-type code. CHE opens the cheque tab prefilled with
    ''' the supplier and form date. TAR opens the card tab if the amount fits. NC opens the
    ''' credit-note tab. Any other code clears the three detail sets and adds the line at once.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            Select Case TextBox5.Text.Trim
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    TextBox26.Tag = CodProveedor
                    TextBox26.Text = DesProveedor
                    TextBox28.Text = Fecha1.Text
                Case "TAR"
                    ' For example, with Label75 at 1000 and 1200 typed, the message shows and
                    ' focus stays on the amount. Exit Sub also skips the focus choice after the
                    ' Select.
                    If TxtMoneda32.TxtMonedaBase > CDec(Label75.Text) Then
                        Mensaje("El Total de la Tarjeta no debe superar al Total de Factura", WinPopup1)
                        TxtMoneda32.Focus()
                        Exit Sub
                    End If
                    TabControl1.SelectedTab = TabPage4
                    TextBox32.Focus()
                Case "NC"
                    TabControl1.SelectedTab = TabPage5
                    TextBox33.Focus()
                Case Else
                    LimpiarCheque()
                    LimpiarTarjeta()
                    LimpiarNotaCredito()
                    AgregarDetalleFormaPago()
                    If CDec(Label74.Text) < CDec(Label75.Text) Then
                        TextBox5.Focus()
                    Else
                        cmdAceptar.Focus()
                    End If
            End Select
            ' Reached by the CHE, NC and accepted TAR branches as well as the default one.
            ' TextBox5 gets focus while Label74 is below Label75, otherwise cmdAceptar does.
            If CDec(Label74.Text) < CDec(Label75.Text) Then
                TextBox5.Focus()
            Else
                cmdAceptar.Focus()
            End If

        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Bank code on the cheque tab. Characters outside StringCadena are dropped, and Enter moves to
    ''' the cheque number. '*' opens the bank lookup, which stores the numeric Val of the key in the
    ''' tag; the key is compared with the string "0" here.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox27.Focus()
            End If
            If keyAscii = 42 Then
                Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox30.Tag = Val(Campo_clave_tablas)
                    TextBox30.Text = Campo_numero_tablas
                    Label67.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Cheque number: filtered by StringCadena, and Enter moves on to TextBox2.
    ''' </summary>
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then TextBox2.Focus()
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Cheque payer name, prefilled with DesProveedor; Enter moves to the date.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox28.Focus()
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Accepted keys: digits, slash, asterisk, backspace, Enter and space. Anything else is
        ' discarded.
        Dim StringValor As String = "0123456789/*" & Chr(8) & vbCr & " "
        If InStr(StringValor, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii >= 48 And keyAscii <= 57 Then
                ' The length is checked before the typed key is inserted, so a slash follows the
                ' second and fifth characters: typing 1, 5, 0 gives "15/0". Only a digit
                ' triggers it; Enter, * and backspace do not.
                If TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5 Then
                    TextBox28.AppendText("/")
                End If
            End If
            ' Enter ends the cheque tab and puts focus on the add button of the main tab.
            If keyAscii = 13 Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaPago.Focus()
            End If
            If keyAscii = 42 Then
                ' '*' fills a due date 30 days from the current clock, not from Fecha1. It is
                ' written in the machine's short date format.
                TextBox28.Text = Now.AddDays(30).ToShortDateString
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Card type code: same filter and lookup pattern as the bank code, using the TIPOTARJETA
    ''' table.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox31.Focus()
            End If
            If keyAscii = 42 Then
                Buscar_Tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "Buscar Tipo de Tarjetas", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox32.Tag = Val(Campo_clave_tablas)
                    TextBox32.Text = Campo_numero_tablas
                    Label68.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Last card field, with no character filter. Enter returns to the main tab, adds the detail
    ''' line and goes back to the payment-type box.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TabControl1.SelectedTab = TabPage2
            AgregarDetalleFormaPago()
            TextBox5.Focus()
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Credit-note field: filtered by StringCadena. Enter returns to the main tab with the add
    ''' button focused.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim cadena As String = "01234567890" & Chr(8) & vbCr
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaPago.Focus()
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Down moves in the loop TextBox5 → TextBox24 → TxtMoneda32 → TextBox5. Up from TextBox5 jumps
    ''' to the card type box.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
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
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda32.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda32.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox24.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox5.Focus()
        End If
    End Sub

    ''' <summary>
    ''' On the cheque tab, Down goes TextBox26 → TextBox28 → TextBox30 → TextBox27 → TextBox2, and
    ''' Up walks back. Up from TextBox26 wraps to TextBox2.
    ''' </summary>
    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox2.Focus()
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
                TextBox2.Focus()
            Case Keys.Down
                TextBox28.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The two card fields toggle focus between each other on either arrow.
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

    ''' <summary>
    ''' The validation result is passed straight to Mensaje. Tag and trimmed text are then stored as
    ''' the chosen payment type, with Tag converted implicitly to Long.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox5, Label60, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "NUMFORCOBRO", EmpCodigo), WinPopup1)
        Me.CodTipoCobro = TextBox5.Tag
        Me.TipoCobro = TextBox5.Text.Trim
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' A throwaway label takes the description, since this form shows none for the cash box.
        Dim Label103 As New Label
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox1, Label103, "NUMCAJA", "CAJA", "NUMEROCAJA", "NUMEROCAJA", EmpCodigo), WinPopup1)
        NumCaja = TextBox1.Tag
        NumeroCaja = TextBox1.Text
    End Sub

    ''' <summary>
    ''' Does nothing until a payment type is entered. With cmdAceptaFormaPago enabled, an empty
    ''' currency loads the default; otherwise the code loads its quote, then its code, number and
    ''' decimals. Because DecimalMonedaPago runs after the quote here, its decimals for TxtMoneda32
    ''' win over DecimalCotizacion's.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        If TextBox5.Text.Trim = "" Then Exit Sub
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox24, Label55, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If cmdAceptaFormaPago.Enabled Then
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
        ' Runs even when the add button is disabled, using whatever Moneda was last stored.
        If Moneda = NumMoneda Then
            TxtMoneda32.Text = Math.Round(diferencia, canDecimalesFormaCobro)
        Else
            aux = TxtMonedaC1.Text
            ' Worked example: diferencia 100 and TxtMonedaC1 20 give 2000. With TxtMoneda36 at 40,
            ' TxtMoneda32 becomes 50, rounded to canDecimalesFormaCobro digits.
            importeAuxiliar = diferencia * aux
            ' Empty, unreadable or zero text in TxtMoneda36 leaves the amount unconverted.
            If Not Decimal.TryParse(TxtMoneda36.Text, aux) OrElse aux = 0 Then Exit Sub
            TxtMoneda32.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaCobro)
        End If
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox30, Label67, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' Only checks when both the bank and the cheque number are filled. The bank number is first
    ''' resolved to its code in the tag, then CAJACHEQUESRECIBIDOS is searched for the same cheque
    ''' number at that bank. A match selects the number for retyping; no match shows a confirmation.
    ''' </summary>
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdAceptaFormaPago.Enabled Then
            If TextBox30.Text.Length <> 0 And TextBox27.Text.Length <> 0 Then
                TextBox30.Tag = sentFuncion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)
                If sentFuncion.Validar_Tabla_cod_string("NUMCHEQUE", "CAJACHEQUESRECIBIDOS", "CODBANCO = " & TextBox30.Tag & " AND NUMCHEQUE", TextBox27.Text.Trim, EmpCodigo) Then
                    Mensaje("Este Cheque ya existe en el Banco " & Label67.Text.Trim, WinPopup1)
                    SeleccionaTexto(TextBox27)
                Else
                    Mensaje("Cheque nuevo", WinPopup1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A blank date is allowed. A date that IsDate rejects is cleared after the message.
    ''' </summary>
    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        If cmdAceptaFormaPago.Enabled Then
            If TextBox28.Text.Trim = "" Then Exit Sub
            If IsDate(TextBox28.Text.Trim) = False Then
                Mensaje("La fecha esta mal escrita", WinPopup1)
                TextBox28.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox32, Label68, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' Entering an empty currency box loads the default currency before the user types.
    ''' </summary>
    Private Sub TextBox24_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.GotFocus
        If TextBox24.Text = "" Then MonedaPredeterminadaPago()
    End Sub

    ''' <summary>
    ''' Loads the currency with the PRIORIDAD ordering through sentFuncion.Predeterminado. Each
    ''' bind-then-clear pair copies the current row's values into the controls and detaches them, so
    ''' later typing does not touch the DataSet.
    ''' </summary>
    Private Sub MonedaPredeterminadaPago()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox24.DataBindings.Clear() : Label55.DataBindings.Clear()
            Label55.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            TextBox24.DataBindings.Clear() : Label55.DataBindings.Clear()
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text
            DecimalMonedaPago()
            ' Runs after DecimalMonedaPago, so DecimalCotizacion's decimals for TxtMoneda32
            ' replace the per-currency ones on this path.
            MonedaCotizacionPago()
        Catch
        Finally
            If TextBox24.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacionPago()
        ' Errors are swallowed and clear both quote boxes. An empty TxtMoneda36 afterwards is the
        ' only sign that no quote exists for Fecha1.
        Try
            Dim ds As New DataSet
            ' The quote is looked up by the currency code in TextBox24.Tag and by Fecha1, so the
            ' tag must already hold the code.
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, Fecha1.FechaCadena)
            TxtMoneda36.DataBindings.Clear() : TxtMoneda34.DataBindings.Clear()
            TxtMoneda36.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Compra"))
            TxtMoneda34.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Compra"))
            TxtMoneda36.DataBindings.Clear() : TxtMoneda34.DataBindings.Clear()
            DecimalCotizacion()
            TxtMoneda36.TextoSQL(TxtMoneda36.Text)
            TxtMoneda34.TextoSQL(TxtMoneda34.Text)
        Catch
            TxtMoneda36.DataBindings.Clear() : TxtMoneda34.DataBindings.Clear()
            TxtMoneda36.Text = "" : TxtMoneda34.Text = ""
        Finally
            If TxtMoneda36.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the DECIMALES column of the currency by its number in Moneda, so Moneda must be set
    ''' first. A value of 0 means whole amounts; any other value uses CANDECIMALESIMPORTE. Both
    ''' amount boxes get the result.
    ''' </summary>
    Private Sub DecimalMonedaPago()
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, EmpCodigo) = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = CANDECIMALESIMPORTE
        End If
        TxtImporteFormaCobro.TxtMonedaDecimales = canDecimalesFormaCobro
        TxtMoneda32.TxtMonedaDecimales = canDecimalesFormaCobro
    End Sub

    ''' <summary>
    ''' Sets the amount decimals from a company-wide flag, not from the chosen currency.
    ''' </summary>
    Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda32.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda32.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Both buttons hand off to the shared detail routines; the add button is also reached by Enter
    ''' from the cheque and credit-note tabs.
    ''' </summary>
    Private Sub cmdAceptaFormaPago_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptaFormaPago.Click
        AgregarDetalleFormaPago()
    End Sub

    Private Sub cmdEliminaFormaPago_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaPago.Click
        EliminarDetalleFormaPago()
    End Sub
#End Region

End Class
End Namespace
