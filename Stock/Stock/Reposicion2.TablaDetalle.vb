' Loads a stock replenishment detail from the database into an in-memory DataTable, shows it in a
' DataGrid, and moves lines between that table and the form's entry controls. MakeTable creates
' the table schema. CargarDetalle fills the entry controls one source row at a time and hands each
' row to MakeDataSet, which appends or overwrites a table row and recalculates totals;
' MakeDataStyle defines how the grid shows the columns. The entry controls act as a shared buffer:
' CargarLinea copies a table row back into them and sets EstadoDetalle to 2, with Linea as the
' 1-based row, so the next MakeDataSet call overwrites that row instead of adding one. MakeTable
' must have run before CargarDetalle, which clears the existing rows.
Imports System.Data.SqlClient
Imports Reportes
Imports JalvoTec.Reposicion

Namespace Stock
Partial Public Class Reposicion2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the grid from the detail selected by TextBox8's number and TextBox2's Tag, using
    ''' the entry controls as a staging area for each fetched row.
    ''' </summary>
    Public Sub CargarDetalle()


        Dim DatosDetalle As DataTable
        ' Needs detReposicion already built by MakeTable; clearing only the rows keeps the schema
        ' the grid style maps to.
        detReposicion.Rows.Clear()
        ' Val returns 0 for blank or non-numeric text, so an empty TextBox8 queries with 0.
        DatosDetalle = JalvoTec.DsRecorrerDetalle(Val(TextBox8.Text), TextBox2.Tag)
        LimpiarDetalle()
        ' There is a Finally but no Catch, so a row that fails to convert stops the loop and the
        ' exception propagates. The grid is still restyled and bound to whatever rows were added
        ' before the failure.
        Try

            Dim Cantfila As Integer


            ' Each source row is written into the entry controls as if typed, then copied into a
            ' table row by MakeDataSet; with zero rows the loop is skipped and the Finally unbinds
            ' the grid.
            For Cantfila = 0 To DatosDetalle.Rows.Count - 1
                ' The product key goes in the Tag and the visible code in the Text; MakeDataSet
                ' stores both.
                TextBox6.Tag = DatosDetalle.Rows(Cantfila)("CODPRODUCTO")

                TextBox6.Text = DatosDetalle.Rows(Cantfila)("CODIGO")

                TextBox7.Text = DatosDetalle.Rows(Cantfila)("DESCRIPCION")
                TextBox7.Tag = DatosDetalle.Rows(Cantfila)("CODMONEDA")
                Fecha3.Text = DatosDetalle.Rows(Cantfila)("VENCIMIENTO")
                TextBox36.Text = DatosDetalle.Rows(Cantfila)("LOTE")
                ''=================================================
                DecimalCotizacionProducto()
                ' These two calls run once per row, after the product and currency fields are set
                ' and before the amounts are written.
                CotizacionMonedaProducto()

                TxtMoneda3.Text = CDec(DatosDetalle.Rows(Cantfila)("CANTIDAD"))
                TxtMoneda4.Text = CDec(DatosDetalle.Rows(Cantfila)("COSTOULTIMO"))
                ' The last cost is written to two boxes, but only TxtMoneda4 is copied into the
                ' table row.
                TxtMoneda18.Text = CDec(DatosDetalle.Rows(Cantfila)("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(DatosDetalle.Rows(Cantfila)("COSTOPROMEDIO"))
                ' The subtotal is quantity times last cost, rounded to Candecimales places with
                ' Math.Round's default round-half-to-even. For example, 5 × 0.125 = 0.625 gives
                ' 0.62 with 2 decimals.
                TxtMoneda5.Text = System.Math.Round((CDec(DatosDetalle.Rows(Cantfila)("CANTIDAD")) * CDec(DatosDetalle.Rows(Cantfila)("COSTOULTIMO"))), Candecimales)

                TxtMoneda7.Text = CDec(DatosDetalle.Rows(Cantfila)("VENTADIA"))
                ' Transfers always start at 0 for rows loaded from the database.
                TxtMoneda10.Text = 0
                ' Each amount box is passed its own text through TextoSQL, so the text MakeDataSet
                ' stores is what the control produces from it.
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)

                ' Appends a new row unless EstadoDetalle is 2. In that case the first row
                ' overwrites line Linea instead, and the call resets the flag to 0 so later rows
                ' append. Totals are recalculated on every call.
                Call MakeDataSet()
                ' Clears the controls so the next row starts blank and the form ends with empty
                ' entry fields.
                LimpiarDetalle()
            Next
        Finally
            ' Runs even when the loop threw, so the grid always gets a fresh style and binding.
            Call MakeDataStyle()
            dgDetalle.DataSource = detReposicion
            ' With no rows, the styles are removed and the grid is unbound so it shows nothing.
            If detReposicion.Rows.Count = 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            Else
                Dim Ult As Integer
                Dim Fila As New DataGridCell
                ' Selects the last row's first column. For example, with 5 rows the current cell
                ' becomes (4, 0).
                Ult = detReposicion.Rows.Count - 1
                Fila = New DataGridCell(Ult, 0)
                dgDetalle.CurrentCell = Fila
            End If

        End Try
        cmdNuevo.Focus()

    End Sub
    ''' <summary>
    ''' Defines the detail schema. Amounts are String columns because they hold the entry controls'
    ''' text; only Lin and CodProducto are Long, and Eliminar is Boolean.
    ''' </summary>
    Private Sub MakeTable()
        Dim TableNs As DataColumn
        Dim cantidad As DataColumn
        Dim CostoUltimo As DataColumn
        Dim CostoPromedio As DataColumn
        Dim total As DataColumn
        Dim FechaVencimiento As DataColumn

        Dim CodProducto As DataColumn
        Dim Descripcion As DataColumn
        Dim codigo As DataColumn
        Dim lote As DataColumn
        Dim ventaDia As DataColumn
        Dim transferencias As DataColumn
        Dim Existencia As DataColumn
        Dim Eliminar As DataColumn
        Dim stockDias As DataColumn


        ' The table name must match the MappingName set in MakeDataStyle, or the grid ignores that
        ' style.
        detReposicion = New DataTable("detReposicion")


        TableNs = New DataColumn("Lin", GetType(Long))
        codigo = New DataColumn("Codigo", GetType(String))
        CodProducto = New DataColumn("CodProducto", GetType(Long))
        Descripcion = New DataColumn("Descripcion", GetType(String))
        cantidad = New DataColumn("Cantidad", GetType(String))
        CostoUltimo = New DataColumn("CostoUltimo", GetType(String))
        CostoPromedio = New DataColumn("CostoPromedio", GetType(String))
        total = New DataColumn("Total", GetType(String))
        FechaVencimiento = New DataColumn("vencimiento", GetType(String))

        lote = New DataColumn("Lote", GetType(String))
        ventaDia = New DataColumn("VentaDia", GetType(String))
        transferencias = New DataColumn("Transferencias", GetType(String))
        Existencia = New DataColumn("Existencia", GetType(String))
        Eliminar = New DataColumn("Eliminar", GetType(Boolean))

        stockDias = New DataColumn("StockDias", GetType(String))

        ' The add order sets the table's column order only; the grid's column order comes from
        ' MakeDataStyle.
        detReposicion.Columns.Add(TableNs)
        detReposicion.Columns.Add(Descripcion)
        detReposicion.Columns.Add(CodProducto)
        detReposicion.Columns.Add(codigo)
        detReposicion.Columns.Add(cantidad)
        detReposicion.Columns.Add(CostoUltimo)
        detReposicion.Columns.Add(CostoPromedio)
        detReposicion.Columns.Add(total)
        detReposicion.Columns.Add(FechaVencimiento)
        detReposicion.Columns.Add(lote)
        detReposicion.Columns.Add(ventaDia)
        detReposicion.Columns.Add(transferencias)
        detReposicion.Columns.Add(Existencia)
        detReposicion.Columns.Add(stockDias)
        detReposicion.Columns.Add(Eliminar)
    End Sub

    ''' <summary>
    ''' Copies the entry controls into the table the same way MakeDataSet does, but leaves
    ''' LineaModificada and EstadoDetalleModificado untouched.
    ''' </summary>
    Private Sub MakeDataSet_VentaTransferencia()  'ESTE YA EXISTE SE CAMBIO EN EL AGREGADAR AGRG012
        ' EstadoDetalle 2 means line Linea (1-based), loaded by CargarLinea, is being edited.
        If EstadoDetalle = 2 Then
            detReposicion.Rows(Linea - 1)("Codigo") = TextBox6.Text
            detReposicion.Rows(Linea - 1)("Descripcion") = TextBox7.Text
            detReposicion.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detReposicion.Rows(Linea - 1)("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows(Linea - 1)("CostoPromedio") = TxtMoneda8.Text

            detReposicion.Rows(Linea - 1)("Total") = TxtMoneda5.Text
            detReposicion.Rows(Linea - 1)("CodProducto") = TextBox6.Tag
            detReposicion.Rows(Linea - 1)("Lote") = TextBox36.Text
            detReposicion.Rows(Linea - 1)("vencimiento") = Fecha3.Text
            detReposicion.Rows(Linea - 1)("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows(Linea - 1)("Transferencias") = TxtMoneda10.Text
            ' Existencia, _Elim and stockDias come from form fields rather than entry controls.
            detReposicion.Rows(Linea - 1)("Existencia") = Existencia
            detReposicion.Rows(Linea - 1)("Eliminar") = _Elim
            detReposicion.Rows(Linea - 1)("StockDias") = stockDias

            ' Resetting the edit state makes the next call append.
            Linea = 0
            EstadoDetalle = 0

        Else

            '------------Agregar  Detalle a productos 91  ------------------------------
            Dim LineaNro As Integer
            Dim fila As DataRow
            ' Lin is the row count plus one, and Add puts the row at the end, so index LineaNro -
            ' 1 is the new row. For example, 3 rows give Lin 4 at index 3.
            LineaNro = detReposicion.Rows.Count + 1
            fila = detReposicion.NewRow
            fila("Lin") = LineaNro
            detReposicion.Rows.Add(fila)

            detReposicion.Rows(LineaNro - 1)("Codigo") = TextBox6.Text
            detReposicion.Rows(LineaNro - 1)("Descripcion") = TextBox7.Text
            detReposicion.Rows(LineaNro - 1)("Cantidad") = TxtMoneda3.Text
            detReposicion.Rows(LineaNro - 1)("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows(LineaNro - 1)("CostoPromedio") = TxtMoneda8.Text

            detReposicion.Rows(LineaNro - 1)("Total") = TxtMoneda5.Text
            detReposicion.Rows(LineaNro - 1)("CodProducto") = TextBox6.Tag
            detReposicion.Rows(LineaNro - 1)("Lote") = TextBox36.Text

            detReposicion.Rows(LineaNro - 1)("vencimiento") = Fecha3.Text
            detReposicion.Rows(LineaNro - 1)("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows(LineaNro - 1)("Transferencias") = TxtMoneda10.Text
            detReposicion.Rows(LineaNro - 1)("Existencia") = Existencia
            detReposicion.Rows(LineaNro - 1)("Eliminar") = _Elim
            detReposicion.Rows(LineaNro - 1)("StockDias") = stockDias

            '--------------------------------------------------------------------------------


        End If
        ' Totals are recalculated after every insert or overwrite.
        Call MakeTotales()

    End Sub
    ''' <summary>
    ''' Copies the entry controls into the table, overwriting line Linea when EstadoDetalle is 2 and
    ''' appending otherwise. It also records which line was last edited.
    ''' </summary>
    Private Sub MakeDataSet() 'ESTE YA EXISTE SE CAMBIO EN EL AGREGADR 
        If EstadoDetalle = 2 Then
            detReposicion.Rows(Linea - 1)("Codigo") = TextBox6.Text
            detReposicion.Rows(Linea - 1)("Descripcion") = TextBox7.Text
            detReposicion.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detReposicion.Rows(Linea - 1)("StockDias") = stockDias
            detReposicion.Rows(Linea - 1)("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows(Linea - 1)("CostoPromedio") = TxtMoneda8.Text
            detReposicion.Rows(Linea - 1)("Total") = TxtMoneda5.Text
            detReposicion.Rows(Linea - 1)("CodProducto") = TextBox6.Tag
            detReposicion.Rows(Linea - 1)("Lote") = TextBox36.Text
            detReposicion.Rows(Linea - 1)("vencimiento") = Fecha3.Text
            detReposicion.Rows(Linea - 1)("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows(Linea - 1)("Transferencias") = TxtMoneda10.Text
            detReposicion.Rows(Linea - 1)("Existencia") = Existencia
            detReposicion.Rows(Linea - 1)("Eliminar") = _Elim
            detReposicion.Rows(Linea - 1)("StockDias") = stockDias


            ' Keeps the edited line number and state after Linea and EstadoDetalle are cleared
            ' just below.
            LineaModificada = Linea
            EstadoDetalleModificado = 2

            Linea = 0
            EstadoDetalle = 0

        Else
            '------------Agregar  Detalle a productos 91  ------------------------------
            Dim LineaNro As Integer
            Dim fila As DataRow
            ' Same numbering as the append branch above: Lin equals the new row count, and the row
            ' lands at index LineaNro - 1.
            LineaNro = detReposicion.Rows.Count + 1
            fila = detReposicion.NewRow
            fila("Lin") = LineaNro
            detReposicion.Rows.Add(fila)

            detReposicion.Rows(LineaNro - 1)("Codigo") = TextBox6.Text
            detReposicion.Rows(LineaNro - 1)("Descripcion") = TextBox7.Text
            detReposicion.Rows(LineaNro - 1)("Cantidad") = TxtMoneda3.Text
            detReposicion.Rows(LineaNro - 1)("StockDias") = stockDias

            detReposicion.Rows(LineaNro - 1)("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows(LineaNro - 1)("CostoPromedio") = TxtMoneda8.Text
            detReposicion.Rows(LineaNro - 1)("Total") = TxtMoneda5.Text
            detReposicion.Rows(LineaNro - 1)("CodProducto") = TextBox6.Tag
            detReposicion.Rows(LineaNro - 1)("Lote") = TextBox36.Text

            detReposicion.Rows(LineaNro - 1)("vencimiento") = Fecha3.Text
            detReposicion.Rows(LineaNro - 1)("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows(LineaNro - 1)("Transferencias") = TxtMoneda10.Text
            detReposicion.Rows(LineaNro - 1)("Existencia") = Existencia
            detReposicion.Rows(LineaNro - 1)("Eliminar") = _Elim
            detReposicion.Rows(LineaNro - 1)("StockDias") = stockDias
            ' An append clears the last-edited markers.
            LineaModificada = 0
            EstadoDetalleModificado = 0


        End If
        ' Totals are recalculated after every insert or overwrite.
        Call MakeTotales()

    End Sub
    ''' <summary>
    ''' Builds the grid's single table style; only columns given a style here are shown, so
    ''' CodProducto stays hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ColStyleCheck As DataGridBoolColumn
        Dim ColStyle As DataGridTextBoxColumn

        Dim dgTab As New DataGridTableStyle
        ' Must equal the DataTable name set in MakeTable.
        dgTab.MappingName = "detReposicion"

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''''''''propiedades DE LAS COLUMNAS'''''''''''''''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        dgTab.AlternatingBackColor = Color.LightGray

        ' With sorting off, the displayed order stays the table's insertion order.
        dgTab.AllowSorting = False

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''COLUMNAS
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        'NRO de FILA Lin
        ColStyle = New DataGridTextBoxColumn
        ColStyleCheck = New DataGridBoolColumn
        ColStyle.MappingName = "Lin"
        ColStyle.HeaderText = "Nº"
        ColStyle.Width = 50
        dgTab.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Codigo"
        ColStyle.HeaderText = "Producto"
        ColStyle.Width = 100
        dgTab.GridColumnStyles.Add(ColStyle)

        'DESCRIPCION
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Descripcion"
        ' The description column is shown without a header.
        ColStyle.HeaderText = ""
        ColStyle.Width = 350
        dgTab.GridColumnStyles.Add(ColStyle)


        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Vencimiento"
        ColStyle.HeaderText = "Vencimiento"
        ColStyle.Width = 75
        dgTab.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Lote"
        ColStyle.HeaderText = "Lote"
        ColStyle.Width = 70
        dgTab.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Cantidad"
        ColStyle.HeaderText = "Cantidad."
        ColStyle.Width = 70
        ColStyle.Alignment = HorizontalAlignment.Right
        dgTab.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "CostoUltimo"
        ColStyle.HeaderText = "Costo."
        ColStyle.Width = 95
        ColStyle.Alignment = HorizontalAlignment.Right
        dgTab.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "CostoPromedio"
        ColStyle.HeaderText = "Costo Promedio."
        ' A width of 0 hides the average cost while its value stays in the table for CargarLinea.
        ColStyle.Width = 0
        dgTab.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Total"
        ColStyle.HeaderText = "Sub Total."
        ColStyle.Width = 100
        ColStyle.Alignment = HorizontalAlignment.Right
        dgTab.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "VentaDia"
        ColStyle.HeaderText = "Ventas Dia"
        ColStyle.Width = 70
        ColStyle.Alignment = HorizontalAlignment.Right
        dgTab.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "TRANSFERENCIAS"
        ColStyle.HeaderText = "Transf."
        ColStyle.Width = 70
        ColStyle.Alignment = HorizontalAlignment.Right
        dgTab.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Existencia"
        ColStyle.HeaderText = "Exist."
        ColStyle.Width = 70
        ColStyle.Alignment = HorizontalAlignment.Right
        dgTab.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "StockDias"
        ColStyle.HeaderText = "Stk Dias"
        ColStyle.Width = 60
        ColStyle.Alignment = HorizontalAlignment.Right
        dgTab.GridColumnStyles.Add(ColStyle)

        ' Eliminar is shown as a read-only checkbox.
        ColStyleCheck = New DataGridBoolColumn
        ColStyleCheck.MappingName = "Eliminar"
        ColStyleCheck.HeaderText = "Eliminar"
        ColStyleCheck.Width = 60
        ColStyleCheck.Alignment = HorizontalAlignment.Center
        ColStyleCheck.ReadOnly = True
        dgTab.GridColumnStyles.Add(ColStyleCheck)

        dgTab.SelectionBackColor = Color.PaleGreen
        ' The whole grid is read-only; lines change only through the entry controls and
        ' MakeDataSet.
        dgDetalle.ReadOnly = True

        ' CargarDetalle calls this on every load, and the grid rejects a second style with the
        ' same MappingName, so the old one is removed first.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dgTab)
    End Sub


    ''' <summary>
    ''' Clears the entry controls for a new line and puts focus on the product code, leaving
    ''' EstadoDetalle as it is.
    ''' </summary>
    Public Sub agregarNuevoDetalle()

        LimpiarDetalle()
        TextBox6.Focus()


    End Sub
    ''' <summary>
    ''' Copies table row Linea back into the entry controls for editing; Linea must be between 1 and
    ''' the row count.
    ''' </summary>
    Private Sub CargarLinea()
        'Saco los datos de la grillas que se selecciono
        TextBox6.Text = detReposicion.Rows(Linea - 1)("Codigo")
        TextBox6.Tag = detReposicion.Rows(Linea - 1)("CodProducto")
        TextBox7.Text = detReposicion.Rows(Linea - 1)("Descripcion")
        ' DataRow lookup by name falls back to a case-insensitive match, so "LOTE" finds the Lote
        ' column.
        TextBox36.Text = detReposicion.Rows(Linea - 1)("LOTE")
        Fecha3.Text = detReposicion.Rows(Linea - 1)("VENCIMIENTO")

        Dim cantidad As Decimal
        Dim costoUltimo As Decimal
        Dim costoPromedio As Decimal
        Dim total As Decimal
        Dim ventaDia As Decimal
        Dim transferencia As Decimal

        ' The String columns are converted to Decimal here; text that does not parse as a number
        ' in the current culture throws InvalidCastException.
        cantidad = detReposicion.Rows(Linea - 1)("Cantidad")
        ' The form field cantidadVenta1 keeps the line's quantity as loaded.
        cantidadVenta1 = detReposicion.Rows(Linea - 1)("Cantidad")

        costoUltimo = detReposicion.Rows(Linea - 1)("CostoUltimo")
        costoPromedio = detReposicion.Rows(Linea - 1)("CostoPromedio")
        total = detReposicion.Rows(Linea - 1)("Total")
        ventaDia = detReposicion.Rows(Linea - 1)("VentaDia")
        transferencia = detReposicion.Rows(Linea - 1)("Transferencias")

        Existencia = detReposicion.Rows(Linea - 1)("Existencia")

        TxtMoneda3.TextoSQL(cantidad)
        TxtMoneda4.TextoSQL(costoUltimo)
        TxtMoneda5.TextoSQL(total)
        TxtMoneda8.TextoSQL(costoPromedio)
        TxtMoneda7.TextoSQL(ventaDia)

        TxtMoneda10.TextoSQL(transferencia)

        ' Writes TxtMoneda3 a second time with the same quantity value.
        TxtMoneda3.TextoSQL(cantidadVenta1)

        Call CargarExistencia()


        ' Existence and totals are refreshed for the loaded line before the edit state is set.
        MakeTotales()
        TextBox6.Focus()
        ' Set last so the next MakeDataSet overwrites this line instead of appending.
        EstadoDetalle = 2
    End Sub

#Region " Windows Form Designer generated code "


#End Region

End Class
End Namespace
