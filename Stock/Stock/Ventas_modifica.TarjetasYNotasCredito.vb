' Handles the payment-method entry area of the sale-editing form: credit card and credit-note
' lines, the currency and exchange rate for each payment, and per-field validation and keyboard
' navigation. Card and credit-note details live in the in-memory tables dtTarjeta and
' dtNotaCredito. Each row is keyed by Linea, which ties it to a row of dtFormaCobro. The shared
' fields lineaCobro, modificarTarjeta and modificarNotaCredito decide whether an add creates a new
' row or updates the one for the selected payment line. Pressing Enter moves focus along a fixed
' chain of fields, and '*' opens a lookup search on code fields.
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#Region " Tarjeta "

    ''' <summary>
    ''' Copies the card code, description and number into form-level fields before anything is
    ''' cleared, because MakeDatasetTarjeta reads those fields after LimpiarTarjeta has emptied the
    ''' inputs.
    ''' </summary>
    Private Sub AgregarTarjeta()
        If TextBox32.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensajes("Ingrese un Tipo de Tarjeta")
            ' Missing fields and the duplicate branch below clear aceptar.
            aceptar = False
            TextBox32.Focus()
            Return
        End If
        If TextBox31.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensajes("Ingrese un Numero")
            aceptar = False
            TextBox31.Focus()
            Return
        End If
        codTarjeta = TextBox32.Tag
        TipoTarjeta = Label56.Text.Trim
        Tarjeta = TextBox31.Text.Trim
        Dim i As Integer
        For i = 0 To dtTarjeta.Rows.Count - 1
            ' A card counts as a duplicate only when both the card type code and the number match.
            ' While a line is being modified, the row that belongs to that payment line is
            ' skipped, so saving an unchanged card does not flag itself.
            If codTarjeta = dtTarjeta.Rows(i)("CodTarjeta") AndAlso (Not modificarTarjeta OrElse dtFormaCobro.Rows(lineaCobro)("Linea") <> dtTarjeta.Rows(i)("Linea")) Then
                If Tarjeta = dtTarjeta.Rows(i)("Numero") Then
                    TabControl1.SelectedTab = TabPage4
                    Mensajes("Ya ha ingresado esta Tarjeta")
                    aceptar = False
                    TextBox31.Focus()
                    Return
                End If
            End If
        Next
        ' The order matters: clear the inputs, write the row from the captured fields, then
        ' rebuild the grid style and refresh the payment grid.
        LimpiarTarjeta()
        MakeDatasetTarjeta()
        MakeStyleTarjeta()
        MostrarDataGridCaja()
    End Sub

    ''' <summary>
    ''' Deletes the card row of the currently selected payment line. The loop stops at the first
    ''' match, so each call deletes at most one row.
    ''' </summary>
    Private Sub EliminaTarjeta()
        Dim num As Integer = dtFormaCobro.Rows(lineaCobro)("Linea")
        Dim i As Integer
        For i = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(i)("Linea") = num Then
                dtTarjeta.Rows(i).Delete()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works like EliminaTarjeta but takes the dtFormaCobro row index as a parameter instead of
    ''' using lineaCobro.
    ''' </summary>
    Private Sub EliminaTarjetaParaModificar(ByVal lineaEliminar As Integer)
        Dim num As Integer = dtFormaCobro.Rows(lineaEliminar)("Linea")
        Dim i As Integer
        For i = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(i)("Linea") = num Then
                dtTarjeta.Rows(i).Delete()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the card inputs from the row whose Linea key matches the selected payment line.
    ''' Rows.Find needs Linea to be the table's primary key and needs a matching row to exist. The
    ''' label text is looked up again from the code kept in TextBox32.Tag.
    ''' </summary>
    Private Sub SeleccionaTarjeta()
        Dim rowT As DataRow
        rowT = dtTarjeta.Rows.Find(dtFormaCobro.Rows(lineaCobro)("Linea"))
        TextBox32.Tag = rowT("CodTarjeta")
        TextBox32.Text = rowT("TipoTarjeta")
        Label56.Text = funcion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, EmpCodigo)
        TextBox31.Text = rowT("Numero")
    End Sub

#End Region

