' Runs a production-order form. It loads a saved order's header and product lines into the
' controls, sets the currency and its exchange rates, lets the user add product lines to an
' in-memory grid, and prints the order on the printer set up for this machine. Header controls are
' filled by binding them to dtDescripcion and then dropping the bindings, so they keep a copy of
' the values rather than a live link. Each product line, whether read from the database by
' CargarProductos or typed in and added by AgregarProductos, passes through the entry controls
' (TextBox9, TextBox10, TxtMoneda3 to TxtMoneda5) into dtProductos via MakeDatasetProductos. The
' shared fields estadoDetalle and linea decide whether that line is appended or overwrites an
' existing row, and canDecimalesRedondeo, set by DecimalMoneda, fixes how totals and the printed
' report are rounded.
Imports System.Math
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms.ColorPicker
Imports System.Windows.Forms

Namespace Stock
Partial Public Class OrdenProduccionPasta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the order that is current in dtCodigo: it reloads its header into dtDescripcion,
    ''' copies the header into the controls, works out the printer and decimals, and then rebuilds
    ''' the product lines.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()

        ' TextBox1 must get the current order code first, because the DsRecorrerDescripcion call
        ' below and CargarProductos both key on Val of its text.
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODORDENPRODUCCION"))

        Me.dtDescripcion.Rows.Clear()

        Me.dtDescripcion = sentOrdenProduccion.DsRecorrerDescripcion(Val(Me.TextBox1.Text))

        Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
        Me.Label2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))

        ' The handler runs by hand with Nothing arguments once the branch Tag and Text are bound,
        ' so anything it derives from the branch is in place before the later fields load.
        TextBox2_Validated(Nothing, Nothing)

        Me.TextBox3.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMCOMPROBANTE"))
        Me.Label4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESCOMPROBANTE"))

        Me.TextBox4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMERO"))

        ' The printer name comes from the DETPC row for the owning branch, this order's voucher
        ' type and this machine's IP. TextBox3.Tag must already be bound, and Imprimir depends on
        ' this value.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & CStr(codSucursalPertenece) & " AND CODCOMPROBANTE = " & Val(Me.TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)

        Me.TextBox5.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODPROVEEDOR"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMPROVEEDOR"))
        Me.Label7.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "PROVEEDOR"))

        Me.Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHA"))

        Me.TextBox7.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "OBSERVACION"))

        Me.TextBox8.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
        Me.TextBox8.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
        Me.Label11.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESMONEDA"))

        Label89.Visible = True
        Label91.Visible = True

        Me.Label88.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESUSUARIO"))
        Me.Label89.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAGRABACION"))

        ' DecimalMoneda reads TextBox8.Tag, so it must run after the currency binding and before
        ' the rates are bound and formatted.
        Call DecimalMoneda()

        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION2"))

        ' Clearing the bindings leaves the last pushed values in the controls as a fixed snapshot.
        ' TextoSQL then re-formats the two rates with the decimals DecimalMoneda set.
        Call LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        ' Setting the mode to 0 makes every line that CargarProductos feeds through
        ' MakeDatasetProductos get appended, not written over row linea.
        estadoDetalle = 0
        CargarProductos()
    End Sub

    ''' <summary>
    ''' Same load as AsignarDataBinds, except TextBox1 is not bound here and must already hold the
    ''' order code. estadoDetalle is not reset, so it must not be 2 when this runs.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        Call LimpiarDatabinds()

        Me.dtDescripcion.Rows.Clear()
        Me.dtDescripcion = sentOrdenProduccion.DsRecorrerDescripcion(Val(Me.TextBox1.Text))

        Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
        Me.Label2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))

        TextBox2_Validated(Nothing, Nothing)

        Me.TextBox3.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMCOMPROBANTE"))
        Me.Label4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESCOMPROBANTE"))

        Me.TextBox4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMERO"))

        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & CStr(codSucursalPertenece) & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        Me.TextBox5.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODPROVEEDOR"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMPROVEEDOR"))
        Me.Label7.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "PROVEEDOR"))

        Me.Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHA"))

        Me.TextBox7.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "OBSERVACION"))

        Me.TextBox8.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
        Me.TextBox8.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
        Me.Label11.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESMONEDA"))

        Label89.Visible = True
        Label91.Visible = True

        Me.Label88.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESUSUARIO"))
        Me.Label89.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAGRABACION"))

        Call DecimalMoneda()

        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION2"))

        Call LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Me.CargarProductos()
    End Sub

    Private Sub Imprimir()
        ' With an empty or "0" printer name, the user gets a message and no dialog appears.
        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If

        ' 4 + 32 gives Yes/No buttons with a question icon, so only vbYes goes on to print.
        Dim msg = MsgBox("¿Desea imprimir este comprobante?", 4 + 32, "Orden de Producción")

        If msg = vbYes Then
            Mensaje("Imprimiendo comprobante", WinPopup1)

            reporte = New Reportes.impOrdenProduccion
            ' The report data is built from the order code and canDecimalesRedondeo, so the
            ' printout rounds the way the on-screen totals do.
            reporte.SetDataSource(informe.ImpOrdenProduccionPasta(Val(TextBox1.Text), canDecimalesRedondeo))

            reporte.PrintOptions.PrinterName = nomImpresora
            ' Sends one copy, uncollated, straight to the configured printer without a preview.
            reporte.PrintToPrinter(1, False, 0, 0)

        End If

    End Sub


    ''' <summary>
    ''' Loads the company's default currency into TextBox8 and Label11, then fetches its rates. An
    ''' empty result makes Rows(0) throw, which the Catch reports before cancelling the form.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")

            TextBox8.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            TextBox8.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
            Label11.Text = dtMoneda.Rows(0).Item("DESMONEDA")

            MonedaCotizacion()

        Catch

            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Fills TxtMoneda1 and TxtMoneda2 with the selling rates for the currency in TextBox8.Tag on
    ''' the date in Fecha1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataSet
            ' Decimals are set first so the TextoSQL calls below format the rates with the right
            ' precision.
            Call DecimalMoneda()

            dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox8.Tag, Fecha1.FechaCadena)

            ' Emptying the boxes first keeps a failed lookup from leaving the previous currency's
            ' rates in place.
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TxtMoneda1.Text = ""
            Me.TxtMoneda2.Text = ""

            ' The same snapshot pattern applies here: the binding copies the first row's rates
            ' into the boxes and is cleared at once. On any failure the Catch sets both rates to 0.
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dt, "Table.Cotizacion1venta"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dt, "Table.Cotizacion2venta"))

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()

            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

        Catch

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TxtMoneda1.Text = "0"
            Me.TxtMoneda2.Text = "0"

        Finally

            ' Runs on success and failure alike. A rate of exactly "0" in either box, including
            ' the 0 the Catch writes, triggers the request to enter a rate for that date.
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Sets two precisions: the rate boxes follow the company setting, and canDecimalesRedondeo
    ''' follows the DECIMALES column of the chosen currency. For example, if CANDECIMALESIMPORTE
    ''' were 2 and the currency's DECIMALES were "0", rates would show 2 decimals while quantity 3
    ''' times cost 1.5 would round to 4.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            Me.TxtMoneda1.TxtMonedaDecimales = CStr(0)
            Me.TxtMoneda2.TxtMonedaDecimales = CStr(0)
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Only the exact text "0" selects whole-number rounding. Any other result, including an
        ' empty lookup, keeps CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox8.Tag, EmpCodigo) = "0" Then
            canDecimalesRedondeo = 0
        Else
            canDecimalesRedondeo = CANDECIMALESIMPORTE
        End If

        ' The line-total box and the grand-total box use the rounding precision, not the rate
        ' precision.
        TxtMoneda5.TxtMonedaDecimales = canDecimalesRedondeo
        TxtMoneda9.TxtMonedaDecimales = canDecimalesRedondeo
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModificar.Click
        Call Imprimir()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click

        Call Grabar()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Volcar2.Click
        AgregarProductos()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Borrar2.Click
        EliminarProductos()
    End Sub

    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar1.MouseLeave
    End Sub

    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar1.MouseLeave
    End Sub


    ''' <summary>
    ''' Rebuilds dtProductos from the saved lines of the order in TextBox1 by placing each line in
    ''' the entry controls and adding it the same way a user-entered line is added.
    ''' </summary>
    Private Sub CargarProductos()
        Dim dt As New DataTable
        dt = sentOrdenProduccion.DsRecorrerProductos(Val(TextBox1.Text))

        ' Clears the entry controls and the table before the loop so lines from the previously
        ' shown order do not remain.
        AgregarNuevosProductos()
        dtProductos.Rows.Clear()
        Try
            Dim i As Integer

            For i = 0 To dt.Rows.Count - 1
                TextBox9.Tag = dt.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = dt.Rows(i).Item("CODIGOBARRA")

                TextBox10.Tag = dt.Rows(i).Item("CODFORMULA")
                TextBox10.Text = dt.Rows(i).Item("PRODUCTO")

                ' aux and costo are class fields. The line total is recomputed here with
                ' Math.Round at canDecimalesRedondeo, which rounds midpoints to even, so 2.5
                ' becomes 2 at zero decimals.
                aux = dt.Rows(i).Item("CANTIDAD")
                TxtMoneda3.TextoSQL(aux)
                costo = dt.Rows(i).Item("COSTO")
                TxtMoneda4.TextoSQL(costo)

                TxtMoneda5.TextoSQL(Math.Round((aux * costo), canDecimalesRedondeo))
                Call MakeDatasetProductos()

                ' Loads the raw materials for the line just added. The argument 1 is passed on
                ' every line that comes from the database.
                Call CargarMateriaPrima(1)

            Next
        Catch ex As Exception
            ' Any failure partway through stops the loop, and the lines added so far stay in the
            ' table.
            MsgBox(ex.ToString)
        Finally
            dt.Dispose()
            MakeStyleProductos()

            ' With lines present, both grids are bound and moved to their last row. With none,
            ' styles and sources are removed so no stale rows show.
            If dtProductos.Rows.Count <> 0 Then
                Me.dgMateriaPrima.DataSource = dtMateriaPrima
                Dim i As Integer = dtMateriaPrima.Rows.Count - 1
                Dim dRow As New DataGridCell(i, 0)
                dgMateriaPrima.CurrentCell = dRow

                Me.dgProductos.DataSource = dtProductos
                i = dtProductos.Rows.Count - 1
                dRow = New DataGridCell(i, 0)
                dgProductos.CurrentCell = dRow
            Else
                dgMateriaPrima.TableStyles.Clear()
                dgMateriaPrima.DataSource = Nothing
                dgProductos.TableStyles.Clear()
                dgProductos.DataSource = Nothing
            End If

            ' The loop leaves the last line's values in the entry controls, so they are cleared
            ' again for new input.
            AgregarNuevosProductos()
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new, empty dtProductos with the line schema. It must run before any line is added,
    ''' because MakeDatasetProductos indexes into this table.
    ''' </summary>
    Private Sub MakeTableProductos()
        ' The table name must equal the MappingName used in MakeStyleProductos, or the grid
        ' ignores the column style.
        dtProductos = New DataTable("dtProductos")
        dtProductos.Clear()

        Dim LIN As New System.Data.DataColumn("LIN", GetType(Long))
        Dim CODPRODUCTO As New System.Data.DataColumn("CODPRODUCTO", GetType(Integer))
        Dim CODFORMULA As New System.Data.DataColumn("CODFORMULA", GetType(Integer))
        Dim NUMFORMULA As New System.Data.DataColumn("NUMFORMULA", GetType(String))
        Dim CODIGOBARRA As New System.Data.DataColumn("CODIGOBARRA", GetType(String))
        Dim PRODUCTO As New System.Data.DataColumn("PRODUCTO", GetType(String))
        Dim MEDIDA As New System.Data.DataColumn("MEDIDA", GetType(String))
        ' Quantity, cost and total are stored as text exactly as formatted in the entry boxes, not
        ' as numbers.
        Dim CANTIDAD As New System.Data.DataColumn("CANTIDAD", GetType(String))
        Dim COSTO As New System.Data.DataColumn("COSTO", GetType(String))
        Dim TOTAL As New System.Data.DataColumn("TOTAL", GetType(String))

        dtProductos.Columns.Add(LIN)
        dtProductos.Columns.Add(CODPRODUCTO)
        dtProductos.Columns.Add(CODFORMULA)
        dtProductos.Columns.Add(NUMFORMULA)
        dtProductos.Columns.Add(CODIGOBARRA)
        dtProductos.Columns.Add(PRODUCTO)
        dtProductos.Columns.Add(MEDIDA)
        dtProductos.Columns.Add(CANTIDAD)
        dtProductos.Columns.Add(COSTO)
        dtProductos.Columns.Add(TOTAL)
    End Sub

    ''' <summary>
    ''' Writes the entry controls into dtProductos: it overwrites row linea when estadoDetalle is 2
    ''' and appends a new row otherwise.
    ''' </summary>
    Private Sub MakeDatasetProductos()
        ' In edit mode LIN is kept and NUMFORMULA comes from TextBox15. Afterward linea goes back
        ' to -1 and the mode to 0, so the next call appends.
        If estadoDetalle = 2 Then
            dtProductos.Rows(linea).Item("CODPRODUCTO") = TextBox9.Tag
            dtProductos.Rows(linea).Item("CODFORMULA") = TextBox10.Tag
            dtProductos.Rows(linea).Item("NUMFORMULA") = TextBox15.Text
            dtProductos.Rows(linea).Item("CODIGOBARRA") = TextBox9.Text
            dtProductos.Rows(linea).Item("PRODUCTO") = TextBox10.Text
            dtProductos.Rows(linea).Item("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON U.CODMEDIDA = P.CODMEDIDA", "P.CODPRODUCTO = " & Val(TextBox9.Tag) & "---", "", EmpCodigo)
            dtProductos.Rows(linea).Item("CANTIDAD") = TxtMoneda3.Text
            dtProductos.Rows(linea).Item("COSTO") = TxtMoneda4.Text
            dtProductos.Rows(linea).Item("TOTAL") = TxtMoneda5.Text

            linea = -1
            estadoDetalle = 0
        Else
            ' i is a class field, and LIN is 1-based: with 3 rows, i becomes 4, and the new row at
            ' index 3 gets LIN 4.
            i = dtProductos.Rows.Count + 1

            dtProductos.Rows.Add(dtProductos.NewRow)

            dtProductos.Rows(i - 1).Item("LIN") = i
            dtProductos.Rows(i - 1).Item("CODPRODUCTO") = TextBox9.Tag
            dtProductos.Rows(i - 1).Item("CODFORMULA") = TextBox10.Tag
            dtProductos.Rows(i - 1).Item("NUMFORMULA") = funcion.Descripcion_Tabla("NUMFORMULA", "PRODUCCIONPASTAFORMULA", "CODFORMULA= " & Val(TextBox10.Tag) & "---", "", EmpCodigo)
            dtProductos.Rows(i - 1).Item("CODIGOBARRA") = TextBox9.Text
            dtProductos.Rows(i - 1).Item("PRODUCTO") = TextBox10.Text
            dtProductos.Rows(i - 1).Item("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON U.CODMEDIDA = P.CODMEDIDA", "P.CODPRODUCTO = " & Val(TextBox9.Tag) & "---", "", EmpCodigo)
            dtProductos.Rows(i - 1).Item("CANTIDAD") = TxtMoneda3.Text
            dtProductos.Rows(i - 1).Item("COSTO") = TxtMoneda4.Text
            dtProductos.Rows(i - 1).Item("TOTAL") = TxtMoneda5.Text
        End If

        ' CDec needs numeric text in TxtMoneda3 and TxtMoneda5. The line just written sets
        ' TxtMoneda8 and TxtMoneda9; the earlier values are replaced, not added to.
        TxtMoneda8.TextoSQL(CStr(CDec(TxtMoneda3.Text)))

        TxtMoneda9.TextoSQL(CStr(CDec(TxtMoneda5.Text)))

    End Sub

    ''' <summary>
    ''' Defines how dtProductos appears in dgProductos. It is rebuilt and reapplied each time lines
    ''' change.
    ''' </summary>
    Private Sub MakeStyleProductos()

        Dim StyleTable As New DataGridTableStyle
        StyleTable.MappingName = "dtProductos"
        StyleTable.AlternatingBackColor = Color.LightGray
        ' With sorting off, grid row positions stay the same as dtProductos row indexes, and linea
        ' and CurrentCell rely on that.
        StyleTable.AllowSorting = False
        StyleTable.ReadOnly = True

        Dim StyleColumn As New DataGridTextBoxColumn

        StyleColumn.MappingName = "NUMFORMULA"
        StyleColumn.HeaderText = "Fórmula Nº"
        StyleColumn.Width = 100
        StyleTable.GridColumnStyles.Add(StyleColumn)

        StyleColumn = New DataGridTextBoxColumn
        StyleColumn.MappingName = "CODIGOBARRA"
        StyleColumn.HeaderText = "Producto"
        StyleColumn.Width = 150
        StyleTable.GridColumnStyles.Add(StyleColumn)

        StyleColumn = New DataGridTextBoxColumn
        StyleColumn.MappingName = "PRODUCTO"
        StyleColumn.HeaderText = ""
        ' The description column takes the width left over after the six fixed columns (700 pixels
        ' in total) and a 120-pixel margin. On a form 1200 wide it gets 380.
        StyleColumn.Width = Me.Width - 820
        StyleTable.GridColumnStyles.Add(StyleColumn)

        StyleColumn = New DataGridTextBoxColumn
        StyleColumn.MappingName = "MEDIDA"
        StyleColumn.HeaderText = "Medida"
        StyleColumn.Width = 150
        StyleTable.GridColumnStyles.Add(StyleColumn)

        StyleColumn = New DataGridTextBoxColumn
        StyleColumn.MappingName = "CANTIDAD"
        StyleColumn.HeaderText = "Cantidad"
        StyleColumn.Width = 100
        StyleColumn.Alignment = HorizontalAlignment.Right
        StyleTable.GridColumnStyles.Add(StyleColumn)

        StyleColumn = New DataGridTextBoxColumn
        StyleColumn.MappingName = "COSTO"
        StyleColumn.HeaderText = "Costo"
        StyleColumn.Width = 100
        StyleColumn.Alignment = HorizontalAlignment.Right
        StyleTable.GridColumnStyles.Add(StyleColumn)

        StyleColumn = New DataGridTextBoxColumn
        StyleColumn.MappingName = "TOTAL"
        StyleColumn.HeaderText = "Total"
        StyleColumn.Width = 100
        StyleColumn.Alignment = HorizontalAlignment.Right
        StyleTable.GridColumnStyles.Add(StyleColumn)

        StyleTable.SelectionBackColor = Color.PaleGreen

        dgProductos.ReadOnly = True
        dgProductos.TableStyles.Clear()
        dgProductos.TableStyles.Add(StyleTable)
    End Sub

    ''' <summary>
    ''' Validates the entry controls, adds or updates the line, refreshes the grid on its last row,
    ''' and then adds the matching raw materials.
    ''' </summary>
    Private Sub AgregarProductos()
        If TextBox9.Text = "" Then
            Call Mensaje("Ingrese Fórmula", WinPopup1)
            Call AgregarNuevosProductos()
            Exit Sub
        End If

        ' Only the exact texts "0" and "" are rejected, so a formatted zero such as "0,00" gets
        ' past these checks.
        Select Case TxtMoneda3.Text
            Case "0"
                Call Mensaje("La cantidad a producir no puede ser cero", WinPopup1)
                TxtMoneda3.Focus()
                Exit Sub
            Case ""
                Call Mensaje("Ingrese la cantidad a producir", WinPopup1)
                TxtMoneda3.Focus()
                Exit Sub
            Case Else
        End Select

        Select Case TxtMoneda4.Text
            Case "0"
                Call Mensaje("El producto ingresado no tiene costo", WinPopup1)
                TxtMoneda4.Focus()
                Exit Sub
            Case ""
                Call Mensaje("El producto ingresado no tiene costo", WinPopup1)
                TxtMoneda4.Focus()
                Exit Sub
            Case Else
        End Select

        Call MakeDatasetProductos()
        Call MakeStyleProductos()
        Me.dgProductos.DataSource = dtProductos

        Dim i = dtProductos.Rows.Count - 1
        Dim dRow As New DataGridCell(i, 0)
        dgProductos.CurrentCell = dRow


        ' Raw materials are added only after the product line is in dtProductos.
        Call AgregarMateriaPrima()

        TextBox9.Focus()


    End Sub

    ''' <summary>
    ''' Resets the product entry controls for a new line. Tags become "0" so that later Val calls
    ''' yield 0 and not an error.
    ''' </summary>
    Private Sub AgregarNuevosProductos()
        TextBox9.Text = ""
        TextBox9.Tag = "0"
        TextBox10.Tag = "0"
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""

        ' Focus goes to the product box only while saving is enabled. Otherwise it goes to the New
        ' button.
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else : cmdNuevo.Focus()
        End If
    End Sub

End Class
End Namespace
