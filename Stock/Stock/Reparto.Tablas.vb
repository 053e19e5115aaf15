' Loads the pending deliveries into two in-memory tables, one row per sale and one per sale line,
' shows them in two DataGrids and lets the user pick rows and record deliveries. CargaDetalle
' resets both DataSets, has maketables recreate the tables, then copies each record into form
' fields (NUMVENTA, CANTIDAD and so on) that AgregarVenta and AgregarDetalle read, so the tables
' must exist before any row is added. The mouse handlers store the clicked row's number in
' Linea_2, which CargarLinea1 and CargarLinea2 turn back into a row index. Option Compare Text
' makes every string "=" here ignore case, including NumVenta, barcode and "EI" checks.
Option Compare Text
Imports Funcion.Varios
Imports Funcion.Cadena
Imports BD
Namespace stock
Partial Public Class Reparto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums nombre_campo over the rows of nombre_tabla whose two given columns equal the two
    ''' values. The column and table names are joined into the SQL text, while the values go in as
    ''' parameters, with Nothing sent as an empty string.
    ''' </summary>
    Function Validar_Sin_Empresa(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado1 As String, ByVal campo_buscado2 As String, ByVal variable_ingresada As String, ByVal variable_ingresada2 As String) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT SUM (" + nombre_campo + ") as maximo FROM " + nombre_tabla + " where " + campo_buscado1 + " = @valor1 and " + campo_buscado2 + " = @valor2"
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' Both values are bound as parameters, so quotes in them cannot change the statement's
            ' shape.
            cmd.Parameters.AddWithValue("@valor1", If(variable_ingresada, ""))
            cmd.Parameters.AddWithValue("@valor2", If(variable_ingresada2, ""))
            dr = cmd.ExecuteReader
            Try
                ' SUM yields a single row, so one Read positions the reader on the result.
                dr.Read()
                Return dr("maximo")

            Catch ex As Exception
                ' If reading or converting the sum throws, the caller gets 0, which the String
                ' return type turns into "0"; errors from ExecuteReader itself are not caught here
                ' and reach the caller.
                Return 0
            Finally
                dr.Close()
                cnn.Close()
            End Try
        Finally
            ' Still runs when the command or reader fails before the inner block, so the
            ' connection is closed on that path too.
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Both tables are created anew, so any rows from an earlier load are dropped; the DataSets
    ''' must also be new, or Tables.Contains would keep the old table objects.
    ''' </summary>
    Private Sub maketables()
        MakeTableVentas()
        MakeTableDetalle()
    End Sub
    ''' <summary>
    ''' Binds each table to its grid only when it has rows and puts the current cell on the last
    ''' row, column 0; an empty table clears the grid's styles and data source instead.
    ''' </summary>
    Private Sub MostrarDataGrid()

        Dim celda As DataGridCell
        Dim p As Integer

        Try
            'Para mostrar el Data grid venta
            'Llena el DataGRid Ventas
            If dtVentas.Rows.Count <> 0 Then
                DgVentas.DataSource = dsVentas.Tables("dtVentas")
                ' Example: with 4 sales the current cell becomes row 3, the newest one added.
                p = dtVentas.Rows.Count - 1
                celda = New DataGridCell(p, 0)
                DgVentas.CurrentCell = celda
            Else
                DgVentas.TableStyles.Clear()
                DgVentas.DataSource = Nothing
            End If

            'Para mostrar el Data grid detalle
            If dtDetalle.Rows.Count <> 0 Then

                DgDetalle.DataSource = dsDetalle.Tables("dtDetalle")
                p = dtDetalle.Rows.Count - 1
                celda = New DataGridCell(p, 0)
                DgDetalle.CurrentCell = celda
            Else
                DgDetalle.TableStyles.Clear()
                DgDetalle.DataSource = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' All five columns are text, so the running number in "Venta" is stored as a string.
    ''' </summary>
    Private Sub MakeTableVentas()

        '''''''definimos tabla Para mostrar el data grid de venta
        dtVentas = New DataTable("dtVentas")
        dtVentas.Clear()
        Dim pks(1) As DataColumn
        Dim Column1 As New DataColumn("Venta", GetType(System.String))
        Dim Column2 As New DataColumn("TipoComprobante", GetType(System.String))
        Dim Column3 As New DataColumn("NumVenta", GetType(System.String))
        Dim Column4 As New DataColumn("FechaVenta", GetType(System.String))
        Dim Column5 As New DataColumn("Cliente", GetType(System.String))
        dtVentas.Columns.Add(Column1)
        dtVentas.Columns.Add(Column2)
        dtVentas.Columns.Add(Column3)
        dtVentas.Columns.Add(Column4)
        dtVentas.Columns.Add(Column5)

    End Sub
    ''' <summary>
    ''' Columns are added in a different order from their declarations: Venta goes before NumVenta
    ''' and Entregadas before Faltante, giving Detalle, TipoComprobante, Venta, NumVenta,
    ''' CodProducto and so on. Venta and the four quantity columns are typed, so assigning text that
    ''' cannot be converted throws.
    ''' </summary>
    Private Sub MakeTableDetalle()

        'definimos tabla Para mostrar el data grid detalle
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()
        Dim Column1 As New DataColumn("Detalle", GetType(System.String))
        Dim Column2 As New DataColumn("TipoComprobante", GetType(System.String))
        Dim Column3 As New DataColumn("NumVenta", GetType(System.String))
        Dim Column4 As New DataColumn("Venta", GetType(System.Int32))
        Dim Column5 As New DataColumn("CodProducto", GetType(System.String))
        Dim Column6 As New DataColumn("CodigoBarra", GetType(System.String))
        Dim Column7 As New DataColumn("DesProducto", GetType(System.String))
        Dim Column8 As New DataColumn("Cantidad", GetType(System.Decimal))
        Dim Column9 As New DataColumn("Vendidas", GetType(System.Decimal))
        Dim Column11 As New DataColumn("Entregadas", GetType(System.Decimal))
        Dim Column10 As New DataColumn("Faltante", GetType(System.Decimal))
        Dim Column114 As New DataColumn("FechaEntrega", GetType(System.String))
        Dim Column115 As New DataColumn("Estado", GetType(System.String))
        Dim Column113 As New DataColumn("Descripcion", GetType(System.String))
        dtDetalle.Columns.Add(Column1)
        dtDetalle.Columns.Add(Column2)
        dtDetalle.Columns.Add(Column4)
        dtDetalle.Columns.Add(Column3)
        dtDetalle.Columns.Add(Column5)
        dtDetalle.Columns.Add(Column6)
        dtDetalle.Columns.Add(Column7)
        dtDetalle.Columns.Add(Column8)
        dtDetalle.Columns.Add(Column9)
        dtDetalle.Columns.Add(Column11)
        dtDetalle.Columns.Add(Column10)
        dtDetalle.Columns.Add(Column114)
        dtDetalle.Columns.Add(Column115)
        dtDetalle.Columns.Add(Column113)
    End Sub
    ''' <summary>
    ''' Adds one sale header from the form fields and numbers it with its 1-based position.
    ''' </summary>
    Private Sub MakeDatasetVentas()
        ' 1--Agregamos las tablas al Dataset
        If dsVentas.Tables.Contains("dtVentas") = False Then
            ' Only the first call after CargaDetalle attaches the table, because CargaDetalle
            ' creates an empty DataSet each time.
            dsVentas.Tables.Add(dtVentas)
        End If

        'Agregamos una nueva fila
        Dim dr As DataRow

        'en total cantidad asignamos el campo total del data grid
        Dim totcantidad As Integer
        Try

            ' Rows.Add appends, so index totcantidad - 1 is the new row. Example: with 2 rows,
            ' totcantidad is 3, the row lands at index 2 and Venta holds "3".
            totcantidad = dtVentas.Rows.Count + 1
            dr = dtVentas.NewRow()
            dtVentas.Rows.Add(dr)
            dtVentas.Rows(totcantidad - 1)("Venta") = totcantidad
            dtVentas.Rows(totcantidad - 1)("TipoComprobante") = TIPOCOMPROBANTE
            dtVentas.Rows(totcantidad - 1)("NumVenta") = NUMVENTA
            dtVentas.Rows(totcantidad - 1)("FechaVenta") = FECHAVENTA
            dtVentas.Rows(totcantidad - 1)("Cliente") = CLIENTE


        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one detail line from the form fields, numbered in "Detalle" by its 1-based position
    ''' just like MakeDatasetVentas.
    ''' </summary>
    Private Sub MakeDatasetDetalle()

        'Agregamos las tablas al Dataset
        If dsDetalle.Tables.Contains("dtDetalle") = False Then
            dsDetalle.Tables.Add(dtDetalle)
        End If

        'Agregamos una nueva fila
        Dim dr As DataRow

        'en totalcantidad asignamos el campo total del data grid
        Dim totcantidad As Integer

        Try
            totcantidad = dtDetalle.Rows.Count + 1
            dr = dtDetalle.NewRow()
            dtDetalle.Rows.Add(dr)
            ' A value that the typed columns cannot convert throws here and the Catch only shows
            ' it, so the row stays in the table with the fields after the failing one empty.
            dtDetalle.Rows(totcantidad - 1)("Detalle") = totcantidad
            dtDetalle.Rows(totcantidad - 1)("TipoComprobante") = TIPOCOMPROBANTE
            dtDetalle.Rows(totcantidad - 1)("Venta") = CODVENTA
            dtDetalle.Rows(totcantidad - 1)("NumVenta") = NUMVENTA
            dtDetalle.Rows(totcantidad - 1)("CodProducto") = CODPRODUCTO
            dtDetalle.Rows(totcantidad - 1)("CodigoBarra") = CODIGOBARRA
            dtDetalle.Rows(totcantidad - 1)("DesProducto") = DESPRODUCTO
            dtDetalle.Rows(totcantidad - 1)("Cantidad") = CANTIDAD
            ' When cmdGrabar is enabled the row starts with a blank delivery date and state and
            ' Faltante 0; otherwise the values read from the source are kept.
            If cmdGrabar.Enabled = True Then
                dtDetalle.Rows(totcantidad - 1)("FechaEntrega") = ""
                dtDetalle.Rows(totcantidad - 1)("Estado") = ""
                dtDetalle.Rows(totcantidad - 1)("Faltante") = 0
                dtDetalle.Rows(totcantidad - 1)("Vendidas") = CANTVENDIDA
                dtDetalle.Rows(totcantidad - 1)("Entregadas") = CANTENTREGADA
            Else
                dtDetalle.Rows(totcantidad - 1)("FechaEntrega") = FECHAENTREGA
                dtDetalle.Rows(totcantidad - 1)("Estado") = ESTADO
                dtDetalle.Rows(totcantidad - 1)("Vendidas") = CANTVENDIDA
                dtDetalle.Rows(totcantidad - 1)("Entregadas") = CANTENTREGADA
                dtDetalle.Rows(totcantidad - 1)("Faltante") = faltante
            End If
            dtDetalle.Rows(totcantidad - 1)("Descripcion") = ""
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The style's MappingName must equal the table name "dtVentas" for the grid to use these
    ''' columns.
    ''' </summary>
    Private Sub MakeStyleVenta()

        ''' Genera los style Para mostrar los títulos en el data grid Venta
        Dim tsAlbaranes As New DataGridTableStyle
        tsAlbaranes.MappingName = "dtVentas"
        tsAlbaranes.AlternatingBackColor = Color.LightGray
        'Venta
        Dim tcAlbaranesPedido1 As New DataGridTextBoxColumn
        tcAlbaranesPedido1.MappingName = "Venta"
        tcAlbaranesPedido1.HeaderText = "Ventas"
        tcAlbaranesPedido1.Width = 43
        tsAlbaranes.GridColumnStyles.Add(tcAlbaranesPedido1)
        'Tipo
        Dim tcAlbaranesPedido2 As New DataGridTextBoxColumn
        tcAlbaranesPedido2.MappingName = "TipoComprobante"
        tcAlbaranesPedido2.HeaderText = "Tipo"
        tcAlbaranesPedido2.Width = 82
        tsAlbaranes.GridColumnStyles.Add(tcAlbaranesPedido2)
        'Docimuento
        Dim tcAlbaranesPedido3 As New DataGridTextBoxColumn
        tcAlbaranesPedido3.MappingName = "NumVenta"
        tcAlbaranesPedido3.HeaderText = "venta"
        tcAlbaranesPedido3.Width = 98
        tsAlbaranes.GridColumnStyles.Add(tcAlbaranesPedido3)
        'Fecha venta
        Dim tcAlbaranesPedido4 As New DataGridTextBoxColumn
        tcAlbaranesPedido4.MappingName = "FechaVenta"
        tcAlbaranesPedido4.HeaderText = "Fecha"
        tcAlbaranesPedido4.Width = 76
        tsAlbaranes.GridColumnStyles.Add(tcAlbaranesPedido4)
        'cliente
        Dim tcAlbaranesPedido5 As New DataGridTextBoxColumn
        tcAlbaranesPedido5.MappingName = "Cliente"
        tcAlbaranesPedido5.HeaderText = "Cliente"
        ' The four fixed columns take 43+82+98+76 = 299 pixels; Cliente gets the grid width minus
        ' 337, so a 600-pixel grid leaves it 263.
        tcAlbaranesPedido5.Width = Val(DgVentas.Width) - 337
        tsAlbaranes.GridColumnStyles.Add(tcAlbaranesPedido5)
        tsAlbaranes.SelectionBackColor = Color.PaleGreen
        DgVentas.ReadOnly = True
        ' Clearing first lets this run again, since the collection refuses a second style with the
        ' same MappingName.
        DgVentas.TableStyles.Clear()
        DgVentas.TableStyles.Add(tsAlbaranes)
    End Sub
    Private Sub AgregarVenta()

        MakeDatasetVentas()
    End Sub
    Private Sub AgregarDetalle()

        MakeDatasetDetalle()
    End Sub
    Sub LimpiarVenta()

        TextBox7.Text = ""
        TextBox7.Tag = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        TxtMoneda1.Text = ""
    End Sub
    ''' <summary>
    ''' Styles 11 of the table's 14 columns; Venta, CodProducto and Faltante stay hidden, so the
    ''' grid shows Detalle, TipoComprobante, NumVenta, CodigoBarra and so on in that order.
    ''' </summary>
    Private Sub MakeStyleDetalle()

        'Genera los style Para mostrar los títulos en el data grid Detalle

        Dim tsDetalle As New DataGridTableStyle
        tsDetalle.MappingName = "dtDetalle"
        tsDetalle.AlternatingBackColor = Color.LightGray
        'numero
        Dim tcDetalle5 As New DataGridTextBoxColumn
        tcDetalle5.MappingName = "Detalle"
        tcDetalle5.HeaderText = "Nº"
        tcDetalle5.Width = 20
        tsDetalle.GridColumnStyles.Add(tcDetalle5)
        'Tipo
        Dim tcDetalle0 As New DataGridTextBoxColumn
        tcDetalle0.MappingName = "TipoComprobante"
        tcDetalle0.HeaderText = "Tipo"
        tcDetalle0.Width = 40
        tsDetalle.GridColumnStyles.Add(tcDetalle0)
        'Venta
        Dim tcDetalle3 As New DataGridTextBoxColumn
        tcDetalle3.MappingName = "NumVenta"
        tcDetalle3.HeaderText = "Venta"
        tcDetalle3.Width = 50
        tsDetalle.GridColumnStyles.Add(tcDetalle3)
        'Codigo barra (producto)
        Dim tcDetalle4 As New DataGridTextBoxColumn
        tcDetalle4.MappingName = "CodigoBarra"
        tcDetalle4.HeaderText = "Producto"
        tcDetalle4.Width = 70
        tsDetalle.GridColumnStyles.Add(tcDetalle4)
        'Nombre del producto
        Dim tcDetalle2 As New DataGridTextBoxColumn
        tcDetalle2.MappingName = "DesProducto"
        tcDetalle2.HeaderText = "Descripción"
        tcDetalle2.Width = 200
        tsDetalle.GridColumnStyles.Add(tcDetalle2)
        'Cantidad a entregar
        Dim colCantidad As New DataGridTextBoxColumn
        colCantidad.MappingName = "Cantidad"
        colCantidad.HeaderText = "CantEnt"
        colCantidad.Width = 60
        tsDetalle.GridColumnStyles.Add(colCantidad)
        'Cantidad vendidas
        Dim Prov As New DataGridTextBoxColumn
        Prov.MappingName = "Vendidas"
        Prov.HeaderText = "CantVend"
        Prov.Width = 60
        tsDetalle.GridColumnStyles.Add(Prov)
        'Total de articulos entregados
        Dim precioUnit As New DataGridTextBoxColumn
        precioUnit.MappingName = "Entregadas"
        precioUnit.HeaderText = "TotalEnt"
        precioUnit.Width = 60
        tsDetalle.GridColumnStyles.Add(precioUnit)
        'Fecha de entrega
        Dim FeEntrega As New DataGridTextBoxColumn
        FeEntrega.MappingName = "FechaEntrega"
        FeEntrega.HeaderText = "FechaEnt"
        FeEntrega.Width = 80
        tsDetalle.GridColumnStyles.Add(FeEntrega)
        'Estado
        Dim colEstado As New DataGridTextBoxColumn
        colEstado.MappingName = "Estado"
        colEstado.HeaderText = "Estado"
        colEstado.Width = 100
        tsDetalle.GridColumnStyles.Add(colEstado)
        'observacion
        Dim observa As New DataGridTextBoxColumn
        observa.MappingName = "Descripcion"
        observa.HeaderText = "Observación"
        observa.Width = 100
        tsDetalle.GridColumnStyles.Add(observa)
        tsDetalle.SelectionBackColor = Color.PaleGreen

        DgDetalle.ReadOnly = True
        DgDetalle.TableStyles.Clear()
        DgDetalle.TableStyles.Add(tsDetalle)
    End Sub
    ''' <summary>
    ''' Linea_2 holds the clicked row's "Venta" number, and because that number is the row's
    ''' position plus one, Linea_2 - 1 is its index. Example: clicking the third sale gives "3" and
    ''' reads Rows(2).
    ''' </summary>
    Private Sub CargarLinea1()
        Dim i As Integer = 0
        Limpiar_DgVenta()
        Label48.Text = dtVentas.Rows(Linea_2 - 1)("Venta")
        TextBox7.Text = dtVentas.Rows(Linea_2 - 1)("NumVenta")
        TextBox8.Text = dtVentas.Rows(Linea_2 - 1)("TipoComprobante")
        Label9.Text = dtVentas.Rows(Linea_2 - 1)("FechaVenta")
        Label10.Text = dtVentas.Rows(Linea_2 - 1)("Cliente")
        'Busca en el Datagrid Ventas el numero de venta
        'y selecciona sus lineas en el datagrid detalle

        Try

            Dim maximo As Integer = dtDetalle.Rows.Count
            Dim maximoin As Integer = maximo
            ' Clears every previous selection in the detail grid before marking the lines of this
            ' sale.
            For i = 1 To maximoin
                DgDetalle.UnSelect(i - 1)
            Next
            maximo = 0
            i = 0
            maximo = dtDetalle.Rows.Count
            Dim maximoin2 As Integer = maximo
            For i = 1 To maximoin2
                ' DataGrid.Item counts columns in the order of the grid's column styles, so index
                ' 2 is NumVenta as laid out by MakeStyleDetalle; the comparison ignores case.
                If TextBox7.Text = DgDetalle.Item(i - 1, 2) Then
                    DgDetalle.Select(i - 1)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Copies the detail line at index Linea_2 - 1 into the edit controls; any failure returns
    ''' silently, leaving the controls filled up to the line that failed.
    ''' </summary>
    Private Sub CargarLinea2()
        Limpiar_DgDetalle()
        Try
            TextBox12.Text = dtDetalle.Rows(Linea_2 - 1)("TipoComprobante")
            TextBox15.Text = dtDetalle.Rows(Linea_2 - 1)("NumVenta")
            TextBox16.Text = dtDetalle.Rows(Linea_2 - 1)("CodigoBarra")
            ' Both columns are Decimal, so this adds numbers: 2 already delivered plus 3 to
            ' deliver shows 5. Column lookup by name ignores case, so "cantidad" finds Cantidad.
            TxtMoneda5.Text = dtDetalle.Rows(Linea_2 - 1)("Entregadas") + dtDetalle.Rows(Linea_2 - 1)("cantidad")
            TextBox13.Text = dtDetalle.Rows(Linea_2 - 1)("Descripcion")
            ' While the delivery panel GroupBox5 is shown, only the delivery fields are loaded and
            ' focus goes to the amount; otherwise the whole line goes into the read-only labels
            ' and amounts.
            If GroupBox5.Visible = True Then
                TxtMoneda5.Focus()
            Else
                Label11.Text = dtDetalle.Rows(Linea_2 - 1)("TipoComprobante")
                Label12.Text = dtDetalle.Rows(Linea_2 - 1)("NumVenta")
                Label13.Text = dtDetalle.Rows(Linea_2 - 1)("CodigoBarra")
                Label14.Text = dtDetalle.Rows(Linea_2 - 1)("desProducto")
                TxtMoneda1.Text = dtDetalle.Rows(Linea_2 - 1)("Cantidad")
                TxtMoneda1.TextoText(TxtMoneda1.Text)
                TxtMoneda7.Text = dtDetalle.Rows(Linea_2 - 1)("Vendidas")
                TxtMoneda7.TextoText(TxtMoneda7.Text)
                TxtMoneda8.Text = dtDetalle.Rows(Linea_2 - 1)("Entregadas")
                TxtMoneda8.TextoText(TxtMoneda8.Text)
                TxtMoneda4.Text = dtDetalle.Rows(Linea_2 - 1)("Faltante")
                TxtMoneda4.TextoText(TxtMoneda4.Text)
                Label22.Text = dtDetalle.Rows(Linea_2 - 1)("FechaEntrega")
                Label23.Text = dtDetalle.Rows(Linea_2 - 1)("Estado")
                TxtMoneda1.Focus()
            End If
        Catch ex As Exception
            Return
        End Try

    End Sub
    Private Sub DgDetalle_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalle.MouseUp
        ' Row clicks are taken only while cmdGrabar is enabled or shows the modify caption.
        If cmdGrabar.Enabled = True Or cmdGrabar.Text = "&Grabar Mod." Then
            Try
                Try
                    Dim Grilla As DataGrid = sender
                    ' A click outside the rows gives a hit-test row of -1, so Item throws and the
                    ' empty Catch ignores the click.
                    Dim infoAcceso As DataGrid.HitTestInfo = Grilla.HitTest(e.X, e.Y)
                    ' Column 0 is the "Detalle" number, which CargarLinea2 turns back into a row
                    ' index.
                    Linea_2 = DgDetalle.Item(infoAcceso.Row, 0)
                    DgDetalle.Select(infoAcceso.Row)
                    CargarLinea2()
                Catch
                Finally
                End Try
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Records a delivery for the line identified by type, sale number and barcode. The matching
    ''' row gets today's date as dd/MM/yyyy and the observation text; each other row whose Estado is
    ''' not "EI" and whose Faltante is 0 also gets today's date and becomes "EC".
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim maximo As Integer = dtDetalle.Rows.Count
        Dim i As Integer
        TxtMoneda5.Text = 0
        TxtMoneda5.TxtMonedaDecimales = 2
        If TextBox12.Text = "" Then
            Mensaje("Debes ingresar un Nº de Detalle")
        Else
            For i = 1 To maximo
                ' Comparisons use the trimmed box values and ignore case, so "fa" matches "FA";
                ' the matching row's Estado is left unchanged.
                If dtDetalle.Rows(i - 1)("TipoComprobante") = TextBox12.Text.Trim And dtDetalle.Rows(i - 1)("NumVenta") = TextBox15.Text.Trim And dtDetalle.Rows(i - 1)("CodigoBarra") = TextBox16.Text.Trim Then
                    dtDetalle.Rows(i - 1)("FechaEntrega") = Format(Now, "dd/MM/yyyy")
                    dtDetalle.Rows(i - 1)("Descripcion") = TextBox13.Text
                Else
                    ' Not binds tighter than And here, so the test reads (Estado is not "EI") And
                    ' (Faltante = 0).
                    If Not dtDetalle.Rows(i - 1)("Estado") = "EI" And dtDetalle.Rows(i - 1)("Faltante") = 0 Then
                        dtDetalle.Rows(i - 1)("FechaEntrega") = Format(Now, "dd/MM/yyyy")
                        dtDetalle.Rows(i - 1)("Estado") = "EC"
                    End If
                End If
            Next i
        End If
        ' Afterwards the inputs are cleared and the detail panel is swapped back for GroupBox2,
        ' with the same reset Button3_Click does.
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox13.Text = ""
        TxtMoneda5.Text = ""
        GroupBox5.Visible = False
        GroupBox2.Visible = True
        TextBox12.Focus()
    End Sub
    ''' <summary>
    ''' Closes the delivery panel without changing any row.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox13.Text = ""
        TxtMoneda5.Text = ""
        GroupBox5.Visible = False
        GroupBox2.Visible = True
        TextBox12.Focus()
    End Sub
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        Limpiar_DgVenta()
        Limpiar_DgDetalle()

        TextBox8.Focus()
    End Sub
    ''' <summary>
    ''' Rebuilds both tables from the source records: each record adds a detail line, and a sale
    ''' header is added whenever NUMVENTA differs from the previous record's. A sale's records must
    ''' therefore come consecutively: the sequence A, A, B gives 2 headers and 3 lines, but A, B, A
    ''' gives 3 headers.
    ''' </summary>
    Public Sub CargaDetalle()
        'Cargar el Data grid con las ventas pendientes
        Dim nunvtaant As String = ""
        dsVentas = New DataSet
        dsDetalle = New DataSet
        dr2 = sentReparto.Dsdetalle(TextBox4.Tag, Principal.EmpCodigo)
        maketables()
        Try
            While dr2.Read
                NUMVENTA = dr2.Item("NUMVENTA")
                If NUMVENTA <> nunvtaant Then
                    ' The header's type is taken from the source's NUMCOMPROBANTE column.
                    TIPOCOMPROBANTE = dr2.Item("NUMCOMPROBANTE")
                    CLIENTE = dr2.Item("CLIENTE")
                    FECHAVENTA = dr2.Item("FECHAVENTA")
                    AgregarVenta()
                End If
                ' Remembered after the header check so the next record is compared against this
                ' sale.
                nunvtaant = dr2.Item("NUMVENTA")
                If NUMVENTA = dr2.Item("NUMVENTA") Then
                    TIPOCOMPROBANTE = dr2.Item("NUMCOMPROBANTE")
                    CODPRODUCTO = dr2.Item("CODPRODUCTO")
                    CODIGOBARRA = dr2.Item("CODBARRA")
                    DESPRODUCTO = dr2.Item("DESPRODUCTO")
                    ' The quantities pass through the TxtMoneda controls, and the shared fields
                    ' take the controls' text afterwards, so AgregarDetalle receives that text and
                    ' not the raw reader value.
                    TxtMoneda1.Text = dr2.Item("CANTIDAD")
                    TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                    CANTIDAD = TxtMoneda1.Text
                    TxtMoneda7.Text = dr2.Item("FALTANTE")
                    TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                    ' Faltante is taken straight from the record, without going through a control.
                    faltante = dr2.Item("FALTANTE")
                    ESTADO = dr2.Item("ESTADO")
                    FECHAREPARTO = dr2.Item("FECHAREPARTO")
                    FECHAENTREGA = dr2.Item("FECHAENTREGA")
                    TxtMoneda7.Text = dr2.Item("VENDIDAS")
                    TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                    CANTVENDIDA = TxtMoneda7.Text
                    TxtMoneda8.Text = dr2.Item("ENTREGADOS")
                    TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                    CANTENTREGADA = TxtMoneda8.Text
                    AgregarDetalle()
                End If
            End While
        Finally
            ' Closes the reader even when a read throws; errors inside AgregarVenta and
            ' AgregarDetalle are already shown and caught there.
            dr2.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same guard and hit test as DgDetalle_MouseUp; column 0 here is the "Venta" number that
    ''' CargarLinea1 uses to find the header row.
    ''' </summary>
    Private Sub DgVentas_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgVentas.MouseUp
        If cmdGrabar.Enabled = True Or cmdGrabar.Text = "&Grabar Mod." Then
            Try
                Try
                    Dim Grilla As DataGrid = sender
                    Dim infoAcceso As DataGrid.HitTestInfo = Grilla.HitTest(e.X, e.Y)
                    Linea_2 = DgVentas.Item(infoAcceso.Row, 0)
                    DgVentas.Select(infoAcceso.Row)
                    CargarLinea1()
                Catch
                Finally
                End Try
            Finally
            End Try
        End If
    End Sub


End Class
End Namespace
