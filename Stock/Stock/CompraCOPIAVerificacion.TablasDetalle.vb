' Keeps the in-memory detail of a purchase on this form: it defines the purchase-line and
' expense-type tables, adds or replaces a line from the entry controls, suggests sale prices and
' lays out the detail grid. MakeTable must run before MakeDataSet. MakeDataSet reads the entry
' controls and looks up branch stock and cost. It then computes discount, exempt/taxed split, VAT
' and weighted-average cost, writes one row of detCompra, and finally calls Cargarprecio and
' MakeTotales. The methods share form fields such as detCompra, myDataSet, EstadoDetalle, Linea,
' candecimales, ultimoC and costoppUltimo. MakeDataStyle binds grid columns by the column names
' MakeTable creates, so the two must change together.
Imports System.Data.OleDb
Imports Funcion.Funcion
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.SystemIcons
Imports CrystalDecisions.CrystalReports.Engine
Imports BD.BD
Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Replaces detCompra with a new, empty table each time it runs. Amounts are held in String
    ''' columns and converted back with CType where they are read. Code elsewhere reads columns by
    ''' name, so the Add order below only affects positional access such as ItemArray.
    ''' </summary>
    Private Sub MakeTable()
        detCompra = New DataTable("detCompra")
        Dim LinCol As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim CodProductoCol As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim CodProducto1Col As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim Codlinea1Col As DataColumn = New DataColumn("CodLinea", GetType(Long))
        Dim DesProductoCol As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim CantidadCol As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim CostoCol As DataColumn = New DataColumn("Costo", GetType(String))
        Dim CostoBrutoCol As DataColumn = New DataColumn("CostoBruto", GetType(String))
        Dim ExentaCol As DataColumn = New DataColumn("Exenta", GetType(String))
        Dim GravadaCol As DataColumn = New DataColumn("Gravada", GetType(String))
        Dim IvaCol As DataColumn = New DataColumn("Iva", GetType(String))
        Dim IvaPorCol As DataColumn = New DataColumn("PorIva", GetType(String))
        ' Eliminado is a Short flag; MakeDataSet always writes 0 here for both new and edited
        ' lines.
        Dim EliminadaCol As DataColumn = New DataColumn("Eliminado", GetType(Short))
        Dim UltimoCostoCol As DataColumn = New DataColumn("UltimoCosto", GetType(String))
        Dim OrdenFabricacionCol As DataColumn = New DataColumn("OrdenFabricacion", GetType(String))
        Dim MayoristaCol As DataColumn = New DataColumn("Mayorista", GetType(String))
        Dim DetalleCol As DataColumn = New DataColumn("Detalle", GetType(String))
        Dim sugemayo As DataColumn = New DataColumn("sugemayo", GetType(String))
        Dim sugedeta As DataColumn = New DataColumn("sugedeta", GetType(String))
        Dim FactorPromedioCol As DataColumn = New DataColumn("FactorPromedio", GetType(String))
        Dim CostoPoderPromedio As DataColumn = New DataColumn("Costopp", GetType(String))
        Dim CostoPPMaestro As DataColumn = New DataColumn("CostoPPMaestro", GetType(String))
        Dim RangosCol As DataColumn = New DataColumn("Rangos", GetType(String))
        Dim CodSucursalCol As DataColumn = New DataColumn("CodSucursal", GetType(Long))
        Dim NumSucursalCol As DataColumn = New DataColumn("NumSucursal", GetType(Long))
        Dim porcenDesCol As DataColumn = New DataColumn("PorcenDes", GetType(String))
        Dim DESCOL As DataColumn = New DataColumn("Descuento", GetType(String))
        Dim VencimientoCol As DataColumn = New DataColumn("vencimiento", GetType(String))
        Dim LoteCol As DataColumn = New DataColumn("Lote", GetType(String))
        ' Columns are added in a different order than they are declared; lookups by name are
        ' unaffected.
        detCompra.Columns.Add(LinCol)
        detCompra.Columns.Add(CodProductoCol)
        detCompra.Columns.Add(DesProductoCol)
        detCompra.Columns.Add(CantidadCol)
        detCompra.Columns.Add(CostoCol)
        detCompra.Columns.Add(CostoBrutoCol)
        detCompra.Columns.Add(ExentaCol)
        detCompra.Columns.Add(GravadaCol)
        detCompra.Columns.Add(EliminadaCol)
        detCompra.Columns.Add(CodProducto1Col)
        detCompra.Columns.Add(Codlinea1Col)
        detCompra.Columns.Add(IvaCol)
        detCompra.Columns.Add(IvaPorCol)
        detCompra.Columns.Add(UltimoCostoCol)
        detCompra.Columns.Add(OrdenFabricacionCol)
        detCompra.Columns.Add(MayoristaCol)
        detCompra.Columns.Add(DetalleCol)
        detCompra.Columns.Add(sugemayo)
        detCompra.Columns.Add(sugedeta)
        detCompra.Columns.Add(FactorPromedioCol)
        detCompra.Columns.Add(CostoPoderPromedio)
        detCompra.Columns.Add(CostoPPMaestro)
        detCompra.Columns.Add(RangosCol)
        detCompra.Columns.Add(CodSucursalCol)
        detCompra.Columns.Add(porcenDesCol)
        detCompra.Columns.Add(NumSucursalCol)
        detCompra.Columns.Add(DESCOL)
        detCompra.Columns.Add(VencimientoCol)
        detCompra.Columns.Add(LoteCol)
    End Sub

    ''' <summary>
    ''' Builds the expense-type detail schema under the table name "dtDetalle", which differs from
    ''' the field name dtTipoGasto. Lookups by table name must use "dtDetalle".
    ''' </summary>
    Private Sub MakeTableTipoGasto()
        dtTipoGasto = New DataTable("dtDetalle")
        dtTipoGasto.Clear()
        Dim LinCol As DataColumn = New DataColumn("LIN", GetType(Long))
        Dim tcompracol As DataColumn = New DataColumn("CODCOMPRA", GetType(Long))
        Dim tcodplan As DataColumn = New DataColumn("CODPLANCUENTA", GetType(Long))
        Dim tnumplan As DataColumn = New DataColumn("NUMPLANCUENTA", GetType(String))
        Dim tdesplan As DataColumn = New DataColumn("DESPLANCUENTA", GetType(String))
        Dim timporteexe As DataColumn = New DataColumn("IMPORTEEXENTA", GetType(String))
        Dim timportegra As DataColumn = New DataColumn("IMPORTEGRAVADA", GetType(String))
        ' MOVIMIENTO is a Byte, so values must fit 0 to 255.
        Dim tmovimiento As DataColumn = New DataColumn("MOVIMIENTO", GetType(Byte))
        Dim tdesmovimiento As DataColumn = New DataColumn("DESMOVIMIENTO", GetType(String))

        Dim tcodtipogasto As DataColumn = New DataColumn("CODTIPOGASTO", GetType(Long))
        Dim tnumtipogasto As DataColumn = New DataColumn("NUMTIPOGASTO", GetType(String))
        Dim tdestipogasto As DataColumn = New DataColumn("DESTIPOGASTO", GetType(String))

        dtTipoGasto.Columns.Add(LinCol)
        dtTipoGasto.Columns.Add(tcompracol)
        dtTipoGasto.Columns.Add(tcodplan)
        dtTipoGasto.Columns.Add(tnumplan)
        dtTipoGasto.Columns.Add(tdesplan)
        dtTipoGasto.Columns.Add(timporteexe)
        dtTipoGasto.Columns.Add(timportegra)
        dtTipoGasto.Columns.Add(tmovimiento)
        dtTipoGasto.Columns.Add(tdesmovimiento)
        dtTipoGasto.Columns.Add(tcodtipogasto)
        dtTipoGasto.Columns.Add(tnumtipogasto)
        dtTipoGasto.Columns.Add(tdestipogasto)
    End Sub
    ''' <summary>
    ''' Converts the entry controls with CType before anything is written, so empty or non-numeric
    ''' text in TxtMoneda3, 4, 17, 20, 25, 28 or 34 throws and no row is added.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim cant As Decimal = CType(TxtMoneda3.Text, Decimal)
        Dim Iva5, Iva10, ImporteIva, Costo As Decimal
        Dim Importe As Decimal = CType(TxtMoneda4.Text, Decimal)
        Costo = Importe
        Dim ctoporunid, CostoFinal, valor1, Cantidad, DescuentoUnitario, ImporteDescuento As Decimal
        Dim numIva As Decimal = CType(TxtMoneda17.Text, Decimal)
        Dim cotizacion As Decimal = CType(TxtMoneda20.Text, Decimal)
        Dim CodLinea As Long = CodigoLinea.Text
        valor1 = CType(TxtMoneda25.Text, Decimal)
        Dim costoPP As Decimal = CType(TxtMoneda28.Text, Decimal)
        Dim PorceDes As Decimal = CType(TxtMoneda34.Text, Decimal)

        ' An empty TxtMoneda27 is set to 0 so the conversion on the next line does not fail. Both
        ' values are replaced by the lookups below.
        If TxtMoneda27.Text = "" Then TxtMoneda27.Text = 0
        Cantidad = CType(TxtMoneda27.Text, Decimal)

        ' Replaces the quantity with the product's summed stock CANTIDAD over every branch whose
        ' CODSUCURSALPERTENECE is TextBox8.Tag. Codes pass through CodigoSQL, so only integer text
        ' reaches the condition.
        TxtMoneda27.Text = funcion.Descripcion_Tabla("sum(CANTIDAD)", "PRODUCTOSUCURSAL PS " & " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL ", " (S.CODSUCURSALPERTENECE = " & CodigoSQL(TextBox8.Tag) & ") " & " AND CODPRODUCTO = " & CodigoSQL(TextBox9.Tag) & " --", TextBox9.Tag, EmpCodigo)
        ' Replaces valor1's source with the product's COSTOPPSUC at branch TextBox8.Tag; it
        ' becomes the existing cost in the weighted average.
        TxtMoneda25.Text = funcion.Descripcion_Tabla("COSTOPPSUC", "PRODUCTOSUCURSAL", " CODPRODUCTO = " & CodigoSQL(TextBox9.Tag) & " AND CODSUCURSAL = " & CodigoSQL(TextBox8.Tag) & " --", TextBox8.Tag, EmpCodigo)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        Cantidad = CType(TxtMoneda27.Text, Decimal)

        valor1 = CType(TxtMoneda25.Text, Decimal)

        ' Discount per unit and for the whole line, both rounded to candecimales. For example,
        ' cost 1000 at 10% gives 100 per unit, and with 3 units gives 300 for the line.
        DescuentoUnitario = (Costo * PorceDes) / 100
        CostoFinal = Costo
        DescuentoUnitario = Math.Round(DescuentoUnitario, candecimales)
        ImporteDescuento = (cant * Costo * PorceDes) / 100
        ImporteDescuento = Math.Round(ImporteDescuento, candecimales)
        ' A zero taxed amount in TxtMoneda6 marks the line as exempt. Then quantity times the
        ' pre-discount cost goes to Iva5, which becomes Exenta, and no VAT is charged. Otherwise
        ' that product goes to Iva10, which becomes Gravada. In that case the discounted cost is
        ' divided by cotizacion, and VAT is the quantity times that cost times numIva/100. For
        ' example, with cost 1000, discount 10%, cotizacion 1, numIva 10 and 3 units, Costo is 900
        ' and ImporteIva is 270.
        If CType(TxtMoneda6.Text, Double) = 0 Then
            Iva5 = System.Math.Round(cant * Costo, candecimales)
            Iva10 = 0
            ImporteIva = 0
            Costo = Costo - DescuentoUnitario
        Else
            Iva5 = 0
            Iva10 = System.Math.Round(cant * Costo, candecimales)
            Costo = Costo - DescuentoUnitario
            ' Decimal division by a zero cotizacion throws; the empty Catch lets execution
            ' continue with Costo left undivided.
            Try
                If candecimales > 0 Then
                    Costo = Costo / cotizacion
                Else
                    Costo = Costo / cotizacion
                End If

            Catch ex As Exception

            End Try
            ImporteIva = cant * ((Costo * numIva) / 100)
        End If


        ' When the two currency tags differ, the unit cost is converted by the ratio
        ' TxtMoneda1/TxtMoneda15. For example, 900 with 7000 and 1 gives 6,300,000. If the cost
        ' equals the rounded ultimoC, the unrounded ultimoC is converted instead, so precision is
        ' not lost.
        ctoporunid = Costo
        If TextBox10.Tag <> TextBox6.Tag Then
            Dim cotizacionMoneda As Decimal = CType(TxtMoneda1.Text, Decimal)
            Dim moneda1 As Decimal = CType(TxtMoneda15.Text, Decimal)
            If ctoporunid <> Math.Round(ultimoC, candecimales) Then
                ctoporunid = Costo * cotizacionMoneda / moneda1
            Else
                ctoporunid = ultimoC * cotizacionMoneda / moneda1
            End If
        End If

        ' A DataTable can belong to only one DataSet, so detCompra is added once and later calls
        ' reuse it.
        If Not myDataSet.Tables.Contains("detCompra") Then
            myDataSet.Tables.Add(detCompra)
        End If
        ' With no existing branch cost, the new cost stands in, so the average below equals the
        ' purchase cost.
        If valor1 = 0 Then
            valor1 = Costo
        End If
        Dim FactorPromedio As Decimal
        ' Weighted average of existing stock and this purchase, unrounded. For example, 10 in
        ' stock at 800 and 5 bought at 900 give (8000 + 4500) / 15 = 833.33. A zero total quantity
        ' makes this division throw, and nothing catches it here.
        FactorPromedio = (Cantidad * valor1 + cant * Costo) / (Cantidad + cant)

        Dim costppadicionada As Decimal
        costppadicionada = FactorPromedio
        ' Converts the average between currencies the same way as the unit cost, substituting
        ' costoppUltimo when the values match at candecimales.
        If TextBox10.Tag <> TextBox6.Tag Then
            Dim cotizacionMoneda As Decimal = CType(TxtMoneda1.Text, Decimal)
            Dim moneda1 As Decimal = CType(TxtMoneda15.Text, Decimal)
            If costppadicionada <> Math.Round(costoppUltimo, candecimales) Then
                costppadicionada = FactorPromedio * cotizacionMoneda / moneda1
            Else
                costppadicionada = costoppUltimo * cotizacionMoneda / moneda1
            End If
        End If
        ' Writes the split amounts back to the controls, because the row below copies Exenta,
        ' Gravada and PorIva from their text.
        TxtMoneda5.TextoSQL(Iva5)
        TxtMoneda6.TextoSQL(Iva10)
        TxtMoneda17.TextoSQL(numIva)

        ' EstadoDetalle 2 means the 1-based line Linea is being edited in place, and its Lin is
        ' kept. Both fields are reset afterwards so the next call appends a line.
        If EstadoDetalle = 2 Then
            detCompra.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detCompra.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detCompra.Rows(Linea - 1)("Cantidad") = CType(TxtMoneda3.Text, String)
            detCompra.Rows(Linea - 1)("Costo") = Costo
            detCompra.Rows(Linea - 1)("CostoBruto") = CType(TxtMoneda4.Text, String)
            detCompra.Rows(Linea - 1)("UltimoCosto") = ctoporunid
            detCompra.Rows(Linea - 1)("Exenta") = CType(TxtMoneda5.Text, String)
            detCompra.Rows(Linea - 1)("Gravada") = CType(TxtMoneda6.Text, String)
            detCompra.Rows(Linea - 1)("Iva") = ImporteIva
            detCompra.Rows(Linea - 1)("Eliminado") = 0
            detCompra.Rows(Linea - 1)("PorIva") = CType(TxtMoneda17.Text, String)
            ' The product key is resolved from the barcode text in TextBox9, not from TextBox9.Tag
            ' as in the stock lookup above.
            detCompra.Rows(Linea - 1)("CodProducto") = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detCompra.Rows(Linea - 1)("CodLinea") = CodLinea
            detCompra.Rows(Linea - 1)("FactorPromedio") = FactorPromedio
            detCompra.Rows(Linea - 1)("Costopp") = costppadicionada
            detCompra.Rows(Linea - 1)("CostoPPMaestro") = costoPP
            detCompra.Rows(Linea - 1)("Rangos") = ""
            detCompra.Rows(Linea - 1)("CodSucursal") = TextBox35.Tag
            detCompra.Rows(Linea - 1)("NumSucursal") = TextBox35.Text
            detCompra.Rows(Linea - 1)("porcendes") = TxtMoneda34.Text
            detCompra.Rows(Linea - 1)("Descuento") = ImporteDescuento
            detCompra.Rows(Linea - 1)("Lote") = TextBox29.Text
            detCompra.Rows(Linea - 1)("vencimiento") = Fecha3.Text

            Linea = 0
            EstadoDetalle = 0

        Else    'Para Agregar codigos con sucursales diferentes
            ' New lines are numbered Count + 1 and then filled by position vlinea - 1, which
            ' relies on Lin matching the row's position in detCompra.
            Dim vlinea As Integer = detCompra.Rows.Count + 1
            Dim Row As DataRow = detCompra.NewRow()
            Row("Lin") = vlinea
            detCompra.Rows.Add(Row)
            detCompra.Rows(vlinea - 1)("Codigo") = TextBox9.Text
            detCompra.Rows(vlinea - 1)("Descripcion") = TextBox10.Text
            detCompra.Rows(vlinea - 1)("Cantidad") = CType(TxtMoneda3.Text, String)
            detCompra.Rows(vlinea - 1)("Costo") = Costo
            detCompra.Rows(vlinea - 1)("CostoBruto") = CType(TxtMoneda4.Text, String)
            detCompra.Rows(vlinea - 1)("UltimoCosto") = ctoporunid
            detCompra.Rows(vlinea - 1)("Exenta") = CType(TxtMoneda5.Text, String)
            detCompra.Rows(vlinea - 1)("Gravada") = CType(TxtMoneda6.Text, String)
            detCompra.Rows(vlinea - 1)("Iva") = ImporteIva
            detCompra.Rows(vlinea - 1)("Eliminado") = 0
            detCompra.Rows(vlinea - 1)("PorIva") = CType(TxtMoneda17.Text, String)
            detCompra.Rows(vlinea - 1)("CodProducto") = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detCompra.Rows(vlinea - 1)("CodLinea") = CodLinea
            detCompra.Rows(vlinea - 1)("FactorPromedio") = FactorPromedio
            detCompra.Rows(vlinea - 1)("Costopp") = costppadicionada
            detCompra.Rows(vlinea - 1)("CostoPPMaestro") = costoPP
            detCompra.Rows(vlinea - 1)("Rangos") = ""
            detCompra.Rows(vlinea - 1)("CodSucursal") = TextBox35.Tag
            detCompra.Rows(vlinea - 1)("NumSucursal") = TextBox35.Text
            detCompra.Rows(vlinea - 1)("porcendes") = TxtMoneda34.Text
            detCompra.Rows(vlinea - 1)("Descuento") = ImporteDescuento
            detCompra.Rows(vlinea - 1)("Lote") = TextBox29.Text
            detCompra.Rows(vlinea - 1)("vencimiento") = Fecha3.Text
        End If
        ' Prices are recomputed for every line, not only the one just written, before the totals
        ' are refreshed.
        Cargarprecio()
        MakeTotales()
    End Sub
    ''' <summary>
    ''' For each line, reads the current sale price for client type 1 into Mayorista and for client
    ''' type 2 into Detalle. The lookup uses branch SucCodigo, the line's product and currency
    ''' TextBox10.Tag. The suggested price for each type is then the higher of that price and the
    ''' cost marked up from detPorcentajePrecio.
    ''' </summary>
    Private Sub Cargarprecio()
        Dim i, j As Integer
        Dim Porcentaje, Costosinpor, fincalculo As Decimal
        Porcentaje = 0
        Dim preciocalc1, preciocalc2 As Decimal
        fincalculo = 0
        Dim mayorista As Decimal
        mayorista = 0
        Costosinpor = 0
        Dim mayoristavigente, detallevigente As Decimal
        ' fincalculo, preciocalc1 and preciocalc2 are declared outside this loop; fincalculo is
        ' reset for each percentage row, so no value is kept from the previous detail row.
        For i = 0 To detCompra.Rows.Count - 1
            mayorista = funcion.Descripcion_Tabla("1), (PRECIOVENTA", "PRECIO WHERE CODTIPOCLIENTE = 1 AND CODSUCURSAL = " + CodigoSQL(SucCodigo) + " AND CODPRODUCTO = " & CodigoSQL(detCompra.Rows(i)("CODPRODUCTO")) & " " & "AND CODMONEDA = " & CodigoSQL(TextBox10.Tag) & " AND CODEMPRESA = " & CodigoSQL(EmpCodigo) & " " & "--", "", "", EmpCodigo)
            mayoristavigente = mayorista
            detCompra.Rows(i)("mayorista") = mayoristavigente
            '------------------DETALLE
            mayorista = funcion.Descripcion_Tabla("1), (PRECIOVENTA", "PRECIO WHERE CODTIPOCLIENTE = 2 AND CODSUCURSAL = " + CodigoSQL(SucCodigo) + " AND CODPRODUCTO = " & CodigoSQL(detCompra.Rows(i)("CODPRODUCTO")) & " " & "AND CODMONEDA = " & CodigoSQL(TextBox10.Tag) & " AND CODEMPRESA = " & CodigoSQL(EmpCodigo) & " " & "--", "", "", EmpCodigo)
            detallevigente = mayorista
            detCompra.Rows(i)("detalle") = detallevigente


            ' Each percentage row marks the cost up by its PORCENTAJE, rounded to 5 decimals, e.g.
            ' cost 200 at 25% gives 250. A non-positive percentage gives 0, so the current price is kept.
            ' For each client type the last matching row wins.
            For j = 0 To detPorcentajePrecio.Rows.Count - 1
                fincalculo = 0
                ' Marks up the stored Costo, which is already net of discount and, for taxed
                ' lines, divided by cotizacion.
                Costosinpor = CType(detCompra.Rows(i)("COSTO"), Decimal)
                Porcentaje = CType(detPorcentajePrecio.Rows(j)("PORCENTAJE"), Decimal)
                If Porcentaje > 0 Then fincalculo = Costosinpor + Math.Round(Costosinpor * Porcentaje / 100, 5)
                If detPorcentajePrecio.Rows(j)("CODTIPOCLIENTE") = 1 Then
                    preciocalc1 = fincalculo
                Else
                    preciocalc2 = fincalculo
                End If
            Next
            ' Suggests whichever is higher. For example, a current price of 240 against a
            ' marked-up 250 suggests 250, and a current 260 stays 260.
            If preciocalc1 > mayoristavigente Then
                detCompra.Rows(i)("sugemayo") = preciocalc1
            Else
                detCompra.Rows(i)("sugemayo") = mayoristavigente
            End If
            If preciocalc2 > detallevigente Then
                detCompra.Rows(i)("sugedeta") = preciocalc2
            Else
                detCompra.Rows(i)("sugedeta") = detallevigente
            End If
        Next
    End Sub
    ''' <summary>
    ''' Turns any value into invariant integer text, or "0" for Nothing, DBNull, blank or
    ''' non-integer input. For example, " 42 " gives "42" and "4.2" gives "0".
    ''' </summary>
    Private Shared Function CodigoSQL(ByVal valor As Object) As String
        Dim codigo As Long
        If valor IsNot Nothing AndAlso Not IsDBNull(valor) AndAlso Long.TryParse(valor.ToString().Trim(), codigo) Then
            Return codigo.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "0"
    End Function
    ''' <summary>
    ''' Gets the quotes for the given currency on Fecha1's date. Adding and then clearing the
    ''' binding copies Cotizacion1Venta from the first row of "Table" into TxtMoneda24 without
    ''' leaving the control bound.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim moneda1 As New DataSet
        moneda1 = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", moneda1, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Each style maps to a detCompra column by name. Width 0 hides the four price columns, and
    ''' sorting is off so the grid rows stay in detCompra's order.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tableStyle3 As New DataGridTableStyle
        tableStyle3.MappingName = "detCompra"
        tableStyle3.AlternatingBackColor = Color.LightGray
        tableStyle3.AllowSorting = False
        Dim ColumnStyle3 As New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Lin"
        ColumnStyle3.HeaderText = ""
        ColumnStyle3.Width = 30
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Codigo"
        ColumnStyle3.HeaderText = "Codigo"
        ColumnStyle3.Width = 90
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Descripcion"
        ColumnStyle3.HeaderText = "Descripción"
        ' Description takes whatever form width the fixed columns leave; it is computed once, when
        ' the style is built.
        ColumnStyle3.Width = Width - 588
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "NumSucursal"
        ColumnStyle3.HeaderText = "Depósito"
        ColumnStyle3.Width = 70
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "PorcenDes"
        ColumnStyle3.HeaderText = "Desc."
        ColumnStyle3.Width = 70
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Vencimiento"
        ColumnStyle3.HeaderText = "Vencimiento"
        ColumnStyle3.Width = 70
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Lote"
        ColumnStyle3.HeaderText = "Lote"
        ColumnStyle3.Width = 70
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Cantidad"
        ColumnStyle3.HeaderText = "Cantidad"
        ColumnStyle3.Width = 70
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ' The "Costo" header shows CostoBruto, the entered cost before discount and currency
        ' division.
        ColumnStyle3.MappingName = "CostoBruto"
        ColumnStyle3.HeaderText = "Costo"
        ColumnStyle3.Width = 70
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Exenta"
        ColumnStyle3.HeaderText = "Exenta"
        ColumnStyle3.Width = 75
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Gravada"
        ColumnStyle3.HeaderText = "Gravada"
        ColumnStyle3.Width = 80
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Mayorista"
        ColumnStyle3.HeaderText = "P. Mayorista"
        ColumnStyle3.Width = 0
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Detalle"
        ColumnStyle3.HeaderText = "P. Detalle"
        ColumnStyle3.Width = 0
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "sugemayo"
        ColumnStyle3.HeaderText = "P. sugerido Mayorista"
        ColumnStyle3.Width = 0
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "sugedeta"
        ColumnStyle3.HeaderText = "P. sugerido Detalle"
        ColumnStyle3.Width = 0
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        ColumnStyle3 = New DataGridTextBoxColumn
        ColumnStyle3.MappingName = "Rangos"
        ColumnStyle3.HeaderText = "Rangos"
        ColumnStyle3.Width = 500
        tableStyle3.GridColumnStyles.Add(ColumnStyle3)
        tableStyle3.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' A grid cannot hold two styles with the same MappingName, so existing styles are cleared
        ' before the new one is added.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tableStyle3)
    End Sub
    ''' <summary>
    ''' Clears the entry controls for the next line. Discount is reset to "0" rather than empty,
    ''' because MakeDataSet converts TxtMoneda34 directly. Quantity and cost are left empty and must
    ''' be filled before MakeDataSet runs. EstadoDetalle and Linea are not changed here.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda34.Text = "0"
        TextBox35.Text = ""
        TextBox35.Tag = ""
        Fecha3.ResetText()
        TextBox29.Text = ""
    End Sub

End Class
End Namespace