#Region " Nota de Credito "

    ''' <summary>
    ''' Rebuilds dtNotaCredito from scratch and loads one row per record the reader returns. Each
    ''' record sets lineaCobro and NumNotaCredito, then goes through MakeDatasetNotaCredito. That
    ''' call appends a row only while modificarNotaCredito is False; when it is True it looks for an
    ''' existing row, and the freshly built table has none.
    ''' </summary>
    Private Sub CargarNotaCredito()
        MakeTableNotaCredito()
        dtNotaCredito.Rows.Clear()
        ' The reader is driven by the CODINGRESO that Validar_Tabla finds in CAJAFACTURASCOBRADAS
        ' for the sale number in TextBox1.
        Dim dr As SqlDataReader = sentVentasPunto.DsRecorrerNotaCredito(funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Try
            While dr.Read
                lineaCobro = dr("CODFORMACOBRO")
                NumNotaCredito = dr("NUMNOTACREDITO")
                MakeDatasetNotaCredito()
            End While
            dgNotaCredito.CaptionText = "Notas de Crédito"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            MakeStyleNotaCredito()
            MostrarDataGridCaja()
        End Try
    End Sub

    ''' <summary>
    ''' Linea is the primary key, which Rows.Find in SeleccionaNotaCredito depends on. Adding a
    ''' second row with an existing Linea value throws a ConstraintException. The table name must
    ''' match the MappingName used in MakeStyleNotaCredito.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim Key(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim Numero As New DataColumn("Numero", GetType(System.String))
        dtNotaCredito.Columns.Add(Linea)
        Key(0) = Linea
        dtNotaCredito.PrimaryKey = Key
        dtNotaCredito.Columns.Add(Numero)
    End Sub

    ''' <summary>
    ''' lineaCobro plays two roles here. In modify mode it is a row index into dtFormaCobro, used to
    ''' read that row's Linea. In add mode it is stored directly as the new row's Linea key.
    ''' </summary>
    Private Sub MakeDatasetNotaCredito()
        If modificarNotaCredito Then
            Dim i As Integer
            For i = 0 To dtNotaCredito.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro)("Linea") = dtNotaCredito.Rows(i)("Linea") Then
                    dtNotaCredito.Rows(i)("Numero") = NumNotaCredito
                    Exit For
                End If
            Next
        Else
            Dim rowNC As DataRow
            ' The new row is appended at the end, so it sits at index x - 1. For example, with two
            ' existing rows, x is 3 and the new row is at index 2.
            Dim x As Integer = dtNotaCredito.Rows.Count + 1
            rowNC = dtNotaCredito.NewRow()
            rowNC("Linea") = lineaCobro
            dtNotaCredito.Rows.Add(rowNC)
            dtNotaCredito.Rows(x - 1)("Linea") = lineaCobro
            dtNotaCredito.Rows(x - 1)("Numero") = NumNotaCredito
        End If
    End Sub

    Private Sub MakeStyleNotaCredito()
        Dim dgTableStyle As New DataGridTableStyle
        dgTableStyle.MappingName = "dtNotaCredito"
        dgTableStyle.AlternatingBackColor = Color.LightGray
        ' Add a TextBox column style. 
        Dim TextCol As New DataGridTextBoxColumn
        ' Set properties for the text column. 
        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Linea"
        ' A width of zero hides the key column while keeping it mapped, so the row can still be
        ' matched to its payment line.
        TextCol.Width = 0
        dgTableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Numero"
        TextCol.HeaderText = "Numero"
        TextCol.Width = 150
        dgTableStyle.GridColumnStyles.Add(TextCol)
        dgTableStyle.SelectionBackColor = Color.PaleGreen
        dgNotaCredito.ReadOnly = True
        ' The grid rejects two table styles with the same MappingName, so the old style is removed
        ' before the rebuilt one is added on every call.
        dgNotaCredito.TableStyles.Clear()
        dgNotaCredito.TableStyles.Add(dgTableStyle)
    End Sub

    ''' <summary>
    ''' The duplicate check is on the number alone. In modify mode the row of the line being edited
    ''' is excluded, in the same way as for cards.
    ''' </summary>
    Private Sub AgregarNotaCredito()
        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensajes("Ingrese un Numero")
            aceptar = False
            TextBox33.Focus()
            Return
        End If
        ' The number is captured in NumNotaCredito before LimpiarNotaCredito runs, because
        ' MakeDatasetNotaCredito reads this field rather than the textbox.
        NumNotaCredito = TextBox33.Text
        Dim i As Integer
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If NumNotaCredito = dtNotaCredito.Rows(i)("Numero") AndAlso (Not modificarNotaCredito OrElse dtFormaCobro.Rows(lineaCobro)("Linea") <> dtNotaCredito.Rows(i)("Linea")) Then
                TabControl1.SelectedTab = TabPage5
                Mensajes("Ya ha ingresado este Número")
                aceptar = False
                TextBox33.Focus()
                Return
            End If
        Next
        LimpiarNotaCredito()
        MakeDatasetNotaCredito()
        MakeStyleNotaCredito()
        MostrarDataGridCaja()
    End Sub


    ''' <summary>
    ''' Deletes the credit-note row of the selected payment line. Linea is the primary key, so at
    ''' most one row can match.
    ''' </summary>
    Private Sub EliminaNotaCredito()
        Dim num As Integer = dtFormaCobro.Rows(lineaCobro)("Linea")
        Dim i As Integer
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(i)("Linea") = num Then
                dtNotaCredito.Rows(i).Delete()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works like EliminaNotaCredito, but the dtFormaCobro row index is passed in as a parameter.
    ''' </summary>
    Private Sub EliminaNotaCreditoParaModificar(ByVal LineaEliminar As Integer)
        Dim num As Integer = dtFormaCobro.Rows(LineaEliminar)("Linea")
        Dim i As Integer
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(i)("Linea") = num Then
                dtNotaCredito.Rows(i).Delete()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Requires an existing dtNotaCredito row whose Linea equals the Linea of the selected
    ''' dtFormaCobro row.
    ''' </summary>
    Private Sub SeleccionaNotaCredito()
        Dim rowF As DataRow
        rowF = dtNotaCredito.Rows.Find(dtFormaCobro.Rows(lineaCobro)("Linea"))
        TextBox33.Text = rowF("Numero")
    End Sub

#End Region

    ''' <summary>
    ''' Any text that is not numeric, including an empty box, sets importeTotal to zero instead of
    ''' raising an error.
    ''' </summary>
    Private Sub TxtMoneda12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged
        If IsNumeric(TxtMoneda12.Text) Then
            importeTotal = TxtMoneda12.Text
        Else
            importeTotal = 0
        End If
    End Sub

#End Region

#Region " moneda y cotizacion cobrar "

    ''' <summary>
    ''' Binds the currency code box and its label to the first row of the default-currency query,
    ''' keeps the code in Tag, copies both values into codmoneda and Moneda, then applies decimals
    ''' and loads the exchange rate. Any failure is swallowed, and the Finally block warns when no
    ''' currency text ended up in the box. That covers both an empty result and an error.
    ''' </summary>
    Private Sub MonedaPredeterminadaCobro()
        Dim DS_venta As New DataSet
        Try
            DS_venta = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox24.DataBindings.Clear()
            Label45.DataBindings.Clear()
            Label45.DataBindings.Add(New Binding("Text", DS_venta, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", DS_venta, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", DS_venta, "Table.CODMONEDA"))
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text
            DecimalMonedaCobro()
            MonedaCotizacionCobro()
        Catch
        Finally
            If TextBox24.Text = "" Then
                Mensajes("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Loads the buying rates of the selected currency for the date in Fecha1. The bindings are
    ''' added and then cleared at once, so the rate boxes keep the fetched text without staying tied
    ''' to the DataSet. On error both boxes are emptied, and an empty first rate triggers the
    ''' missing-rate message.
    ''' </summary>
    Private Sub MonedaCotizacionCobro()
        Dim DSV_cotizacion As New DataSet
        Try
            DSV_cotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, Fecha1.FechaCadena)
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()
            TxtMoneda30.DataBindings.Add(New Binding("Text", DSV_cotizacion, "Table.Cotizacion1Compra"))
            TxtMoneda29.DataBindings.Add(New Binding("Text", DSV_cotizacion, "Table.Cotizacion2Compra"))
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()
            DecimalCotizacion()
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Catch
            TxtMoneda30.Text = ""
            TxtMoneda29.Text = ""
        Finally
            If TxtMoneda30.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try

    End Sub

#End Region

#Region "  Consultas  "
    ''' <summary>
    ''' Validates the payment-method code against TIPOFORMACOBRO, limited to CAJA = 1, and shows the
    ''' returned message. It then copies the resolved code from Tag and the typed number into
    ''' codForCobro and FormaCobro.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox23, Label48, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 AND NUMFORCOBRO", EmpCodigo))
        codForCobro = TextBox23.Tag
        FormaCobro = TextBox23.Text.Trim
    End Sub

    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        ' Runs only after a payment method has been entered. An empty currency falls back to the
        ' default currency, and focus jumps to the first rate box.
        If TextBox23.Text.Trim <> "" Then
            Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox24, Label45, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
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
            ' Works out the suggested amount for this payment in its own currency. If the currency
            ' equals TextBox6, the outstanding difference is used as is. Otherwise it is
            ' multiplied by TxtMoneda1 and divided by TxtMoneda30. Example: difference 100,
            ' TxtMoneda1 20, TxtMoneda30 40 gives 100 * 20 / 40 = 50, rounded to
            ' canDecimalesFormaCobro places.
            If Moneda = TextBox6.Text Then
                TxtMoneda28.Text = Math.Round(diferencia, canDecimalesFormaCobro)
            Else
                aux = TxtMoneda1.Text
                importeAuxiliar = diferencia * aux
                aux = TxtMoneda30.Text
                TxtMoneda28.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaCobro)
            End If
            TxtMoneda28.TextoSQL(TxtMoneda28.Text)
        End If
    End Sub

    ''' <summary>
    ''' Validates the bank code against BANCO and shows the lookup message.
    ''' </summary>
    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox30, Label55, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Turns the typed bank number into its code, stored in TextBox30.Tag. It then checks
    ''' CAJACHEQUESRECIBIDOS for the same cheque number at that bank. A match shows a warning and
    ''' returns focus to the number; otherwise it reports a new cheque.
    ''' </summary>
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox30.Text.Length <> 0 And TextBox27.Text.Length <> 0 Then
                TextBox30.Tag = funcion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)
                If funcion.Validar_Tabla_cod_string("NUMCHEQUE", "CAJACHEQUESRECIBIDOS", "CODBANCO = " & TextBox30.Tag & " AND NUMCHEQUE", TextBox27.Text.Trim, EmpCodigo) Then
                    Mensajes("Este Cheque ya existe en el Banco " & Label55.Text.Trim)
                    TextBox27.Focus()
                Else : Mensajes("Cheque nuevo")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the cheque status code against ESTADOCHEQUE.
    ''' </summary>
    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox29, Label51, "CODESTADO", "ESTADOCHEQUE", "DESESTADO", "NUMESTADO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' A non-empty value that IsDate cannot parse is reported and then cleared. An empty box is
    ''' accepted.
    ''' </summary>
    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox28.Text.Trim <> "" Then
                If IsDate(TextBox28.Text.Trim) = False Then
                    Mensajes("La fecha esta mal escrita")
                    TextBox28.Text = ""
                Else
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the card type code against TIPOTARJETA and fills Label56 with its description.
    ''' </summary>
    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox32, Label56, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The credit-note number is checked without filtering by company, using the payment-method
    ''' code in TextBox23.Tag. Any nonzero result means the number is already recorded, so the box
    ''' is cleared.
    ''' </summary>
    Private Sub TextBox33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.Validated
        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox33.Text.Length <> 0 And TextBox23.Text.Length <> 0 Then
                If funcion.Validar_Tabla_Sin_Empresa("NUMNOTACREDITO", "CAJANOTACREDITO", "CODFORCOBRO = " & TextBox23.Tag & " AND NUMNOTACREDITO", TextBox33.Text.Trim) <> 0 Then
                    Mensajes("Esta Nota de Credito ya existe!")
                    TextBox33.Text = ""
                Else : Mensajes("Nota de Credito nueva")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are suppressed by setting e.Handled. Enter on an empty
    ''' box clears the payment entry and moves to the exit button; otherwise it moves on to the
    ''' currency. '*' opens the lookup, and its result is applied only when the returned key is not
    ''' "0".
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox23.Text.Trim = "" Then
                    LimpiarFormaCobro()
                    cmdSalirFormaCobro.Focus()
                Else
                    TextBox24.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Forma de Cobro", "CAJA = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox23.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox23.Text = MdBuscador.Campo_numero_tablas
                    Label48.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filtering and '*' lookup as the payment-method box. Enter jumps straight to
    ''' the amount box.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda28.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Monedas", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox24.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox24.Text = MdBuscador.Campo_numero_tablas
                    Label45.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the first rate to the second. No characters are filtered here.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda29.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the second rate to the amount box.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda28.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On Enter, the first three characters of the payment-method number pick the detail tab. For
    ''' example, "CHE12" opens the cheque tab with TextBox26 prefilled from TextBox2 and Label19.
    ''' The card and credit-note cases only jump when their number box is still empty. Any other
    ''' method clears all three detail sections and moves to the accept button.
    ''' </summary>
    Private Sub TxtMoneda28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Select Case Mid(TextBox23.Text.Trim, 1, 3)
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
                    cmdAceptaFormaCobro.Focus()
            End Select
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Bank box: Enter moves to the cheque number, and '*' searches BANCO.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox27.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox30.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox30.Text = MdBuscador.Campo_numero_tablas
                    Label55.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Cheque number box: characters outside StringCadena are blocked, and Enter moves to the
    ''' status.
    ''' </summary>
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox29.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Cheque status box: Enter moves to TextBox26, and '*' searches ESTADOCHEQUE.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox26.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("ESTADOCHEQUE", "DESESTADO", "CODESTADO", "NUMESTADO", "Buscar Estados de Cheques", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox29.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox29.Text = MdBuscador.Campo_numero_tablas
                    Label51.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Last step before the date box: Enter moves to TextBox28, which completes the cheque chain of
    ''' bank, number, status, TextBox26 and date.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox28.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


#End Region 'Consulta al pulsar tecla

End Class
End Namespace
