' Shows a stored production order on the form and manages its product lines, pricing and printing.
' AsignarDataBinds and AsignarDataBindsBuscar bind the header controls to the order row from
' sentOrdenProduccion, copy the values out and then call CargarProductos, which replays each
' stored line through the same entry controls and MakeDatasetProductos used for manual entry.
' DecimalMoneda sets canDecimalesRedondeo, which is then used for line totals, the total boxes and
' the printed report, so it must run before lines are rebuilt. The toolbar handlers only forward
' to navigation and edit routines.
Imports Funcion
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math

Imports WinPopup.WinPopup
Imports BD.BasedeDato


Imports JalreNix
Namespace Stock
Partial Public Class OrdenProduccionPreMezclaDerivados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header from the order in dtCodigo's current row, then rebuilds the product grid.
    ''' The order of the steps matters: TextBox1 must be bound before its number is read, and
    ''' TextBox3 and TextBox8 must already hold their codes in Tag before the printer lookup and
    ''' DecimalMoneda read them.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        ' Numero 
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtCodigo, "CODORDENPRODUCCION"))
        ' The rows are cleared before dtDescripcion is replaced by the order's description rows
        ' for the number now shown in TextBox1.
        Me.dtDescripcion.Rows.Clear()

        Me.dtDescripcion = sentOrdenProduccion.DsRecorrerDescripcion(Val(TextBox1.Text))
        ' Sucursal
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
        Me.Label2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))
        ' Runs the branch validation handler directly, with no sender, right after the branch code
        ' and number are bound.
        TextBox2_Validated(Nothing, Nothing)

        ' Comprobante 
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMCOMPROBANTE"))
        Me.Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESCOMPROBANTE"))

        ' Numero de pedido 
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMERO"))
        ' The printer name is looked up in DETPC by the branch the user belongs to, the voucher
        ' code just bound to TextBox3.Tag and this machine's IP. Imprimir treats an empty result
        ' or "0" as having no printer.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC",
                                                       "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Val(Me.TextBox3.Tag) &
                                                       " AND IP", IpMaquina, EmpCodigo)
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODPROVEEDOR"))
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMPROVEEDOR"))
        Me.Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "PROVEEDOR"))

        ' Fecha de pedido 
        Me.Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "FECHA"))

        ' Observacion 
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "OBSERVACION"))

        ' Moneda 
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
        Me.Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESMONEDA"))
        ' Runs after the currency code is bound, because it reads TextBox8.Tag to choose the
        ' rounding decimals for this currency.
        DecimalMoneda()
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "COTIZACION2"))

        ' Usuario que realizó la grabación
        Label89.Visible = True
        Label91.Visible = True
        Me.Label88.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESUSUARIO"))
        Me.Label89.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "FECHAGRABACION"))

        ' Drops the bindings once every control has received its value, so the form keeps the
        ' values without a live link to dtDescripcion.
        LimpiarDatabinds()
        '-------------------CARGAR DATOS -------------SUC
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        ' Puts line entry in append mode, which CargarProductos relies on so that each stored line
        ' adds a new row rather than overwriting row linea.
        estadoDetalle = 0
        CargarProductos()

    End Sub

    ''' <summary>
    ''' Same loading as AsignarDataBinds, but the order number already in TextBox1 is used as is.
    ''' estadoDetalle is reset to 0 before the products are loaded.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()

        dtDescripcion = sentOrdenProduccion.DsRecorrerDescripcion(Val(TextBox1.Text))
        ' Sucursal
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
        Me.Label2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))
        TextBox2_Validated(Nothing, Nothing)
        ' Comprobante 
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMCOMPROBANTE"))
        Me.Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESCOMPROBANTE"))

        ' Numero de pedido 
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMERO"))
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece &
                                                       " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODPROVEEDOR"))
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMPROVEEDOR"))
        Me.Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "PROVEEDOR"))

        ' Fecha de pedido 
        Me.Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "FECHA"))

        ' Observacion 
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "OBSERVACION"))

        ' Moneda 
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
        Me.Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESMONEDA"))
        DecimalMoneda()

        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "COTIZACION2"))


        ' Usuario que realizó la grabación
        Label89.Visible = True
        Label91.Visible = True
        Me.Label88.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESUSUARIO"))
        Me.Label89.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "FECHAGRABACION"))

        LimpiarDatabinds()
        '-------------------CARGAR DATOS -------------SUC
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        estadoDetalle = 0
        CargarProductos()

    End Sub

    ''' <summary>
    ''' Prints only when a printer was found for this voucher and the user confirms. The report data
    ''' comes from the order number in TextBox1, rounded with canDecimalesRedondeo.
    ''' </summary>
    Private Sub Imprimir()
        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Comprobante no impreso", WinPopup1)
        Else
            If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Orden de Producción") = MsgBoxResult.Yes Then
                Mensaje("Imprimiendo comprobante", WinPopup1)

                reporte = New Reportes.impOrdenProduccion
                reporte.SetDataSource(informe.ImpOrdenProduccionPreMezcla(Val(Me.TextBox1.Text), canDecimalesRedondeo))
                reporte.PrintOptions.PrinterName = nomImpresora
                ' One copy, not collated; start and end pages of 0 print the whole report.
                reporte.PrintToPrinter(1, False, 0, 0)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the company's default currency from MONEDA, ranked by PRIORIDAD, and then fetches its
    ''' exchange rates. Any failure, including an empty result where row 0 does not exist, warns
    ''' that there is no default currency and cancels the operation.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            Me.TextBox8.Tag = dtMoneda.Rows(0)("CODMONEDA")
            Me.TextBox8.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Me.Label11.Text = dtMoneda.Rows(0)("DESMONEDA")
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the buy and sell rates for the currency in TextBox8.Tag on the date in Fecha1. If
    ''' the fetch fails, both boxes are set to "0", and the Finally block then asks the user to
    ''' enter a rate.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try

            Dim ds As New DataSet

            ' Decimals are set first so that TextoSQL below formats the rates with the current
            ' currency's precision.
            DecimalMoneda()


            ds = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox8.Tag, Me.Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""

            ' Binding and then clearing at once copies the first row's Cotizacion1venta and
            ' Cotizacion2venta into Text without keeping a link to the temporary DataSet.
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion2venta"))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
        Finally
            ' Runs after both the success and the failure paths, so a rate stored as zero also
            ' shows the warning.
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then

                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Sets two precisions. The rate boxes use CANDECIMALESIMPORTE only when the company works with
    ''' decimals. canDecimalesRedondeo depends on the currency's DECIMALES field, so a currency with
    ''' DECIMALES "0" rounds line and total amounts to whole numbers.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(Principal.EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox8.Tag, EmpCodigo) = "0" Then
            canDecimalesRedondeo = 0
        Else
            canDecimalesRedondeo = CANDECIMALESIMPORTE

        End If

        ' TxtMoneda5 holds the line total and TxtMoneda9 the running total, so both follow the
        ' currency's rounding.
        TxtMoneda5.TxtMonedaDecimales = canDecimalesRedondeo
        TxtMoneda9.TxtMonedaDecimales = canDecimalesRedondeo


    End Sub


    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    ''' <summary>
    ''' This button prints the current order instead of opening it for editing.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Imprimir()
    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdbuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub


    Private Sub Volcar2_Click(sender As Object, e As EventArgs) Handles Volcar2.Click
        AgregarProductos()
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarProductos()
    End Sub

    Private Sub b_MouseMove(sender As Object, e As MouseEventArgs) Handles Borrar1.MouseMove

    End Sub

    Private Sub b_MouseLeave(sender As Object, e As EventArgs) Handles Borrar1.MouseLeave

    End Sub

    Private Sub v_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove

    End Sub

    Private Sub v_MouseLeave(sender As Object, e As EventArgs) Handles Volcar1.MouseLeave

    End Sub

    ''' <summary>
    ''' Rebuilds dtProductos from the stored lines of the order in TextBox1. Each line is loaded
    ''' into the entry controls and appended through MakeDatasetProductos, and its raw materials
    ''' come from CargarMateriaPrima(1).
    ''' </summary>
    Private Sub CargarProductos()
        Dim dt As New DataTable
        dt = sentOrdenProduccion.DsRecorrerProductos(Val(Me.TextBox1.Text))


        ' Clears the entry controls before the loop fills them again line by line.
        AgregarNuevosProductos()
        Me.dtProductos.Rows.Clear()
        Try
            For j As Integer = 0 To dt.Rows.Count - 1
                Me.TextBox9.Tag = dt.Rows(j)("CODPRODUCTO")
                Me.TextBox9.Text = dt.Rows(j)("CODIGOBARRA")
                Me.TextBox10.Tag = dt.Rows(j)("CODFORMULA")
                Me.TextBox10.Text = dt.Rows(j)("PRODUCTO")

                aux = dt.Rows(j)("CANTIDAD")
                TxtMoneda3.TextoSQL(aux)
                costo = dt.Rows(j)("COSTO")
                TxtMoneda4.TextoSQL(costo)
                ' The line total is recomputed as quantity times cost, rounded to
                ' canDecimalesRedondeo. For example, 2.5 × 3.333 = 8.3325 becomes 8.33 with 2
                ' decimals and 8 with 0.
                TxtMoneda5.TextoSQL(Round((aux * costo), canDecimalesRedondeo))


                MakeDatasetProductos()
                CargarMateriaPrima(1)

            Next
        Catch ex As Exception
            ' An error in any line stops the loop there; the lines already appended stay and are
            ' still shown by the Finally block.
            MsgBox(ex.ToString)
        Finally
            dt.Dispose()
            MakeStyleProductos()

            ' When there are lines, both grids are bound and the current cell moves to the last
            ' row of each. Otherwise the styles and data sources are removed so nothing stale
            ' stays on screen.
            If dtProductos.Rows.Count <> 0 Then
                Me.dgMateriaPrima.DataSource = dtMateriaPrima
                Dim Cell As DataGridCell
                Dim IndiceFila As Integer
                IndiceFila = Me.dtMateriaPrima.Rows.Count - 1
                Cell = New DataGridCell(IndiceFila, 0)
                Me.dgMateriaPrima.CurrentCell = Cell

                Me.dgProductos.DataSource = dtProductos
                Dim Cell2 As DataGridCell
                Dim IndiceFila2 As Integer
                IndiceFila2 = Me.dtProductos.Rows.Count - 1
                Cell2 = New DataGridCell(IndiceFila2, 0)
                Me.dgProductos.CurrentCell = Cell2
            Else
                dgMateriaPrima.TableStyles.Clear()
                dgMateriaPrima.DataSource = Nothing
                dgProductos.TableStyles.Clear()
                dgProductos.DataSource = Nothing
            End If


            ' Clears the entry controls again, because the loop leaves the last stored line in
            ' them.
            AgregarNuevosProductos()
        End Try
    End Sub
    ''' <summary>
    ''' Creates an empty product table. Its name "dtProductos" must match the MappingName in
    ''' MakeStyleProductos, or the grid style will not apply. CANTIDAD, COSTO and TOTAL hold the
    ''' formatted text of the amount boxes, not numbers.
    ''' </summary>
    Private Sub MakeTableProductos()
        Me.dtProductos = New DataTable("dtProductos")
        Me.dtProductos.Clear()
        Dim Col1 As New DataColumn("LIN", GetType(Long))
        Dim Col2 As New DataColumn("CODPRODUCTO", GetType(Integer))
        Dim Col9 As New DataColumn("CODFORMULA", GetType(Integer))
        Dim Col10 As New DataColumn("NUMFORMULA", GetType(String))
        Dim Col3 As New DataColumn("CODIGOBARRA", GetType(String))
        Dim Col4 As New DataColumn("PRODUCTO", GetType(String))
        Dim Col5 As New DataColumn("MEDIDA", GetType(String))
        Dim col6 As New DataColumn("CANTIDAD", GetType(String))
        Dim col7 As New DataColumn("COSTO", GetType(String))

        Dim Col8 As New DataColumn("TOTAL", GetType(String))


        Me.dtProductos.Columns.Add(Col1)
        Me.dtProductos.Columns.Add(Col2)
        Me.dtProductos.Columns.Add(Col9)
        Me.dtProductos.Columns.Add(Col10)
        Me.dtProductos.Columns.Add(Col3)
        Me.dtProductos.Columns.Add(Col4)
        Me.dtProductos.Columns.Add(Col5)
        Me.dtProductos.Columns.Add(col6)
        Me.dtProductos.Columns.Add(col7)
        Me.dtProductos.Columns.Add(Col8)
    End Sub

    ''' <summary>
    ''' Writes the entry controls into dtProductos. With estadoDetalle = 2 it overwrites row linea
    ''' and keeps its LIN; in any other state it appends a row.
    ''' </summary>
    Private Sub MakeDatasetProductos()

        ' Edit mode takes NUMFORMULA from TextBox15, while append mode looks it up in
        ' PRODUCCIONPREMEZCLAFORMULA from CODFORMULA.
        If estadoDetalle = 2 Then

            Me.dtProductos.Rows(linea)("CODPRODUCTO") = Me.TextBox9.Tag
            Me.dtProductos.Rows(linea)("CODFORMULA") = Me.TextBox10.Tag
            Me.dtProductos.Rows(linea)("NUMFORMULA") = Me.TextBox15.Text
            Me.dtProductos.Rows(linea)("CODIGOBARRA") = Me.TextBox9.Text
            Me.dtProductos.Rows(linea)("PRODUCTO") = Me.TextBox10.Text
            Me.dtProductos.Rows(linea)("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON U.CODMEDIDA = P.CODMEDIDA",
                                                                  "P.CODPRODUCTO = " & Val(Me.TextBox9.Tag) & "---", "", EmpCodigo)
            Me.dtProductos.Rows(linea)("CANTIDAD") = Me.TxtMoneda3.Text
            Me.dtProductos.Rows(linea)("COSTO") = Me.TxtMoneda4.Text
            Me.dtProductos.Rows(linea)("TOTAL") = Me.TxtMoneda5.Text

            ' Resets the edit target and returns to append mode, so the next call adds a row
            ' unless edit mode is set again.
            linea = -1
            estadoDetalle = 0
        Else
            ' LIN is 1-based. With 3 rows, i is 4, the new row has index 3 and LIN 4.
            i = Me.dtProductos.Rows.Count + 1

            Me.dtProductos.Rows.Add(Me.dtProductos.NewRow)
            Me.dtProductos.Rows(i - 1)("LIN") = i
            Me.dtProductos.Rows(i - 1)("CODPRODUCTO") = Me.TextBox9.Tag
            Me.dtProductos.Rows(i - 1)("CODFORMULA") = Me.TextBox10.Tag
            Me.dtProductos.Rows(i - 1)("NUMFORMULA") = funcion.Descripcion_Tabla("NUMFORMULA", "PRODUCCIONPREMEZCLAFORMULA",
                                                                      "CODFORMULA= " & Val(Me.TextBox10.Tag) & "---", "", EmpCodigo)
            Me.dtProductos.Rows(i - 1)("CODIGOBARRA") = Me.TextBox9.Text
            Me.dtProductos.Rows(i - 1)("PRODUCTO") = Me.TextBox10.Text
            Me.dtProductos.Rows(i - 1)("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON U.CODMEDIDA = P.CODMEDIDA",
                                                                 "P.CODPRODUCTO = " & Val(Me.TextBox9.Tag) & "---", "", EmpCodigo)

            Me.dtProductos.Rows(i - 1)("CANTIDAD") = Me.TxtMoneda3.Text
            Me.dtProductos.Rows(i - 1)("COSTO") = Me.TxtMoneda4.Text
            Me.dtProductos.Rows(i - 1)("TOTAL") = Me.TxtMoneda5.Text
        End If


        ' CDec throws on empty or non-numeric text. In CargarProductos that exception is caught
        ' and ends the loop.
        TxtMoneda8.TextoSQL(CDec(TxtMoneda3.Text))
        TxtMoneda9.TextoSQL(CDec(TxtMoneda5.Text))

    End Sub

    ''' <summary>
    ''' Defines the grid's visible columns. LIN, CODPRODUCTO and CODFORMULA have no column style, so
    ''' they stay in the table but are hidden. The grid is read-only and cannot be sorted.
    ''' </summary>
    Private Sub MakeStyleProductos()
        ' Hacer el TableStyle
        Dim TableStyle1 As New DataGridTableStyle
        TableStyle1.MappingName = "dtProductos"
        TableStyle1.AlternatingBackColor = Color.LightGray

        TableStyle1.AllowSorting = False
        TableStyle1.ReadOnly = True

        '------------------------num formula-------------------


        Dim column As New DataGridTextBoxColumn
        column.MappingName = "NUMFORMULA"
        column.HeaderText = "Fórmula Nº"
        column.Width = 100
        TableStyle1.GridColumnStyles.Add(column)

        '------------------------codigo barra------------------

        column = New DataGridTextBoxColumn
        column.MappingName = "CODIGOBARRA"
        column.HeaderText = "Producto"
        column.Width = 150
        TableStyle1.GridColumnStyles.Add(column)


        column = New DataGridTextBoxColumn
        column.MappingName = "PRODUCTO"
        column.HeaderText = ""
        ' The description column takes the width left by the fixed columns. For example, a form
        ' 1200 wide gives it 380.
        column.Width = Me.Width - 820
        TableStyle1.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "MEDIDA"
        column.HeaderText = "Medida"
        column.Width = 150
        TableStyle1.GridColumnStyles.Add(column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "CANTIDAD"
        Column.HeaderText = "Cantidad"
        Column.Width = 100

        Column.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "COSTO"
        Column.HeaderText = "Costo"
        Column.Width = 100
        Column.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "TOTAL"
        Column.HeaderText = "Total"
        Column.Width = 100
        Column.Alignment = HorizontalAlignment.Right

        TableStyle1.GridColumnStyles.Add(Column)

        TableStyle1.SelectionBackColor = Color.PaleGreen

        dgProductos.ReadOnly = True


        ' Existing styles are cleared first, because a DataGrid will not accept two table styles
        ' with the same MappingName.
        Me.dgProductos.TableStyles.Clear()
        dgProductos.TableStyles.Add(TableStyle1)

    End Sub

    ''' <summary>
    ''' Checks the entry line, stores it in dtProductos and refreshes the grid, then adds the line's
    ''' raw materials.
    ''' </summary>
    Private Sub AgregarProductos()


        If Me.TextBox9.Text = "" Then
            Mensaje("Ingrese Fórmula", WinPopup1)
            AgregarNuevosProductos()
            Exit Sub
        End If

        ' The comparisons are on the exact text, so only "0" or an empty box is rejected here.
        Select Case Me.TxtMoneda3.Text
            Case "0"
                Mensaje("La cantidad a producir no puede ser cero", WinPopup1)
                Me.TxtMoneda3.Focus()
                Exit Sub
            Case ""
                Mensaje("Ingrese la cantidad a producir", WinPopup1)
                Me.TxtMoneda3.Focus()
                Exit Sub
            Case Else

        End Select

        Select Case Me.TxtMoneda4.Text
            Case "0"
                Mensaje("El producto ingresado no tiene costo", WinPopup1)
                Me.TxtMoneda4.Focus()
                Exit Sub
            Case ""
                Mensaje("El producto ingresado no tiene costo", WinPopup1)
                Me.TxtMoneda4.Focus()
                Exit Sub
            Case Else

        End Select

        MakeDatasetProductos()
        MakeStyleProductos()
        Me.dgProductos.DataSource = dtProductos
        Dim Cell As DataGridCell
        Dim IndiceFila As Integer
        ' The selection moves to the last row, even after an edit of an earlier line.
        IndiceFila = Me.dtProductos.Rows.Count - 1
        Cell = New DataGridCell(IndiceFila, 0)
        Me.dgProductos.CurrentCell = Cell

        AgregarMateriaPrima()

        Me.TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Resets the product entry fields. The Tags are set to "0" so that Val on them gives 0 rather
    ''' than a stale code.
    ''' </summary>
    Private Sub AgregarNuevosProductos()
        Me.TextBox9.Text = "" : Me.TextBox9.Tag = "0"
        Me.TextBox10.Tag = "0" : Me.TextBox10.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        ' Focus goes to product entry while saving is enabled; otherwise it goes to the New
        ' button.
        If cmdGrabar.Enabled = True Then

            Me.TextBox9.Focus()

        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub


End Class
End Namespace
