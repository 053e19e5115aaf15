' Loads the promissory notes tied to a document and manages the payment-method lines of a WinForms
' form, using one in-memory DataTable, detFormaCobro. crearTablaFormaCobro builds that table's
' schema and must run before MakeDatasetFormaCobro, which copies the entry fields into a new row
' or overwrites the row chosen for editing. MakeStyleFormaCobro sets how dgFormas shows the table,
' and the TextBox51 key handler fills in the payment type by hand or by lookup.
' CargarPagareAfectado pushes each note through the same form fields into MakeDatasetFacturas. The
' methods share form state: myDataSet, EstadoFP, LineaFP, LineaCobro, and the decimal counts
' cantdecimalRecibo and candecimalMonedaPrincipal.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reads the notes for the document number in TextBox1 and passes each one, row by row, through
    ''' the note fields into MakeDatasetFacturas, so the fields act as a staging area and not as a
    ''' display.
    ''' </summary>
    Private Sub CargarPagareAfectado()

        ' The reader is opened with the text of TextBox1 and the company code, and is closed only
        ' by the Finally below.
        Dim Pagare As SqlDataReader = Zalrorex.Cobranzas_PagareAfectado(TextBox1.Text, EmpCodigo)
        ' Clears the staging fields first, so leftover values from earlier input cannot reach the
        ' first row.
        limpiarFactura()
        Try
            While Pagare.Read
                TextBox17.Text = Pagare("NUMTIPOCOMPRO")
                TextBox23.Text = Pagare("DESCOMPROBANTE")
                TextBox18.Text = Pagare("NUMPAGARE")
                ' CODPAGARE goes into both TextBox18.Tag and TextBox19.Tag, so either box carries
                ' the note's key.
                TextBox18.Tag = Pagare("CODPAGARE")
                TextBox20.Text = Pagare("NUMMONEDADEB")
                TextBox20.Tag = Pagare("CODMONEDADEBITO")
                TextBox19.Text = Pagare("CODNUMEROCUOTA")
                TextBox19.Tag = Pagare("CODPAGARE")

                ' The note amount goes into three boxes. TxtMoneda9 starts as the unconverted
                ' amount and only changes when the currencies differ.
                TxtMoneda13.Text = Pagare("IMPORTEPAGARE")
                TxtMoneda11.Text = Pagare("COTIZACION1DEBITO")
                TxtMoneda14.Text = Pagare("IMPORTEPAGARE")
                TxtMoneda9.Text = Pagare("IMPORTEPAGARE")

                ' Tags are compared as objects, so this checks the note's debit currency code
                ' against the code held in TextBox6.Tag.
                If TextBox20.Tag <> TextBox6.Tag Then
                    ' Converts through the debit rate into the receipt's rate, e.g. amount 100 at
                    ' debit rate 7000 with a receipt rate of 1 and cantdecimalRecibo 0 gives
                    ' 700000.
                    TxtMoneda9.Text = Math.Round(TxtMoneda13.Text * TxtMoneda11.Text / Pagare("COTIZACIONRECIBO"), cantdecimalRecibo)
                End If

                ' Runs after the conversion above, so TxtMoneda9 is handled with its converted
                ' value before MakeDatasetFacturas reads the boxes.
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                ' MakeDatasetFacturas reads the fields filled above. Clearing them afterwards
                ' keeps one row's values from carrying into the next, and leaves the fields empty
                ' when the loop ends.
                MakeDatasetFacturas()
                limpiarFactura()
            End While
        Finally
            ' Runs whether the loop ends normally or through an exception, so the reader's
            ' connection is released either way.
            Pagare.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Defines the schema of the payment-method lines: one row per payment, with amount, rates,
    ''' bank, cheque or deposit, card, credit-note and cash-box data.
    ''' </summary>
    Private Sub crearTablaFormaCobro()
        ' Replaces the field with a new, empty table. MakeDatasetFormaCobro and
        ' MakeStyleFormaCobro both depend on the name detFormaCobro.
        detFormaCobro = New DataTable("detFormaCobro")
        Dim LineaColumn As New DataColumn("Lin", GetType(System.Int64)) 'Espacio 8
        Dim TipoCobroCoumn As New DataColumn("TipoCobro", GetType(System.String)) 'Espacio 8
        Dim DesCobroColumn As New DataColumn("DesCobro", GetType(System.String)) 'Espacio 8
        Dim CodTipoCobroColumn As New DataColumn("CodTipoCobro", GetType(System.Int64)) 'Espacio 8
        Dim MonedaColumn As New DataColumn("Moneda", GetType(System.String)) 'Espacio 8
        Dim DesMonedaColumn As New DataColumn("DesMoneda", GetType(System.String)) 'Espacio 8
        Dim CodMonedaColumn As New DataColumn("CodMoneda", GetType(System.Int64)) 'Espacio 8
        Dim ImporteColumn As New DataColumn("Importe", GetType(System.Decimal)) 'Espacio 8
        Dim ImpReciboColumn As New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim Cotizacion1Column As New DataColumn("Cotizacion1", GetType(System.Decimal)) 'Espacio 8
        Dim Cotizacion2Column As New DataColumn("Cotizacion2", GetType(System.Decimal))
        Dim CantidadDecimalesColumn As New DataColumn("CantidadDecimales", GetType(System.Int64))
        Dim ImporteMonedaPrincipalColumn As New DataColumn("ImporteMonedaPrincipal", GetType(System.Decimal))
        Dim DecimalMonedaPrincipalColumn As New DataColumn("DecimalMonedaPrincipal", GetType(System.Decimal))
        Dim NumBancoColumn As New DataColumn("NumBanco", GetType(System.String)) 'Espacio 8
        Dim DesBancoColumn As New DataColumn("DesBanco", GetType(System.String)) 'Espacio 8
        Dim CodBancoColumn As New DataColumn("CodBanco", GetType(System.Int64)) 'Espacio 8
        Dim NumeroChequeColumn As New DataColumn("NumeroCheque", GetType(System.String)) 'Espacio 8
        Dim NumeroDepositoColumn As New DataColumn("NumeroDeposito", GetType(System.String)) 'Espacio 8
        Dim NumCuentaColumn As New DataColumn("NumCuenta", GetType(System.String)) 'Espacio 8
        Dim CodCreditoColumn As New DataColumn("CodCredito", GetType(System.String))
        Dim VencimientoColumn As New DataColumn("Vencimiento", GetType(System.String)) 'Espacio 8
        Dim LibradorColumn As New DataColumn("Librador", GetType(System.String)) 'Espacio 8
        Dim NumTarjetaColumn As New DataColumn("NumTarjeta", GetType(System.String)) 'Espacio 8
        Dim CodTarjetaColumn As New DataColumn("CodTarjeta", GetType(System.Int64)) 'Espacio 8
        Dim DesTarjetaColumn As New DataColumn("DesTarjeta", GetType(System.String)) 'Espacio 8
        Dim NumeroTarjetaColumn As New DataColumn("NumeroTarjeta", GetType(System.String)) 'Espacio 8
        Dim TipComColumn As New DataColumn("TipCom", GetType(System.String)) 'Espacio 8
        Dim CodTipComColumn As New DataColumn("CodTipCom", GetType(System.Int64)) 'Espacio 8
        Dim NroCreditoColumn As New DataColumn("NroCredito", GetType(System.String)) 'Espacio 8
        Dim DesDefinidoColumn As New DataColumn("DesDefinido", GetType(System.String)) 'Espacio 8
        ' These three names are lower or upper case, but MakeDatasetFormaCobro writes "NUMCAJA"
        ' and "NUMEROCAJA". That works because DataTable column lookup by name ignores case when
        ' there is no exact match.
        Dim NumCajaColumn As New DataColumn("numcaja", GetType(System.String))
        Dim NumeroCajaColumn As New DataColumn("numerocaja", GetType(System.String))
        Dim DescripcionCajaColumn As New DataColumn("DESCRIPCIONCAJA", GetType(System.String))
        ' Column order in the table follows these Add calls, not the declarations above. What the
        ' grid shows is set separately, by MakeStyleFormaCobro.
        detFormaCobro.Columns.Add(LineaColumn)
        detFormaCobro.Columns.Add(TipoCobroCoumn)
        detFormaCobro.Columns.Add(CodTipoCobroColumn)
        detFormaCobro.Columns.Add(DesCobroColumn)
        detFormaCobro.Columns.Add(MonedaColumn)
        detFormaCobro.Columns.Add(DesMonedaColumn)
        detFormaCobro.Columns.Add(CodMonedaColumn)
        detFormaCobro.Columns.Add(ImporteColumn)
        detFormaCobro.Columns.Add(ImpReciboColumn)
        detFormaCobro.Columns.Add(Cotizacion1Column)
        detFormaCobro.Columns.Add(Cotizacion2Column)
        detFormaCobro.Columns.Add(CantidadDecimalesColumn)
        detFormaCobro.Columns.Add(ImporteMonedaPrincipalColumn)
        detFormaCobro.Columns.Add(DecimalMonedaPrincipalColumn)
        detFormaCobro.Columns.Add(NumBancoColumn)
        detFormaCobro.Columns.Add(DesBancoColumn)
        detFormaCobro.Columns.Add(NumeroChequeColumn)
        detFormaCobro.Columns.Add(CodBancoColumn)
        detFormaCobro.Columns.Add(VencimientoColumn)
        detFormaCobro.Columns.Add(LibradorColumn)
        detFormaCobro.Columns.Add(NumeroDepositoColumn)
        detFormaCobro.Columns.Add(NumCuentaColumn)
        detFormaCobro.Columns.Add(CodCreditoColumn)
        detFormaCobro.Columns.Add(NumTarjetaColumn)
        detFormaCobro.Columns.Add(DesTarjetaColumn)
        detFormaCobro.Columns.Add(CodTarjetaColumn)
        detFormaCobro.Columns.Add(NumeroTarjetaColumn)
        detFormaCobro.Columns.Add(TipComColumn)
        detFormaCobro.Columns.Add(CodTipComColumn)
        detFormaCobro.Columns.Add(NroCreditoColumn)
        detFormaCobro.Columns.Add(DesDefinidoColumn)
        detFormaCobro.Columns.Add(NumCajaColumn)
        detFormaCobro.Columns.Add(NumeroCajaColumn)
        detFormaCobro.Columns.Add(DescripcionCajaColumn)

    End Sub
    ''' <summary>
    ''' Turns the values in the payment entry fields into one line of detFormaCobro. It edits row
    ''' LineaFP when EstadoFP is 2 and appends a new row otherwise, and in both cases it leaves the
    ''' index of the affected row in LineaCobro.
    ''' </summary>
    Private Sub MakeDatasetFormaCobro()
        Dim DebitoRecibo As Decimal
        Dim ImporteMonedaPrincipal As Decimal
        Dim CantidadDecimales As Long
        ' After the first line is entered, the receipt currency and rate boxes are locked, so
        ' every line is converted with the same receipt rate.
        TextBox6.Enabled = False
        TxtMoneda25.Enabled = False
        TxtMoneda26.Enabled = False

        ' The arithmetic below works on the text of these boxes, so empty text is replaced by 0 to
        ' keep the conversion from failing. TxtMoneda5 and TxtMoneda25 get no such default and
        ' must hold numbers.
        If TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = 0
        End If
        If TextBox6.Text.Length = 0 Then
            TextBox6.Text = 0
        End If

        ' Amount in the receipt's currency: amount times line rate divided by receipt rate. For
        ' example 50 at rate 7000 with a receipt rate of 7000 and cantdecimalRecibo 2 gives 50.00.
        DebitoRecibo = Math.Round(TxtMoneda4.Text * TxtMoneda5.Text / TxtMoneda25.Text, cantdecimalRecibo)
        ' Decimal count for the line's own currency, looked up from the currency code in
        ' TextBox50.Tag.
        CantidadDecimales = DecimalMoneda(TextBox50.Tag)
        ' Same amount in the main currency: 50 at rate 7000 with candecimalMonedaPrincipal 0 gives
        ' 350000.
        ImporteMonedaPrincipal = Math.Round(TxtMoneda4.Text * TxtMoneda5.Text, candecimalMonedaPrincipal)
        ' The first call attaches the table to myDataSet, and later calls find it already there,
        ' so it is never added twice.
        If myDataSet.Tables.Contains("detFormaCobro") = False Then
            myDataSet.Tables.Add(detFormaCobro)
        End If

        ' Edit mode. LineaFP holds a 1-based line number, so row LineaFP - 1 is the one
        ' overwritten, and it assumes row positions still match their Lin values.
        If EstadoFP = 2 Then
            Me.detFormaCobro.Rows(LineaFP - 1)("TipoCobro") = TextBox51.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("CodTipoCobro") = TextBox51.Tag
            Me.detFormaCobro.Rows(LineaFP - 1)("DesCobro") = TextBox24.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("Moneda") = TextBox50.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("DesMoneda") = TextBox25.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("CodMoneda") = TextBox50.Tag
            Me.detFormaCobro.Rows(LineaFP - 1)("Cotizacion1") = TxtMoneda5.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("Cotizacion2") = TxtMoneda6.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("Importe") = TxtMoneda4.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("ImpRecibo") = DebitoRecibo
            Me.detFormaCobro.Rows(LineaFP - 1)("CantidadDecimales") = CantidadDecimales
            Me.detFormaCobro.Rows(LineaFP - 1)("ImporteMonedaPrincipal") = ImporteMonedaPrincipal
            Me.detFormaCobro.Rows(LineaFP - 1)("DecimalMonedaPrincipal") = candecimalMonedaPrincipal
            Me.detFormaCobro.Rows(LineaFP - 1)("NUMCAJA") = TextBox32.Tag
            Me.detFormaCobro.Rows(LineaFP - 1)("NUMEROCAJA") = TextBox32.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("DESCRIPCIONCAJA") = TextBox33.Text
            ' The same text box carries either a deposit number or a cheque number. The column
            ' that does not apply is blanked. Outside DEP, NumCuenta and CodCredito are emptied as
            ' on a new line.
            If TextBox51.Text = "DEP" Then
                ' For a deposit, TextBox11 holds the deposit number, and the account and the
                ' credito field are stored with it.
                Me.detFormaCobro.Rows(LineaFP - 1)("NumeroDeposito") = TextBox11.Text
                Me.detFormaCobro.Rows(LineaFP - 1)("NumCuenta") = TextBox31.Text
                Me.detFormaCobro.Rows(LineaFP - 1)("CodCredito") = credito
                Me.detFormaCobro.Rows(LineaFP - 1)("NumeroCheque") = ""
            Else
                Me.detFormaCobro.Rows(LineaFP - 1)("NumeroCheque") = TextBox11.Text
                Me.detFormaCobro.Rows(LineaFP - 1)("NumeroDeposito") = ""
                Me.detFormaCobro.Rows(LineaFP - 1)("NumCuenta") = DBNull.Value
                Me.detFormaCobro.Rows(LineaFP - 1)("CodCredito") = DBNull.Value
            End If
            ' A missing Tag is stored as code 0 rather than left empty. The card and voucher-type
            ' codes below follow the same rule.
            Me.detFormaCobro.Rows(LineaFP - 1)("CodBanco") = If(TextBox7.Tag IsNot Nothing, TextBox7.Tag, 0)
            Me.detFormaCobro.Rows(LineaFP - 1)("NumBanco") = TextBox7.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("DesBanco") = TextBox8.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("Vencimiento") = TextBox13.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("Librador") = TextBox14.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("NumTarjeta") = TextBox15.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("CodTarjeta") = If(TextBox15.Tag IsNot Nothing, TextBox15.Tag, 0)
            Me.detFormaCobro.Rows(LineaFP - 1)("DesTarjeta") = TextBox22.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("NumeroTarjeta") = TextBox16.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("TipCom") = TextBox26.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("CodTipCom") = If(TextBox26.Tag IsNot Nothing, TextBox26.Tag, 0)
            Me.detFormaCobro.Rows(LineaFP - 1)("NroCredito") = TextBox28.Text
            Me.detFormaCobro.Rows(LineaFP - 1)("DesDefinido") = TextBox29.Text
            ' Records the edited row index, then clears LineaFP and EstadoFP so the next call
            ' appends instead of editing again.
            LineaCobro = LineaFP - 1
            LineaFP = 0
            EstadoFP = 0
        Else
            Dim Fila As DataRow
            ' Lin is one past the current row count: with 3 rows, the new line gets Lin 4 and is
            ' filled at index 3.
            Dim Linea As Integer = detFormaCobro.Rows.Count + 1
            Fila = detFormaCobro.NewRow()
            Fila("Lin") = Linea
            ' The row is added before its fields are set, because the assignments below reach it
            ' by position, Rows(Linea - 1), and not through Fila.
            detFormaCobro.Rows.Add(Fila)
            Me.detFormaCobro.Rows(Linea - 1)("TipoCobro") = TextBox51.Text
            Me.detFormaCobro.Rows(Linea - 1)("CodTipoCobro") = TextBox51.Tag
            Me.detFormaCobro.Rows(Linea - 1)("DesCobro") = TextBox24.Text
            Me.detFormaCobro.Rows(Linea - 1)("Moneda") = TextBox50.Text
            Me.detFormaCobro.Rows(Linea - 1)("DesMoneda") = TextBox25.Text
            Me.detFormaCobro.Rows(Linea - 1)("CodMoneda") = TextBox50.Tag
            Me.detFormaCobro.Rows(Linea - 1)("Cotizacion1") = TxtMoneda5.Text
            Me.detFormaCobro.Rows(Linea - 1)("Cotizacion2") = TxtMoneda6.Text
            Me.detFormaCobro.Rows(Linea - 1)("Importe") = TxtMoneda4.Text
            Me.detFormaCobro.Rows(Linea - 1)("ImpRecibo") = DebitoRecibo
            Me.detFormaCobro.Rows(Linea - 1)("CantidadDecimales") = CantidadDecimales
            Me.detFormaCobro.Rows(Linea - 1)("ImporteMonedaPrincipal") = ImporteMonedaPrincipal
            Me.detFormaCobro.Rows(Linea - 1)("DecimalMonedaPrincipal") = candecimalMonedaPrincipal
            Me.detFormaCobro.Rows(Linea - 1)("NUMCAJA") = TextBox32.Tag
            Me.detFormaCobro.Rows(Linea - 1)("NUMEROCAJA") = TextBox32.Text
            Me.detFormaCobro.Rows(Linea - 1)("DESCRIPCIONCAJA") = TextBox33.Text
            ' Unlike the edit branch, the non-deposit case here leaves NumCuenta and CodCredito
            ' untouched, so they keep the fresh row's null values.
            If TextBox51.Text = "DEP" Then
                Me.detFormaCobro.Rows(Linea - 1)("NumeroDeposito") = TextBox11.Text
                Me.detFormaCobro.Rows(Linea - 1)("NumCuenta") = TextBox31.Text
                Me.detFormaCobro.Rows(Linea - 1)("CodCredito") = credito
                Me.detFormaCobro.Rows(Linea - 1)("NumeroCheque") = ""
            Else
                Me.detFormaCobro.Rows(Linea - 1)("NumeroCheque") = TextBox11.Text
                Me.detFormaCobro.Rows(Linea - 1)("NumeroDeposito") = ""
            End If
            Me.detFormaCobro.Rows(Linea - 1)("NumBanco") = TextBox7.Text
            Me.detFormaCobro.Rows(Linea - 1)("DesBanco") = TextBox8.Text
            Me.detFormaCobro.Rows(Linea - 1)("CodBanco") = If(TextBox7.Tag IsNot Nothing, TextBox7.Tag, 0)
            Me.detFormaCobro.Rows(Linea - 1)("Vencimiento") = TextBox13.Text
            Me.detFormaCobro.Rows(Linea - 1)("Librador") = TextBox14.Text
            Me.detFormaCobro.Rows(Linea - 1)("NumTarjeta") = TextBox15.Text
            Me.detFormaCobro.Rows(Linea - 1)("CodTarjeta") = If(TextBox15.Tag IsNot Nothing, TextBox15.Tag, 0)
            Me.detFormaCobro.Rows(Linea - 1)("DesTarjeta") = TextBox22.Text
            Me.detFormaCobro.Rows(Linea - 1)("NumeroTarjeta") = TextBox16.Text
            Me.detFormaCobro.Rows(Linea - 1)("TipCom") = TextBox26.Text
            Me.detFormaCobro.Rows(Linea - 1)("CodTipCom") = If(TextBox26.Tag IsNot Nothing, TextBox26.Tag, 0)
            Me.detFormaCobro.Rows(Linea - 1)("NroCredito") = TextBox28.Text
            Me.detFormaCobro.Rows(Linea - 1)("DesDefinido") = TextBox29.Text
            ' LineaCobro points at the row just appended.
            LineaCobro = Linea - 1
        End If

    End Sub
    ''' <summary>
    ''' Builds the single table style through which dgFormas shows detFormaCobro. Once a style has
    ''' column styles, the grid shows only those columns, so ImpRecibo, Cotizacion2 and the code
    ''' columns stay hidden.
    ''' </summary>
    Private Sub MakeStyleFormaCobro()
        Dim myGridTableStyle As DataGridTableStyle = New DataGridTableStyle()
        ' Must equal the DataTable's name, or the grid ignores this style for the table.
        myGridTableStyle.MappingName = "detFormaCobro"
        myGridTableStyle.AlternatingBackColor = Color.LightGray
        Dim columnaTextBox As DataGridTextBoxColumn

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "Lin"
        columnaTextBox.HeaderText = "Lin"
        ' Width 0 keeps Lin in the style but invisible. CodCredito at the end is treated the same
        ' way.
        columnaTextBox.Width = 0
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)
        columnaTextBox = New DataGridTextBoxColumn
        columnaTextBox.MappingName = "TipoCobro"
        columnaTextBox.HeaderText = "Tipo"
        columnaTextBox.Width = 60
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "DesCobro"
        ' The description column gets the form width minus 1100, read once here, so later resizing
        ' of the form does not change it.
        columnaTextBox.Width = Me.Width - 1100

        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)
        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "Moneda"
        columnaTextBox.HeaderText = "Moneda"
        columnaTextBox.Width = 55
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)
        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "DesMoneda"
        columnaTextBox.Width = 100
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)
        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "Cotizacion1"
        columnaTextBox.HeaderText = "Cotización"
        columnaTextBox.Alignment = HorizontalAlignment.Right
        columnaTextBox.Width = 70
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)
        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "Importe"
        columnaTextBox.HeaderText = "Importe"
        columnaTextBox.Width = 120
        columnaTextBox.Alignment = HorizontalAlignment.Right
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "NumBanco"
        columnaTextBox.HeaderText = "Banco"
        columnaTextBox.Width = 50
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "DesBanco"
        columnaTextBox.Width = 90
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "NumeroCheque"
        columnaTextBox.HeaderText = "Cheque Nº"
        columnaTextBox.Width = 90
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "NumeroDeposito"
        columnaTextBox.HeaderText = "Depósito Nº"
        columnaTextBox.Width = 90
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "Vencimiento"
        columnaTextBox.HeaderText = "Vencimiento"
        columnaTextBox.Width = 90
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "Librador"
        columnaTextBox.HeaderText = "Librador"
        columnaTextBox.Width = 90
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "numerocaja"
        columnaTextBox.HeaderText = "Nº Caja"
        columnaTextBox.Width = 65
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "Descripcioncaja"
        columnaTextBox.Width = 210
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn
        columnaTextBox.MappingName = "NumTarjeta"
        ' Three columns use the header "Tipo": payment type, card type and voucher type.
        columnaTextBox.HeaderText = "Tipo"
        columnaTextBox.Width = 60
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "DesTarjeta"
        columnaTextBox.Width = 90
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)
        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "NumeroTarjeta"
        columnaTextBox.HeaderText = "Tarjeta Nº"
        columnaTextBox.Width = 90
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "TipCom"
        columnaTextBox.HeaderText = "Tipo"
        columnaTextBox.Width = 60
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "NroCredito"
        columnaTextBox.HeaderText = "Nota Nº"
        columnaTextBox.Width = 60
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "DesDefinido"
        columnaTextBox.HeaderText = "Observación"
        columnaTextBox.Width = 100
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        columnaTextBox = New DataGridTextBoxColumn()
        columnaTextBox.MappingName = "CodCredito"
        columnaTextBox.HeaderText = "CodCredito"
        columnaTextBox.Width = 0
        myGridTableStyle.GridColumnStyles.Add(columnaTextBox)

        ' The selection color is set on the style, while the read-only flag is set on the grid
        ' itself. Entries are changed through the entry fields and MakeDatasetFormaCobro, never by
        ' typing in the grid.
        myGridTableStyle.SelectionBackColor = Color.PaleGreen
        dgFormas.ReadOnly = True
        ' Clearing first lets this method run again, because the grid does not accept two table
        ' styles with the same MappingName.
        dgFormas.TableStyles.Clear()
        dgFormas.TableStyles.Add(myGridTableStyle)
    End Sub

    ''' <summary>
    ''' Handles keys in the payment-type box: Enter moves on, '*' opens a lookup, and a null
    ''' character is discarded.
    ''' </summary>
    Private Sub TextBox51_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox51.KeyPress
        Dim NumeroAscii As Short

        NumeroAscii = Asc(e.KeyChar)

        ' On Enter, a blank type sends focus to cmdDebitos, and a filled one moves on to the
        ' currency box TextBox50.
        If NumeroAscii = 13 Then
            If TextBox51.Text.Trim = "" Then
                cmdDebitos.Focus()
            Else
                TextBox50.Focus()
            End If
        End If

        ' The '*' lookup works only while cmdGrabar is enabled.
        If NumeroAscii = 42 And cmdGrabar.Enabled = True Then
            Dim DsTipo As New System.Data.DataSet
            ' Opens the lookup on TIPOFORMACOBRO, limited to rows with COBRANZAS = 1 and the
            ' company, and leaves the chosen key in MdBuscador.Campo_clave_tablas.
            MdBuscador.Buscar_Tabla("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Tipo Comprobante", "COBRANZAS = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            ' Drops the previous Text binding, since the box holds only one.
            TextBox51.DataBindings.Clear()
            DsTipo.Dispose()
            DsTipo.Clear()
            ' Val turns the chosen key into a number, giving 0 when the key text is empty or not
            ' numeric.
            DsTipo = sentFuncion.DsRecorrerTabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
            ' The box shows the NUMCODIGO column of the table named "Table" in the returned
            ' DataSet, so its text is the code of the chosen type.
            TextBox51.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsTipo, "Table.NUMCODIGO"))
            TextBox51.Text = TextBox51.Text.Trim
            ' The key goes into Tag, and MakeDatasetFormaCobro later stores it as CodTipoCobro.
            TextBox51.Tag = MdBuscador.Campo_clave_tablas
            ' Marks the key as handled so the '*' itself is not typed into the box.
            e.Handled = True
        End If

        ' A character code of 0 is swallowed, so it never reaches the box's text.
        If NumeroAscii = 0 Then
            e.Handled = True
        End If
    End Sub


End Class
End Namespace
