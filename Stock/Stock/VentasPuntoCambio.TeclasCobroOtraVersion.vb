' Handles the payment-method part of the sales form: the payment type, its currency and exchange
' rates, the amount, and the extra details for cheques, cards and credit notes. KeyPress handlers
' drop characters not found in StringCadena. In them, Enter moves focus to the next field and '*'
' opens a BuscarCodigo lookup that fills the code box's Tag, text and description label. Validated
' handlers check the typed codes against the database through sentFuncion and copy the results
' into shared form fields such as codForCobro, FormaCobro, codmoneda and Moneda. Pressing Enter on
' the amount box sends focus to the tab for the chosen payment type's details, or straight to the
' accept button, whose click calls AgregarFormaCobro.
Imports BD.Datos
Imports System.Math
Imports MetroFramework
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Data.DataSetExtensions
Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form


#Region "Forma de Cobro"

    ''' <summary>
    ''' Deletes the credit-note row linked to the payment row at index lineaCobro, matching on the
    ''' Linea column. Only the first match is touched, and when nothing matches the table is left
    ''' unchanged.
    ''' </summary>
    Private Sub EliminaNotaCredito()
        Dim Linea1, i As Integer
        ' lineaCobro must be a valid row index of dtFormaCobro, or this read throws.
        Linea1 = dtFormaCobro.Rows(lineaCobro)("Linea")
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(i)("Linea") = Linea1 Then
                dtNotaCredito.Rows(i).Delete()
                ' Leaving right after Delete also matters because deleting a row in the Added
                ' state removes it from Rows, which would shift the indexes of the rows still to
                ' be visited.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the credit-note number for the current payment row. Rows.Find needs a primary key on
    ''' dtNotaCredito, and a row with that Linea must exist, because the result is used without a
    ''' check.
    ''' </summary>
    Private Sub SeleccionaNotaCredito()
        Dim dr As DataRow
        dr = dtNotaCredito.Rows.Find(dtFormaCobro.Rows(lineaCobro)("Linea"))
        TextBox33.Text = dr("Numero")
    End Sub

    ''' <summary>
    ''' Keeps importeTotal in step with the box. Empty or non-numeric text gives 0 instead of a
    ''' conversion error.
    ''' </summary>
    Private Sub TxtMoneda12_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda12.TextChanged
        If IsNumeric(TxtMoneda12.Text) Then
            importeTotal = TxtMoneda12.Text
        Else
            importeTotal = 0
        End If
    End Sub

    ''' <summary>
    ''' Loads the company's default currency, chosen by PRIORIDAD, and binds its number, description
    ''' and internal code to TextBox24 and Label45. It then copies Tag and Text into codmoneda and
    ''' Moneda and loads decimals and rates. The rate lookup reads TextBox24.Tag, so the bindings
    ''' must be in place before MonedaCotizacionCobro runs.
    ''' </summary>
    Private Sub MonedaPredeterminadaCobro()
        Try
            Dim Ds3 As New DataSet
            Ds3 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            ' Bindings are cleared first because adding a second binding for the same property of
            ' a control throws.
            TextBox24.DataBindings.Clear()
            Label45.DataBindings.Clear()
            Label45.DataBindings.Add(New Binding("Text", Ds3, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", Ds3, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", Ds3, "Table.CODMONEDA"))
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text
            DecimalMonedaCobro()
            MonedaCotizacionCobro()
        Catch
        Finally
            ' Runs on success and on a swallowed error alike, so a failed query or an empty result
            ' both end in this warning.
            If TextBox24.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads the buy rates for the current currency (TextBox24.Tag) on the date in TextBox5 into
    ''' TxtMoneda30 and TxtMoneda29.
    ''' </summary>
    Private Sub MonedaCotizacionCobro()
        Try
            Dim cot As New DataSet
            cot = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox24.Tag, TextBox5.Text)

            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()
            TxtMoneda30.DataBindings.Add(New Binding("Text", cot, "Table.Cotizacion1Compra"))
            TxtMoneda29.DataBindings.Add(New Binding("Text", cot, "Table.Cotizacion2Compra"))
            ' The bindings only pull in the first row's values. Clearing them straight away leaves
            ' those values as plain text that the user can edit without writing back to the
            ' dataset.
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()
            DecimalCotizacion()
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Catch
            ' On any error both rates are blanked, so the Finally block always warns about the
            ' missing rate in that case.
            TxtMoneda30.Text = ""
            TxtMoneda29.Text = ""
        Finally
            ' An empty first rate is the sign that no rate exists for the date, and the message
            ' names the date that was searched.
            If TxtMoneda30.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks the payment-type code against TIPOFORMACOBRO, limited to rows with CAJA = 1, and
    ''' shows whatever message comes back. Tag and the trimmed text are stored in codForCobro and
    ''' FormaCobro whatever the result of the check.
    ''' </summary>
    Private Sub TextBox23_Validated(sender As Object, e As System.EventArgs) Handles TextBox23.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox23, Label48, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 AND NUMFORCOBRO", Principal.EmpCodigo))
        codForCobro = TextBox23.Tag
        FormaCobro = TextBox23.Text.Trim
    End Sub

    ''' <summary>
    ''' Validates the currency and then works out the suggested amount for TxtMoneda28. It does
    ''' nothing until a payment type has been entered.
    ''' </summary>
    Private Sub TextBox24_Validated(sender As Object, e As System.EventArgs) Handles TextBox24.Validated
        If TextBox23.Text.Trim = "" Then Return
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox24, Label45, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
        ' cmdSalirFormaCobro.Enabled is used as the gate for reacting to the entry. A blank
        ' currency falls back to the default one, and any other currency loads its rates and
        ' decimals.
        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox24.Text.Trim = "" Then
                MonedaPredeterminadaCobro()
                TxtMoneda30.Focus()
            Else
                MonedaCotizacionCobro()
                codmoneda = TextBox24.Tag
                Moneda = TextBox24.Text
                DecimalMonedaCobro()
            End If
        End If

        ' When the payment currency matches the one in TextBox6, the remaining difference is
        ' suggested as it is. Otherwise it is converted as diferencia * TxtMoneda1 / TxtMoneda30.
        ' For example, with diferencia 100, TxtMoneda1 40 and TxtMoneda30 20, the amount is 4000 /
        ' 20 = 200, rounded to canDecimalesFormaCobro places.
        If Moneda = TextBox6.Text Then
            TxtMoneda28.Text = Math.Round(diferencia, canDecimalesFormaCobro)
        Else
            aux = TxtMoneda1.Text
            importeAuxiliar = diferencia * aux
            ' The division only happens when the first rate is numeric and not zero. Otherwise
            ' TxtMoneda28 keeps its earlier text.
            If IsNumeric(TxtMoneda30.Text) AndAlso CDbl(TxtMoneda30.Text) <> 0 Then
                aux = TxtMoneda30.Text
                TxtMoneda28.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaCobro)
            End If
        End If
        ' Runs in both branches, including when the conversion was skipped.
        TxtMoneda28.TextoSQL(TxtMoneda28.Text)

    End Sub

    ''' <summary>
    ''' Checks the bank code against BANCO and shows the message that comes back.
    ''' </summary>
    Private Sub TextBox30_Validated(sender As Object, e As System.EventArgs) Handles TextBox30.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox30, Label55, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Checks whether a cheque number is already recorded for the bank. It only runs while the
    ''' payment panel is active and both the bank and the number are filled in.
    ''' </summary>
    Private Sub TextBox27_Validated(sender As Object, e As System.EventArgs) Handles TextBox27.Validated
        If cmdSalirFormaCobro.Enabled = False Then Return
        If TextBox30.Text.Length = 0 Then Return
        If TextBox27.Text.Length = 0 Then Return
        ' The typed bank number is first turned into the internal CODBANCO and stored in Tag. That
        ' code is then placed directly into the filter text of the duplicate query.
        TextBox30.Tag = sentFuncion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, Principal.EmpCodigo)
        If sentFuncion.Validar_Tabla_cod_string("NUMCHEQUE", "CAJACHEQUESRECIBIDOS", "CODBANCO = " & TextBox30.Tag & " AND NUMCHEQUE", TextBox27.Text.Trim, Principal.EmpCodigo) = True Then
            ' A duplicate keeps the typed number and sends focus back so the user can correct it.
            Mensaje("Este Cheque ya existe en el Banco " & Label55.Text.Trim)
            TextBox27.Focus()
        Else
            Mensaje("Cheque nuevo")
        End If

    End Sub

    ''' <summary>
    ''' Checks the cheque-state code against ESTADOCHEQUE.
    ''' </summary>
    Private Sub TextBox29_Validated(sender As Object, e As System.EventArgs) Handles TextBox29.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox29, Label51, "CODESTADO", "ESTADOCHEQUE", "DESESTADO", "NUMESTADO", Principal.EmpCodigo))
    End Sub


    ''' <summary>
    ''' Checks the cheque date. An empty date is accepted, and text that is not a date is reported
    ''' and then cleared.
    ''' </summary>
    Private Sub TextBox28_Validated(sender As Object, e As System.EventArgs) Handles TextBox28.Validated
        If cmdSalirFormaCobro.Enabled = False Then Return
        If Not TextBox28.Text.Trim = "" Then
            If Not IsDate(TextBox28.Text.Trim) Then
                Mensaje("La fecha esta mal escrita")
                TextBox28.Text = ""
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the card type and then, in order, reads the client linked to that card type and
    ''' that client's DIASVENCIMIENTO. These feed PrimerVencimientoTarjeta, so the client must be
    ''' looked up before the days.
    ''' </summary>
    Private Sub TextBox32_Validated(sender As Object, e As System.EventArgs) Handles TextBox32.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox32, Label56, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", Principal.EmpCodigo))
        codclientetarjeta = sentFuncion.Validar_Tabla("CODCLIENTE", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, Principal.EmpCodigo)
        diasVencimientoTar = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "CODCLIENTE", codclientetarjeta, Principal.EmpCodigo)

        PrimerVencimientoTarjeta()
    End Sub

    ''' <summary>
    ''' Rejects a credit-note number already stored for the same payment type (CODFORMACOBRO from
    ''' TextBox23.Tag). The query does not filter by company, and a duplicate clears the box.
    ''' </summary>
    Private Sub TextBox33_Validated(sender As Object, e As System.EventArgs) Handles TextBox33.Validated

        If cmdSalirFormaCobro.Enabled = False Then Return
        If TextBox33.Text.Length = 0 Then Return
        If TextBox23.Text.Length = 0 Then Return
        If sentFuncion.Validar_Tabla_Sin_Empresa("NUMNOTACREDITO", "CAJANOTACREDITO", "CODFORMACOBRO = " & TextBox23.Tag & " AND NUMNOTACREDITO", TextBox33.Text.Trim) <> 0 Then
            Mensaje("Esta Nota de Credito ya existe!")
            TextBox33.Text = ""
        Else
            Mensaje("Nota de Credito nueva")
        End If

    End Sub

    ''' <summary>
    ''' KeyPress for the payment-type code. Characters outside StringCadena are marked so they are
    ''' swallowed. Enter on an empty code resets the payment panel and moves to the exit button, and
    ''' Enter on a filled code moves to the currency box.
    ''' </summary>
    Private Sub TextBox23_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                If TextBox23.Text.Trim = "" Then
                    LimpiarFormaCobro()
                    cmdSalirFormaCobro.Focus()
                Else
                    TextBox24.Focus()
                End If
            End If

            ' '*' opens the lookup for payment types with CAJA = 1.
            If Tecla = 42 Then

                Dim frmBuscar As New BuscarCodigo
                CodigoBus = "CODFORCOBRO"
                DescripcionBus = "DESFORCOBRO"
                NumCodigoBus = "NUMFORCOBRO"
                NombretablaBus = "TIPOFORMACOBRO"
                frmBuscar.sentencia_where = "CAJA = 1 AND CODEMPRESA = "
                frmBuscar.Text = "Tipo Forma de Cobro"
                frmBuscar.ShowDialog()

                If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim imagen_retornada As parametros
                    imagen_retornada = frmBuscar.ResultadoBusqueda
                    ' The lookup returns the internal code. The visible number and the description
                    ' are then read from TIPOFORMACOBRO by that code.
                    TextBox23.Tag() = imagen_retornada.CodBuscar
                    TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", imagen_retornada.CodBuscar, Principal.EmpCodigo)
                    Label48.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", imagen_retornada.CodBuscar, Principal.EmpCodigo)
                End If
                frmBuscar.Dispose()
                ' Marks the key as handled so the '*' itself is not typed into the box.
                e.Handled = True
            End If
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' KeyPress for the currency code. Enter skips both rate boxes and goes straight to the amount,
    ''' and '*' opens the currency lookup.
    ''' </summary>
    Private Sub TextBox24_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim Tecla As Short
        Dim sFn As Funcion.Funcion
        Dim frmBuscar As BuscarCodigo

        Tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda28.Focus()
            End If

            If Tecla = 42 Then
                frmBuscar = New BuscarCodigo
                sFn = New Funcion.Funcion

                ' These lookup settings are set on Principal before the dialog is shown.
                Principal.CodigoBus = "CODMONEDA"
                Principal.DescripcionBus = "DESMONEDA"
                Principal.NumCodigoBus = "NUMMONEDA"
                Principal.NombretablaBus = "MONEDA"
                frmBuscar.Text = "Moneda"
                frmBuscar.ShowDialog()

                If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim imagen_retornada As parametros

                    imagen_retornada = frmBuscar.ResultadoBusqueda
                    TextBox24.Tag() = imagen_retornada.CodBuscar

                    TextBox24.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", imagen_retornada.CodBuscar, Principal.EmpCodigo)
                    Label45.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", imagen_retornada.CodBuscar, Principal.EmpCodigo)

                End If

                frmBuscar.Dispose()
                ' Keeps the '*' out of the text.
                e.Handled = True
            End If
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' No character filter applies here, so Tecla is only 0 for a NUL character. Enter moves on to
    ''' the second rate.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)

        If Tecla = 13 Then
            TxtMoneda29.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the second rate to the amount. As in the first rate box, no characters are
    ''' filtered.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)

        If Tecla = 13 Then
            TxtMoneda28.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On Enter, chooses the next step from the trimmed payment-type code. For a cheque the client
    ''' fields are filled in and focus goes to the bank. A card or credit note opens its tab only
    ''' while its key field is still empty. Every other code clears the cheque, card and note fields
    ''' and focuses the accept button.
    ''' </summary>
    Private Sub TxtMoneda28_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim Tecla As Short
        Dim op As String

        Tecla = Asc(e.KeyChar)

        If Tecla = 13 Then
            op = TextBox23.Text.Trim()
            Select Case op
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    ' The cheque's client defaults to the sale's client: the code goes in Tag and
                    ' the name in Text.
                    TextBox26.Tag = codCliente
                    TextBox26.Text = Cliente

                Case "TAR"
                    ' When the card type is already filled, Enter does nothing and focus stays on
                    ' the amount.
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
                    ' The ordinal comparison is case-sensitive, so for example "NCX" opens the
                    ' credit-note tab but "nc" goes to the default branch.
                    If TextBox23.Text.Trim.StartsWith("NC", StringComparison.Ordinal) Then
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

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' KeyPress for the bank code. Enter moves to the cheque number and '*' opens the bank lookup.
    ''' </summary>
    Private Sub TextBox30_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim Tecla As Short
        Dim sFn As Funcion.Funcion
        Dim frmBuscar As BuscarCodigo

        Tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox27.Focus()
            End If

            If Tecla = 42 Then
                frmBuscar = New BuscarCodigo
                sFn = New Funcion.Funcion

                Principal.CodigoBus = "CODBANCO"
                Principal.DescripcionBus = "DESBANCO"
                Principal.NumCodigoBus = "NUMBANCO"
                Principal.NombretablaBus = "BANCO"
                frmBuscar.Text = "Banco"
                frmBuscar.ShowDialog()

                If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim imagen_retornada As parametros

                    imagen_retornada = frmBuscar.ResultadoBusqueda
                    TextBox30.Tag() = imagen_retornada.CodBuscar
                    TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", imagen_retornada.CodBuscar, Principal.EmpCodigo)
                    Label55.Text = sentFuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", imagen_retornada.CodBuscar, Principal.EmpCodigo)
                End If

                frmBuscar.Dispose()
                e.Handled = True
            End If
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Cheque number: filtered against StringCadena, and Enter moves to the cheque state.
    ''' </summary>
    Private Sub TextBox27_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox29.Focus()
            End If
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' KeyPress for the cheque state. Enter moves to TextBox26 and '*' opens the state lookup on
    ''' ESTADOCHEQUE.
    ''' </summary>
    Private Sub TextBox29_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim Tecla As Short
        Dim sFn As Funcion.Funcion
        Dim frmBuscar As BuscarCodigo

        Tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox26.Focus()
            End If

            If Tecla = 42 Then
                frmBuscar = New BuscarCodigo
                sFn = New Funcion.Funcion

                Principal.CodigoBus = "CODESTADO"
                Principal.DescripcionBus = "DESESTADO"
                Principal.NumCodigoBus = "NUMESTADO"
                Principal.NombretablaBus = "ESTADOCHEQUE"
                frmBuscar.Text = "Estado"
                frmBuscar.ShowDialog()

                If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim imagen_retornada As parametros

                    imagen_retornada = frmBuscar.ResultadoBusqueda
                    TextBox29.Tag() = imagen_retornada.CodBuscar
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", imagen_retornada.CodBuscar, Principal.EmpCodigo)
                    Label51.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", imagen_retornada.CodBuscar, Principal.EmpCodigo)

                End If

                frmBuscar.Dispose()
                e.Handled = True
            End If
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TextBox26 is filtered against StringCadena, and Enter moves on to the cheque date.
    ''' </summary>
    Private Sub TextBox26_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox28.Focus()
            End If
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date box uses its own allowed set instead of StringCadena: digits, '/', '*', Backspace,
    ''' Enter and space.
    ''' </summary>
    Private Sub TextBox28_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim Tecla As Short
        Dim cad As String

        Tecla = Asc(e.KeyChar)
        cad = "0123456789/*" + Chr(Windows.Forms.Keys.Back) + Chr(13) + " "

        If InStr(cad, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            ' Enter ends cheque entry by going back to the main tab and the accept button.
            If Tecla = 13 Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaCobro.Focus()
            End If

            If Tecla = 42 Then
                ' '*' fills in a date 30 days from now in the current culture's short date format.
                ' The key is then marked handled so the '*' does not remain in the box.
                TextBox28.Text = Now.AddDays(30).ToShortDateString
                e.Handled = True
            End If
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' KeyPress for the card type. Enter moves to TextBox31 and '*' opens the card-type lookup.
    ''' </summary>
    Private Sub TextBox32_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim Tecla As Short
        Dim sFn As Funcion.Funcion
        Dim frmBuscar As BuscarCodigo

        Tecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox31.Focus()
            End If

            If Tecla = 42 Then
                frmBuscar = New BuscarCodigo
                sFn = New Funcion.Funcion

                Principal.CodigoBus = "CODTARJETA"
                Principal.DescripcionBus = "DESTARJETA"
                Principal.NumCodigoBus = "NUMTIPOTARJE"
                Principal.NombretablaBus = "TIPOTARJETA"
                frmBuscar.Text = "Tipo Tarjeta"
                frmBuscar.ShowDialog()

                If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim imagen_retornada As parametros

                    imagen_retornada = frmBuscar.ResultadoBusqueda
                    TextBox32.Tag() = imagen_retornada.CodBuscar
                    TextBox32.Text = sentFuncion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", imagen_retornada.CodBuscar, Principal.EmpCodigo)
                    Label56.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", imagen_retornada.CodBuscar, Principal.EmpCodigo)
                End If

                frmBuscar.Dispose()
                e.Handled = True
            End If
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TextBox31 is not filtered. Enter moves to NumericUpDown2.
    ''' </summary>
    Private Sub TextBox31_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)

        If Tecla = 13 Then
            NumericUpDown2.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The credit-note number is not filtered. Enter goes back to the main tab and the accept
    ''' button.
    ''' </summary>
    Private Sub TextBox33_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)

        If Tecla = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys cycle through the main fields: type, currency, first rate, second rate,
    ''' amount and back to type. Up from the type box jumps to the cheque date instead.
    ''' </summary>
    Private Sub TextBox23_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TextBox28.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TextBox24.Focus()
        End If

    End Sub

    Private Sub TextBox24_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TextBox23.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TxtMoneda30.Focus()
        End If

    End Sub

    Private Sub TxtMoneda30_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TextBox24.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TxtMoneda29.Focus()
        End If

    End Sub

    Private Sub TxtMoneda29_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TxtMoneda30.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TxtMoneda28.Focus()
        End If

    End Sub

    Private Sub TxtMoneda28_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TxtMoneda29.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TextBox23.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The cheque fields form their own ring: bank, number, state, TextBox26, date and back to
    ''' bank.
    ''' </summary>
    Private Sub TextBox30_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TextBox28.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TextBox27.Focus()
        End If

    End Sub

    Private Sub TextBox27_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TextBox30.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TextBox29.Focus()
        End If

    End Sub

    Private Sub TextBox29_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TextBox27.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TextBox26.Focus()
        End If

    End Sub

    Private Sub TextBox26_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TextBox29.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TextBox28.Focus()
        End If

    End Sub

    Private Sub TextBox28_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TextBox26.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TextBox30.Focus()
        End If

    End Sub

    ''' <summary>
    ''' On the card tab both arrows lead from the card type to TextBox31, and Down from TextBox31
    ''' reaches NumericUpDown2.
    ''' </summary>
    Private Sub TextBox32_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TextBox31.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            TextBox31.Focus()
        End If

    End Sub

    Private Sub TextBox31_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Up Then
            TextBox32.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Down Then
            NumericUpDown2.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The Enter paths only move focus to this button. A payment line is added only when the button
    ''' is clicked, which calls AgregarFormaCobro.
    ''' </summary>
    Private Sub cmdAceptaFormaCobro_Click(sender As Object, e As EventArgs) Handles cmdAceptaFormaCobro.Click
        AgregarFormaCobro()
    End Sub

#End Region


End Class
End Namespace
