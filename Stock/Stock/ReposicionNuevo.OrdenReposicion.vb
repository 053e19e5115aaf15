' Loads and edits the detail lines of a stock replenishment order on this form. The two loaders
' fetch detail rows through JalvoTec for the header code typed in TextBox8 and the value in
' TextBox2.Tag. They copy each row into the entry controls, then hand those controls to
' MakeDataSetPositivo or MakeDataSetNegativo and clear them again, so the entry controls act as a
' shared staging area between the query and the tables. MakeTable builds the detReposicion schema.
' The MakeDataSet methods either overwrite the row at Linea or append a row from the same
' controls, depending on EstadoDetalle, and MakeDataStyle maps that table's columns onto dgDetalle
' by name.
Namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the positive grid from scratch by clearing detReposicionPos before querying. Val
    ''' reads the leading digits of TextBox8, so "12abc" gives 12 and empty or non-numeric text
    ''' gives 0.
    ''' </summary>
    Public Sub CargarDetalleOrdenReposicionPos()
        detReposicionPos.Rows.Clear()
        Dim _CodEncabezado As Long = Val(TextBox8.Text)

        Dim dt As DataTable = JalvoTec.DsRecorrerDetalleOrdenReposicionPos(_CodEncabezado, TextBox2.Tag)
        ' Clears the entry controls first, so values left from a manual entry cannot leak into the
        ' first loaded row.
        LimpiarDetalle()
        Dim Cont As Integer
        Try
            For Cont = 0 To dt.Rows.Count - 1
                TextBox6.Tag = dt.Rows(Cont).Item("CODPRODUCTO")
                TextBox6.Text = dt.Rows(Cont).Item("CODIGO")
                TextBox7.Text = dt.Rows(Cont).Item("DESCRIPCION")
                TextBox7.Tag = dt.Rows(Cont).Item("CODMONEDA")
                ' Called once per row, after the product and its CODMONEDA are staged in TextBox6
                ' and TextBox7 and before the amounts are written.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                ' CDec throws InvalidCastException on a DBNull column, which ends the loop early;
                ' the Finally block still binds whatever rows were added before the failure.
                TxtMoneda3.Text = CDec(dt.Rows(Cont).Item("CANTPEDIDO"))
                TxtMoneda4.Text = CDec(dt.Rows(Cont).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dt.Rows(Cont).Item("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(dt.Rows(Cont).Item("COSTOPROMEDIO"))
                ' The subtotal is quantity times last cost, rounded to Candecimales places with
                ' Decimal banker's rounding. For example, 3 × 1.255 = 3.765 becomes 3.76 with 2
                ' decimals, not 3.77.
                TxtMoneda5.Text = Math.Round(CDec(dt.Rows(Cont).Item("CANTPEDIDO")) * CDec(dt.Rows(Cont).Item("COSTOULTIMO")), Candecimales)
                TxtMoneda7.Text = CDec(dt.Rows(Cont).Item("CANTIDADVENTA"))
                TxtMoneda10.Text = CDec(dt.Rows(Cont).Item("PROMCANTIDADVENTA"))
                TxtMoneda9.Text = CDec(dt.Rows(Cont).Item("PROMCANTIDADVENTA"))
                TextBox14.Text = CDec(dt.Rows(Cont).Item("MANEJAVENC"))
                TxtMoneda13.Text = CDec(dt.Rows(Cont).Item("CANTSTOCK"))
                TxtMoneda11.Text = CDec(dt.Rows(Cont).Item("STOCKDIAS"))
                ' Each amount box is passed its own text through TextoSQL, but only after every
                ' raw value for the row has been assigned.
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                ' The staged controls are consumed here and then cleared, so each iteration starts
                ' from empty controls.
                MakeDataSetPositivo()

                LimpiarDetalle()
            Next
        Finally
            ' Style and binding run even if a row fails, because they sit in Finally.
            MakeDataStylePositivo()
            dgDetalle.DataSource = detReposicionPos

            ' With rows present, the current cell moves to the last row in column 0; for 5 rows
            ' that is cell (4, 0). With no rows, styles and data source are removed, so the grid
            ' shows nothing.
            If detReposicionPos.Rows.Count <> 0 Then
                Dim cont2 As Integer = detReposicionPos.Rows.Count - 1
                Dim currcell As New DataGridCell(cont2, 0)
                dgDetalle.CurrentCell = currcell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        ' Focus returns to cmdNuevo whether or not any rows were loaded.
        Me.cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Mirrors CargarDetalleOrdenReposicionPos for detReposicionNeg and dgNegativo. Here CANTSTOCK
    ''' and STOCKDIAS go into the Existencia and _stockDias fields instead of straight into
    ''' TxtMoneda13 and TxtMoneda11, and TxtMoneda9 is not filled.
    ''' </summary>
    Public Sub CargarDetalleOrdenReposicionNeg()
        detReposicionNeg.Rows.Clear()
        Dim _CodEncabezado As Long = Val(TextBox8.Text)

        Dim dt As DataTable = JalvoTec.DsRecorrerDetalleOrdenReposicionNeg(_CodEncabezado, TextBox2.Tag)
        LimpiarDetalle()
        Dim Cont As Integer
        Try
            For Cont = 0 To dt.Rows.Count - 1
                TextBox6.Tag = dt.Rows(Cont).Item("CODPRODUCTO")
                TextBox6.Text = dt.Rows(Cont).Item("CODIGO")
                TextBox7.Text = dt.Rows(Cont).Item("DESCRIPCION")
                TextBox7.Tag = dt.Rows(Cont).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dt.Rows(Cont).Item("CANTPEDIDO"))
                TxtMoneda4.Text = CDec(dt.Rows(Cont).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dt.Rows(Cont).Item("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(dt.Rows(Cont).Item("COSTOPROMEDIO"))
                TxtMoneda5.Text = Math.Round(CDec(dt.Rows(Cont).Item("CANTPEDIDO")) * CDec(dt.Rows(Cont).Item("COSTOULTIMO")), Candecimales)
                TxtMoneda7.Text = CDec(dt.Rows(Cont).Item("CANTIDADVENTA"))
                TxtMoneda10.Text = CDec(dt.Rows(Cont).Item("PROMCANTIDADVENTA"))
                TextBox14.Text = CDec(dt.Rows(Cont).Item("MANEJAVENC"))
                Existencia = CDec(dt.Rows(Cont).Item("CANTSTOCK"))
                ' STOCKDIAS is assigned without a CDec conversion, unlike every other numeric
                ' column here.
                _stockDias = dt.Rows(Cont).Item("STOCKDIAS")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                ' TxtMoneda13 and TxtMoneda11 receive their values only through TextoSQL from the
                ' fields, never through their Text property as in the positive loader.
                TxtMoneda13.TextoSQL(Existencia)
                TxtMoneda11.TextoSQL(_stockDias)
                MakeDataSetNegativo()

                LimpiarDetalle()
            Next
        Finally
            ' As in the positive loader, the grid is styled and bound even when a row fails
            ' partway through.
            MakeDataStyleNegativo()
            dgNegativo.DataSource = detReposicionNeg

            If detReposicionNeg.Rows.Count <> 0 Then
                Dim cont2 As Integer = detReposicionNeg.Rows.Count - 1
                Dim currcell As New DataGridCell(cont2, 0)
                dgNegativo.CurrentCell = currcell
            Else
                dgNegativo.TableStyles.Clear()
                dgNegativo.DataSource = Nothing
            End If
        End Try
        Me.cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Replaces detReposicion with a new, empty table, discarding any rows it held. The columns are
    ''' added in a different order from their declarations, but the grid style maps them by name, so
    ''' display order is set by MakeDataStyle. Amount columns are typed String and hold the
    ''' controls' text as is, while Lin and CodProducto are Long and Eliminar is Boolean.
    ''' </summary>
    Private Sub MakeTable()

        detReposicion = New DataTable("detReposicion")

        Dim ColFormatoLin As New DataColumn("Lin", GetType(Long))
        Dim ColCodigo As New DataColumn("Codigo", GetType(String))
        Dim ColCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim ColDescripcion As New DataColumn("Descripcion", GetType(String))
        ' Rows and the grid style refer to columns by the names given here, not by the local
        ' variable names.
        Dim ColIva As New DataColumn("Cantidad", GetType(String))
        Dim ColGravada5 As New DataColumn("CostoUltimo", GetType(String))
        Dim ColGravada10 As New DataColumn("CostoPromedio", GetType(String))
        Dim ColTotal As New DataColumn("Total", GetType(String))
        'NUEVOS CAMPOS
        Dim ColVencimiento As New DataColumn("vencimiento", GetType(String))
        Dim ColLote As New DataColumn("Lote", GetType(String))
        Dim ColVentaDia As New DataColumn("VentaDia", GetType(String))
        Dim ColTransferencias As New DataColumn("Transferencias", GetType(String))
        Dim ColExistencia As New DataColumn("Existencia", GetType(String))
        Dim ColEliminar As New DataColumn("Eliminar", GetType(Boolean))

        ' Lin is the 1-based line number that the MakeDataSet methods use to address rows.
        detReposicion.Columns.Add(ColFormatoLin)

        detReposicion.Columns.Add(ColDescripcion)
        detReposicion.Columns.Add(ColCodProducto)
        detReposicion.Columns.Add(ColCodigo)
        detReposicion.Columns.Add(ColIva)
        detReposicion.Columns.Add(ColGravada5)
        detReposicion.Columns.Add(ColGravada10)
        detReposicion.Columns.Add(ColTotal)
        detReposicion.Columns.Add(ColVencimiento)
        detReposicion.Columns.Add(ColLote)
        detReposicion.Columns.Add(ColVentaDia)
        detReposicion.Columns.Add(ColTransferencias)
        detReposicion.Columns.Add(ColExistencia)
        detReposicion.Columns.Add(ColEliminar)
    End Sub

    ''' <summary>
    ''' Saves the staged controls into detReposicion, then recalculates totals. EstadoDetalle = 2
    ''' overwrites the existing row at Linea; any other value appends a new row. Unlike MakeDataSet,
    ''' it leaves LineaModificada and EstadoDetalleModificado untouched.
    ''' </summary>
    Private Sub MakeDataSet_VentaTransferencia()

        If EstadoDetalle = 2 Then 'MODIFICAR

            ' Linea is 1-based and must lie between 1 and the row count; Linea 3 writes Rows(2),
            ' and Linea 0 would throw an index error.
            detReposicion.Rows(Linea - 1).Item("Codigo") = TextBox6.Text
            detReposicion.Rows(Linea - 1).Item("Descripcion") = TextBox7.Text

            detReposicion.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text

            detReposicion.Rows(Linea - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows(Linea - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicion.Rows(Linea - 1).Item("Total") = TxtMoneda5.Text
            detReposicion.Rows(Linea - 1).Item("CodProducto") = TextBox6.Tag
            'NUEVOS CAMPPOS
            detReposicion.Rows(Linea - 1).Item("Lote") = TextBox36.Text
            detReposicion.Rows(Linea - 1).Item("vencimiento") = Fecha3.Text
            detReposicion.Rows(Linea - 1).Item("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows(Linea - 1).Item("Transferencias") = TxtMoneda10.Text
            ' Existencia comes from the form field, not from a control, so it holds whatever was
            ' last assigned to that field.
            detReposicion.Rows(Linea - 1).Item("Existencia") = Existencia
            detReposicion.Rows(Linea - 1).Item("Eliminar") = _Elim

            ' Resetting Linea and EstadoDetalle makes the next save append unless edit mode is set
            ' again.
            Linea = 0
            EstadoDetalle = 0 'NUEVO

        Else
            'AGREGAR 
            Dim LinCont As Integer = detReposicion.Rows.Count + 1
            ' Rows.Add puts the new row at the end, so index LinCont - 1 addresses it. With 4
            ' rows, the new row gets Lin 5 and is filled at index 4.
            Dim drNew As DataRow = detReposicion.NewRow

            drNew("Lin") = LinCont
            ' The row is added with only Lin set; its other columns stay DBNull until the
            ' assignments below.
            detReposicion.Rows.Add(drNew)

            detReposicion.Rows(LinCont - 1).Item("Codigo") = TextBox6.Text
            detReposicion.Rows(LinCont - 1).Item("Descripcion") = TextBox7.Text

            detReposicion.Rows(LinCont - 1).Item("Cantidad") = TxtMoneda3.Text

            detReposicion.Rows(LinCont - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows(LinCont - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicion.Rows(LinCont - 1).Item("Total") = TxtMoneda5.Text
            detReposicion.Rows(LinCont - 1).Item("CodProducto") = TextBox6.Tag
            'NUEVOS CAMPPOS
            detReposicion.Rows(LinCont - 1).Item("Lote") = TextBox36.Text
            detReposicion.Rows(LinCont - 1).Item("vencimiento") = Fecha3.Text
            detReposicion.Rows(LinCont - 1).Item("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows(LinCont - 1).Item("Transferencias") = TxtMoneda10.Text
            detReposicion.Rows(LinCont - 1).Item("Existencia") = Existencia
            detReposicion.Rows(LinCont - 1).Item("Eliminar") = _Elim
        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Same save as MakeDataSet_VentaTransferencia, but it also records whether the last save was
    ''' an edit, and which line it touched, before resetting the edit state.
    ''' </summary>
    Private Sub MakeDataSet()

        If EstadoDetalle = 2 Then 'MODIFICAR

            detReposicion.Rows(Linea - 1).Item("Codigo") = TextBox6.Text
            detReposicion.Rows(Linea - 1).Item("Descripcion") = TextBox7.Text

            detReposicion.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text

            detReposicion.Rows(Linea - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows(Linea - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicion.Rows(Linea - 1).Item("Total") = TxtMoneda5.Text
            detReposicion.Rows(Linea - 1).Item("CodProducto") = TextBox6.Tag
            'NUEVOS CAMPOS
            detReposicion.Rows(Linea - 1).Item("Lote") = TextBox36.Text
            detReposicion.Rows(Linea - 1).Item("vencimiento") = Fecha3.Text
            detReposicion.Rows(Linea - 1).Item("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows(Linea - 1).Item("Transferencias") = TxtMoneda10.Text
            detReposicion.Rows(Linea - 1).Item("Existencia") = Existencia
            detReposicion.Rows(Linea - 1).Item("Eliminar") = _Elim

            ' Captured before Linea is zeroed, so LineaModificada keeps the edited line number
            ' after the reset.
            LineaModificada = Linea
            EstadoDetalleModificado = 2

            Linea = 0
            EstadoDetalle = 0 'NUEVO

        Else
            'AGREGAR 
            Dim LinCont As Integer
            LinCont = detReposicion.Rows.Count + 1
            Dim drNew As DataRow = detReposicion.NewRow

            drNew("Lin") = LinCont
            detReposicion.Rows.Add(drNew)

            detReposicion.Rows(LinCont - 1).Item("Codigo") = TextBox6.Text
            detReposicion.Rows(LinCont - 1).Item("Descripcion") = TextBox7.Text

            detReposicion.Rows(LinCont - 1).Item("Cantidad") = TxtMoneda3.Text

            detReposicion.Rows(LinCont - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows(LinCont - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicion.Rows(LinCont - 1).Item("Total") = TxtMoneda5.Text
            detReposicion.Rows(LinCont - 1).Item("CodProducto") = TextBox6.Tag
            'NUEVOS CAMPPOS
            detReposicion.Rows(LinCont - 1).Item("Lote") = TextBox36.Text
            detReposicion.Rows(LinCont - 1).Item("vencimiento") = Fecha3.Text
            detReposicion.Rows(LinCont - 1).Item("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows(LinCont - 1).Item("Transferencias") = TxtMoneda10.Text
            detReposicion.Rows(LinCont - 1).Item("Existencia") = Existencia
            detReposicion.Rows(LinCont - 1).Item("Eliminar") = _Elim

            ' An append clears the modification markers, so they always describe only the most
            ' recent save.
            LineaModificada = 0
            EstadoDetalleModificado = 0
        End If
        MakeTotales()

    End Sub

    ''' <summary>
    ''' Builds the only table style for dgDetalle. Its MappingName must equal the table name set in
    ''' MakeTable, or the style is not applied. Sorting is off, so grid rows stay in table order.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim GridTableStyle1 As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn
        Dim LibroCol As DataGridBoolColumn
        'TableStyle del Grid
        GridTableStyle1.MappingName = "detReposicion"
        GridTableStyle1.AlternatingBackColor = Color.LightGray
        GridTableStyle1.AllowSorting = False

        '1ra.Columna
        TextCol = New DataGridTextBoxColumn
        LibroCol = New DataGridBoolColumn
        With TextCol
            .MappingName = "Lin"
            .HeaderText = "Nº"
            .Width = 50
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        '2da.Columna
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Codigo"
            .HeaderText = "Producto"
            .Width = 100
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Descripcion"
            .HeaderText = ""
            ' The description column takes the form width left over after the fixed columns; a
            ' 1200-pixel form gives 1200 - 970 = 230.
            .Width = Me.Width - 970
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Vencimiento"
            .HeaderText = "Vencimiento"
            .Width = 75
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Lote"
            .HeaderText = "Lote"
            .Width = 70
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Cantidad"
            .HeaderText = "Cantidad."
            .Width = 70
            .Alignment = HorizontalAlignment.Right
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "CostoUltimo"
            .HeaderText = "Costo."
            .Width = 95
            .Alignment = HorizontalAlignment.Right
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "CostoPromedio"
            .HeaderText = "Costo Promedio."
            ' Width 0 hides average cost in the grid while the table still carries it.
            .Width = 0
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Total"
            .HeaderText = "Sub Total."
            .Width = 100
            .Alignment = HorizontalAlignment.Right
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "VentaDia"
            .HeaderText = "Ventas Dia"
            .Width = 70
            .Alignment = HorizontalAlignment.Right
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "TRANSFERENCIAS"
            .HeaderText = "Transferencias"
            .Width = 70
            .Alignment = HorizontalAlignment.Right
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Existencia"
            .HeaderText = "Exist."
            .Width = 70
            .Alignment = HorizontalAlignment.Right
        End With
        GridTableStyle1.GridColumnStyles.Add(TextCol)

        LibroCol = New DataGridBoolColumn
        With LibroCol
            .MappingName = "Eliminar"
            .HeaderText = "Eliminar"
            .Width = 70
            .Alignment = HorizontalAlignment.Center
            ' The check box is display-only; together with the read-only grid, all changes go
            ' through the entry controls and MakeDataSet.
            .ReadOnly = True
        End With
        GridTableStyle1.GridColumnStyles.Add(LibroCol)

        GridTableStyle1.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        ' Clearing first is needed because adding a second style with the same MappingName throws
        ' ArgumentException on repeated calls.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(GridTableStyle1)
    End Sub

    ''' <summary>
    ''' Starts a new entry by emptying the staged controls and focusing the product code box; it
    ''' does not change EstadoDetalle or Linea.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        LimpiarDetalle()
        Me.TextBox6.Focus()
    End Sub

End Class
End Namespace
