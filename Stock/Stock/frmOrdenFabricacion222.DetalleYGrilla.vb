' Builds and refreshes the detail grids of this form and handles keyboard entry for its header
' fields. A size row is read from fifteen TxtMoneda boxes into DetcurvaTalle by
' MakeDataSetCurvaTalle, styled by MakeDataStyleCurvaTalle and bound to dgDetalle; the path starts
' at Volcar1 or at the "linea" command in txtFocus. Detail lines live in detAjustes, which
' MakeTable creates and which has to exist before any method here reads it. Linea holds the
' 1-based selected line (0 for none) and EstadoDetalle the edit mode (0 after an append or delete,
' 2 while a loaded line is edited); these methods share both.
Imports System.data.sqlClient
Imports Funcion.FuncionCadena
Namespace Stock
Partial Public Class FrmOrdenfabricacion222
    Inherits Form

    ''' <summary>
    ''' Reloads the detail for the number typed in TextBox1 and recomputes the cost boxes once per
    ''' returned row.
    ''' </summary>
    Sub CargarDetalle()
        detAjustes.Rows.Clear()
        Dim Tbl As DataTable
        ' Val gives 0 for a blank or non-numeric entry, so an empty TextBox1 queries number 0
        ' rather than throwing.
        Tbl = sentOrdenFabricacion222.DsRecorrerDetalle(CLng(Val(TextBox1.Text)))
        limpiarDetalle()
        Try
            Dim dlinea As Integer
            For dlinea = 0 To Tbl.Rows.Count - 1
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda4.Text = CDec(Tbl.Rows(dlinea).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(Tbl.Rows(dlinea).Item("COSTOULTIMO"))
                ' Quantity times average cost, rounded to Candecimales places with Decimal
                ' half-to-even rounding: 2.5 × 10.25 = 25.625 becomes 25.62 with 2 places, not
                ' 25.63.
                TxtMoneda6.Text = Math.Round(CDec(Tbl.Rows(dlinea).Item("CANTIDADAJUSTE")) * CDec(Tbl.Rows(dlinea).Item("COSTOPROMEDIO")), Candecimales)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                ' Called after every row as well as once before the loop, so each row starts from
                ' the state limpiarDetalle leaves.
                limpiarDetalle()
            Next
        Finally
            ' The Finally block runs even when a CDec on a null column throws, so the grid is
            ' still restyled and rebound; the exception then propagates to the caller.
            MakeDataStyleCurvaTalle()
            dgDetalle.DataSource = detAjustes
            ' With rows, the cursor goes to the last row, first column; with none, styles and
            ' DataSource are cleared so the grid shows nothing.
            If detAjustes.Rows.Count <> 0 Then
                Dim x As New DataGridCell(detAjustes.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = x
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        ' Reached only when the loop ends without an exception.
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Recreates detAjustes from scratch, dropping any earlier rows. Only Lin is numeric; Cantidad
    ''' and the rest are strings, so MakeTotales converts Cantidad on every read.
    ''' </summary>
    Private Sub MakeTable()
        detAjustes = New DataTable("detAjustes")
        Dim dtc0 As New DataColumn("Lin", GetType(System.Int64))
        Dim dtc1 As New DataColumn("Descripcion", GetType(System.String))
        Dim dtc2 As New DataColumn("Cantidad", GetType(System.String))
        Dim dtc3 As New DataColumn("Actual", GetType(System.String))
        Dim dtc4 As New DataColumn("Actualu", GetType(System.String))
        Dim dtc6 As New DataColumn("Utilizados", GetType(System.String))
        Dim dtc7 As New DataColumn("Talle", GetType(System.String))
        Dim dtc9 As New DataColumn("DesTalle", GetType(System.String))
        Dim DataColumn2 As New DataColumn("NUMCOLOR", GetType(System.String))
        detAjustes.Columns.Add(dtc0)
        detAjustes.Columns.Add(dtc1)
        detAjustes.Columns.Add(dtc2)
        detAjustes.Columns.Add(dtc3)
        ' Columns are added in a different order from their declarations: NUMCOLOR lands at index
        ' 4 between Actual and Actualu, and Utilizados follows Talle. Code reading by index
        ' depends on this added order.
        detAjustes.Columns.Add(DataColumn2)
        detAjustes.Columns.Add(dtc4)
        detAjustes.Columns.Add(dtc7)
        detAjustes.Columns.Add(dtc6)
        detAjustes.Columns.Add(dtc9)
    End Sub
    ''' <summary>
    ''' Appends one row to DetcurvaTalle with Lin one past the current count: 3 existing rows give
    ''' Lin 4, written at index 3 because Rows.Add puts the new row last. DetcurvaTalle must already
    ''' have Lin and TALLE1 to TALLE15 columns, or Item throws.
    ''' </summary>
    Private Sub MakeDataSetCurvaTalle()
        Dim dtRows As DataRow
        Dim Lin As Integer
        Lin = DetcurvaTalle.Rows.Count + 1
        dtRows = DetcurvaTalle.NewRow()
        dtRows("Lin") = Lin
        DetcurvaTalle.Rows.Add(dtRows)
        ' The box-to-size mapping is not in numeric order (TALLE7 from TxtMoneda13, TALLE10 from
        ' TxtMoneda20, TALLE13 from TxtMoneda22); keep these pairs when renaming boxes, since
        ' dgDetalle_MouseUp shows the same columns in Label8 to Label31.
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE1") = TxtMoneda3.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE2") = TxtMoneda7.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE3") = TxtMoneda8.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE4") = TxtMoneda9.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE5") = TxtMoneda10.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE6") = TxtMoneda11.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE7") = TxtMoneda13.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE8") = TxtMoneda14.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE9") = TxtMoneda16.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE10") = TxtMoneda20.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE11") = TxtMoneda17.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE12") = TxtMoneda19.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE13") = TxtMoneda22.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE14") = TxtMoneda21.Text
        DetcurvaTalle.Rows(Lin - 1).Item("TALLE15") = TxtMoneda23.Text
        Lin = 0
        EstadoDetalle = 0
    End Sub
    ''' <summary>
    ''' Makes dgDetalle read-only with a hidden Lin column and fifteen TALLE columns 65 pixels wide.
    ''' A DataGrid applies a table style only to a bound table whose TableName equals MappingName,
    ''' so this style takes effect only for a table named "DetcurvaTalle"; any other table gets
    ''' default columns.
    ''' </summary>
    Sub MakeDataStyleCurvaTalle()
        Dim CtsStyle As New DataGridTableStyle
        Dim cCol As DataGridTextBoxColumn
        CtsStyle.MappingName = "DetcurvaTalle"
        CtsStyle.AlternatingBackColor = Color.LightGray
        CtsStyle.AllowSorting = False

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "Lin"
        cCol.HeaderText = ""
        ' Width 0 hides Lin but keeps it as grid column 0, so TALLE1 sits at index 1, which the
        ' MouseUp handler relies on.
        cCol.Width = 0
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE1"
        cCol.HeaderText = "Talle1"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE2"
        cCol.HeaderText = "Talle2"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE3"
        cCol.HeaderText = "Talle3"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE4"
        cCol.HeaderText = "Talle4"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE5"
        cCol.HeaderText = "Talle5"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE6"
        cCol.HeaderText = "Talle6"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE7"
        cCol.HeaderText = "Talle7"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE8"
        cCol.HeaderText = "Talle8"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE9"
        cCol.HeaderText = "Talle9"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE10"
        cCol.HeaderText = "Talle10"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE11"
        cCol.HeaderText = "Talle11"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE12"
        cCol.HeaderText = "Talle12"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE13"
        cCol.HeaderText = "Talle13"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE14"
        cCol.HeaderText = "Talle14"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TALLE15"
        cCol.HeaderText = "Talle15"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        CtsStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first matters because adding a second style with the same MappingName throws
        ' ArgumentException; it also removes the style set by MakeDataStyleColorTela, since both
        ' target dgDetalle.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(CtsStyle)
    End Sub
    ''' <summary>
    ''' Styles DataGrid1 for a table named "dtProduccion": Lin hidden, COLOR read-only and the
    ''' fifteen TALLE columns writable.
    ''' </summary>
    Sub MakeDataStylePropuestaProduccion()
        Dim CtsStyle As New DataGridTableStyle
        Dim cCol As DataGridTextBoxColumn
        CtsStyle.MappingName = "dtProduccion"
        CtsStyle.AlternatingBackColor = Color.LightGray
        CtsStyle.AllowSorting = False

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "Lin"
        cCol.HeaderText = ""
        cCol.Width = 0
        cCol.ReadOnly = True
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "COLOR"
        cCol.HeaderText = "COLOR"
        cCol.Width = 65
        cCol.ReadOnly = True
        CtsStyle.GridColumnStyles.Add(cCol)

        Dim ary() As String = {"TALLE1", "TALLE2", "TALLE3", "TALLE4", "TALLE5", "TALLE6", "TALLE7", "TALLE8", "TALLE9", "TALLE10", "TALLE11", "TALLE12", "TALLE13", "TALLE14", "TALLE15"}
        ' dlinea counts up alongside the array, so headers read Talle1 to Talle15 in the same
        ' order as the mapping names; reorder both together.
        Dim dlinea As Integer = 1
        For Each MyG As String In ary
            cCol = New DataGridTextBoxColumn
            cCol.MappingName = MyG
            cCol.HeaderText = "Talle" & dlinea.ToString
            cCol.Width = 65
            cCol.ReadOnly = False
            CtsStyle.GridColumnStyles.Add(cCol)
            dlinea = dlinea + 1
        Next

        CtsStyle.SelectionBackColor = Color.PaleGreen
        ' The grid-level ReadOnly must be False too, or the per-column ReadOnly False has no
        ' effect.
        DataGrid1.ReadOnly = False
        DataGrid1.AllowNavigation = True
        DataGrid1.TableStyles.Clear()
        DataGrid1.TableStyles.Add(CtsStyle)
    End Sub
    ''' <summary>
    ''' Replaces dgDetalle's style with one for a table named "dt1". Headers differ from mapping
    ''' names ("Nro color" is headed colortela, ActualDif is headed Diferencia), so find a column by
    ''' MappingName when changing it.
    ''' </summary>
    Sub MakeDataStyleColorTela()
        Dim CtsStyle As New DataGridTableStyle
        Dim cCol As DataGridTextBoxColumn
        CtsStyle.MappingName = "dt1"
        CtsStyle.AlternatingBackColor = Color.LightGray
        CtsStyle.AllowSorting = False

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "colortela"
        cCol.HeaderText = ""
        cCol.Width = 0
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "TELA"
        cCol.HeaderText = "tagtela"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "Nro color"
        cCol.HeaderText = "colortela"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "Descripcion"
        cCol.HeaderText = "descripcion"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "Actual"
        cCol.HeaderText = "actual"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "Utilizados"
        cCol.HeaderText = "utilizados"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        cCol = New DataGridTextBoxColumn
        cCol.MappingName = "ActualDif"
        cCol.HeaderText = "Diferencia"
        cCol.Width = 65
        CtsStyle.GridColumnStyles.Add(cCol)

        CtsStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(CtsStyle)
    End Sub
    Sub agregarNuevoDetalle()
        limpiarDetalle()
    End Sub
    ''' <summary>
    ''' Loads line Linea (1-based, so row Linea - 1) from its Costo, UltimoCosto and Total fields,
    ''' recomputes the quantity total and sets EstadoDetalle to 2, the mode in which agregarDetalle
    ''' looks only at that line. Linea 0 would index row -1 and throw.
    ''' </summary>
    Private Sub CargarLinea()

        TxtMoneda4.TextoSQL(CDec(detAjustes.Rows(Linea - 1).Item("Costo")))
        TxtMoneda18.TextoSQL(CDec(detAjustes.Rows(Linea - 1).Item("UltimoCosto")))
        TxtMoneda6.TextoSQL(CDec(detAjustes.Rows(Linea - 1).Item("Total")))
        MakeTotales()
        EstadoDetalle = 2

    End Sub
    Private Sub CargarDescripcionColor()


    End Sub

    ''' <summary>
    ''' Appends the current size entries as a new DetcurvaTalle row, restyles dgDetalle and binds
    ''' it.
    ''' </summary>
    Sub agregarDetalle()

        Dim max As Long
        max = detAjustes.Rows.Count()

        For i As Long = 1 To max
            ' In mode 2 only the row numbered Linea passes; with Linea 3, only i = 3 goes on.
            If EstadoDetalle = 2 And i <> Linea Then
                Continue For
            End If
            If EstadoDetalle = 0 Then


            End If
        Next

        ' MakeDataSetCurvaTalle reads the TxtMoneda boxes, so it has to run before limpiarDetalle;
        ' it also resets EstadoDetalle to 0.
        MakeDataSetCurvaTalle()
        MakeDataStyleCurvaTalle()

        limpiarDetalle()


        ' The append just done leaves at least one row, so the grid is bound and the cursor goes
        ' to the newest row.
        If DetcurvaTalle.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = DetcurvaTalle
            Dim x As New DataGridCell(DetcurvaTalle.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = x
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected line after confirmation, then renumbers and retotals. With Linea 0 only
    ''' the grid refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then

            If MsgBox("¿Desea eliminar este detalle?", vbQuestion + vbYesNo, "Ajuste") = vbNo Then


                ' Answering No only removes the highlight from the current row; the line and Linea
                ' stay as they were.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)

            Else

                Dim ds As New DataSet
                Dim i As Integer

                i = Linea - 1
                Linea = 0   'se pone cero para evitar conflictos en el momento de borrado de detalle.
                Try
                    ' A bad index falls into the Catch and shows a message; renumbering and totals
                    ' still run afterwards.
                    detAjustes.Rows(i).Delete()

                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                For i = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(i).Item("Lin") = i + 1
                Next

                EstadoDetalle = 0
                MakeTotales()

            End If
            limpiarDetalle()
        End If
        ' Same rebinding rule as CargarDetalle: last row selected, or grid emptied when no rows
        ' remain.
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            Dim x As New DataGridCell(detAjustes.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = x
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Copies grid columns 1 to 15 of the clicked row into the labels, selects the row and enables
    ''' cmdSiguiente. Indexes follow the active table style; under the size style, column 1 is
    ''' TALLE1 and column 15 is TALLE15.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try

            Dim myDataGrid As DataGrid
            myDataGrid = sender
            ' A click on no row gives Row -1, so the first Item call throws into the empty Catch
            ' and no label, selection or button changes. Under a style with fewer columns, the
            ' first index past the end throws, leaving earlier labels updated and the row
            ' unselected.
            Dim myHitTest As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)

            Label8.Text = dgDetalle.Item(myHitTest.Row, 1)
            Label10.Text = dgDetalle.Item(myHitTest.Row, 2)
            Label11.Text = dgDetalle.Item(myHitTest.Row, 3)
            Label14.Text = dgDetalle.Item(myHitTest.Row, 4)
            Label15.Text = dgDetalle.Item(myHitTest.Row, 5)
            Label20.Text = dgDetalle.Item(myHitTest.Row, 6)
            Label21.Text = dgDetalle.Item(myHitTest.Row, 7)

            Label22.Text = dgDetalle.Item(myHitTest.Row, 8)
            Label23.Text = dgDetalle.Item(myHitTest.Row, 9)
            Label24.Text = dgDetalle.Item(myHitTest.Row, 10)
            Label25.Text = dgDetalle.Item(myHitTest.Row, 11)
            Label26.Text = dgDetalle.Item(myHitTest.Row, 12)
            Label27.Text = dgDetalle.Item(myHitTest.Row, 13)
            Label30.Text = dgDetalle.Item(myHitTest.Row, 14)
            Label31.Text = dgDetalle.Item(myHitTest.Row, 15)

            dgDetalle.Select(myHitTest.Row)

            cmdSiguiente.Enabled = True

            TxtMoneda3.Focus()

        Catch
        Finally


        End Try
    End Sub
    ''' <summary>
    ''' While cmdGrabar is enabled, scrolling leaves focus alone; otherwise focus moves to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then

            Exit Sub

        End If

        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Sums Cantidad over detAjustes into TxtMoneda12. Each string goes through VB's
    ''' string-to-Decimal conversion: "2" and "3.5" give 5.5 where the period is the decimal sign,
    ''' and a blank or non-numeric value throws InvalidCastException here. With no rows the total
    ''' stays 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Total As Decimal
        Dim totN1 As Decimal
        Dim i As Integer
        For i = 1 To detAjustes.Rows.Count()
            totN1 = detAjustes.Rows(i - 1).Item("Cantidad")
            Total = Total + totN1
        Next
        TxtMoneda12.Text = Total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub
    ''' <summary>
    ''' txtFocus.Text acts as a command. "linea" is first rewritten to "agregarNuevoDetalle()" and
    ''' appends a row through agregarDetalle; the second test then matches the rewritten text, so
    ''' the same focus event also runs agregarNuevoDetalle. Text already equal to
    ''' "agregarNuevoDetalle()" runs only the second step, and "nolimpiar" runs neither.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
        End If

        If txtFocus.Text = "nolimpiar" Then

        End If
    End Sub

    ''' <summary>
    ''' F9 opens the product lookup. With no Handles clause, this runs only where it is attached
    ''' with AddHandler.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If


    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar1.Click

    End Sub

    Private Sub TxtMoneda18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda18.TextChanged

    End Sub

    ''' <summary>
    ''' Same append-and-show path as the "linea" command, without the agregarNuevoDetalle call that
    ''' follows it there.
    ''' </summary>
    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click
        agregarDetalle()
    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged

    End Sub

    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click

    End Sub

    Private Sub WinPopup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinPopup1.Load

    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda15.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TxtMoneda19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub txtFocus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to TextBox3. An asterisk (code 42) opens the LINEA lookup instead of being
    ''' typed; unless the lookup leaves Campo_clave_tablas at "0", its key goes to Tag, its number
    ''' to Text and its description to Label2.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then

            TextBox3.Focus()

        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas

            End If
            ' Set whether or not a value was chosen, so the asterisk never reaches the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated


        ' Tag is tested after validacion_codigo_tabla_dependiente has run on TextBox2, and it is
        ' the key in Tag, not the visible text, that decides: Val of an empty Tag is 0, so the
        ' message shows and focus returns.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo), WinPopup1)
        If Val(TextBox2.Tag) = 0 Then
            Mensaje("Tejido no válido", WinPopup1)
            TextBox2.Focus()
        Else

        End If
    End Sub

    ''' <summary>
    ''' Up keeps focus on TextBox2; Down skips TextBox3 and goes to TextBox6.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()

        End Select
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub Label15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same lookup pattern on MODELO, filling Tag, Text and Label7; Enter moves to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then

            TxtMoneda1.Focus()

        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MODELO", "DESMODELO", "CODMODELO", "NUMMODELO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down step between TextBox2, TextBox6 and TxtMoneda1.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter moves to TextBox7, and Handled keeps the Enter out of the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then

            TextBox7.Focus()
            e.Handled = True


        End If

    End Sub

    ''' <summary>
    ''' Only letters and Backspace reach the box; digits, spaces and punctuation are swallowed.
    ''' Enter is swallowed too but still moves focus to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If (Char.IsLetter(e.KeyChar)) Or (Asc(e.KeyChar) = Keys.Back) Then

            e.Handled = False

        Else

            e.Handled = True

        End If
        If KeyAscii = 13 Then

            TxtMoneda1.Focus()

        End If
        If KeyAscii = 0 Then

            e.Handled = True

        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Accepts only digits (codes 48 to 57), Backspace (8) and Enter (13); a '.' (46) or '-' (45)
    ''' is dropped, so typing yields whole numbers. Pasted text does not pass through KeyPress.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If (KeyAscii < 48 Or KeyAscii > 57) And (KeyAscii <> 8) And (KeyAscii <> 13) Then
            e.Handled = True
        Else
            ' Enter moves to TxtMoneda5 without reaching the box.
            If KeyAscii = 13 Then
                TxtMoneda5.Focus()
                e.Handled = True
            Else

            End If

        End If

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Trim makes a spaces-only entry count as empty; the message shows and focus returns to
        ' TextBox3.
        If TextBox3.Text.Trim = "" Then

            MsgBox("Debe ingresar el MODELO", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Atención")
            TextBox3.Focus()

        Else

        End If
    End Sub
End Class
End Namespace
