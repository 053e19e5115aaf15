' Builds two editable production-proposal grids and wires keyboard navigation between the form's
' entry fields. MakeDataSetPropuestaProduccion refills DetcolorTela from the fifteen color text
' boxes. CargarPropuestaProduccion (DataGrid1, with fabric tag) and CargarPropuestaProduccionShop
' (DataGrid2, color only) each call it and then build their table from the size columns of
' DetcurvaTalle plus one row per color. Each table is built only when it is Nothing or has no
' columns, so later calls keep the rows already in it. The key handlers move focus forward on
' Enter or Down and backward on Up through fixed chains of fields.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class FrmOrdenfabricacion222
    Inherits System.Windows.Forms.Form

#Region "DataSet"

    ''' <summary>
    ''' Fills and binds dtProduccion, then brings Panel4 to the front whether or not the grid was
    ''' bound.
    ''' </summary>
    Private Sub CargarPropuestaProduccion()

        ' DetcolorTela must be refreshed first because the color rows below are read from it.
        MakeDataSetPropuestaProduccion()

        ' Skipped once dtProduccion has columns, so rows already typed survive repeated calls
        ' while color changes made after the first build are not added.
        If dtProduccion Is Nothing OrElse dtProduccion.Columns.Count = 0 Then
            dtProduccion = New DataTable
            dtProduccion.Columns.Add("TAGTELA", GetType(String))
            dtProduccion.Columns.Add("COLOR", GetType(String))
            ' Each DetcurvaTalle column except "Lin" becomes a string column, so curve columns
            ' Lin, S, M, L give TAGTELA, COLOR, S, M, L.
            For Each Col As DataColumn In DetcurvaTalle.Columns
                If Col.ColumnName <> "Lin" Then
                    dtProduccion.Columns.Add(Col.ColumnName, GetType(String))
                End If
            Next

            ' The header row exists only when the curve has rows, which is why
            ' DataGrid1_CurrentCellChanged checks the same count before locking row 0.
            If DetcurvaTalle.Rows.Count > 0 Then

                Dim DrC1 As DataRow = dtProduccion.NewRow
                DrC1("COLOR") = "COLOR"
                For Each Col As DataColumn In dtProduccion.Columns
                    ' Copies the first curve row's values as text under matching column names; the
                    ' "Lin" column has no counterpart and is never read.
                    If Col.ColumnName <> "COLOR" And Col.ColumnName <> "TAGTELA" Then DrC1(Col.ColumnName) = DetcurvaTalle.Rows(0)(Col.ColumnName).ToString
                Next
                dtProduccion.Rows.Add(DrC1)

            End If

            ' One editable row per color follows the header, so three filled color boxes and a
            ' curve give four rows.
            For x As Integer = 0 To DetcolorTela.Rows.Count - 1


                Dim DrP As DataRow = dtProduccion.NewRow
                DrP("COLOR") = DetcolorTela.Rows(x)("COLOR")
                DrP("TAGTELA") = DetcolorTela.Rows(x)("TAGTELA")
                For Each Col As DataColumn In dtProduccion.Columns
                    ' Size cells start as empty strings, not DBNull, so the grid shows blank text
                    ' cells ready for quantities.
                    If Col.ColumnName <> "COLOR" And Col.ColumnName <> "TAGTELA" Then DrP(Col.ColumnName) = ""
                Next
                dtProduccion.Rows.Add(DrP)

            Next

        End If

        ' Binding needs both a visible grid and a non-empty TextBox1; otherwise only the grid's
        ' styles and source are cleared and dtProduccion keeps its data for the next call.
        If DataGrid1.Visible AndAlso TextBox1.Text <> "" Then

            MakeDataStylePropuestaProduccion()

            DataGrid1.DataSource = dtProduccion
            DataGrid1.ReadOnly = False
            DataGrid1.AllowNavigation = True
            ' Places the cursor on the last color row in column 0, e.g. row 3 with a header and
            ' three colors, away from the locked header.
            DataGrid1.CurrentCell = New DataGridCell(dtProduccion.Rows.Count - 1, 0)
        Else
            DataGrid1.TableStyles.Clear()
            DataGrid1.DataSource = Nothing
        End If

        Panel4.BringToFront()

    End Sub

    ''' <summary>
    ''' Same construction as CargarPropuestaProduccion but without the TAGTELA column, using dtShop,
    ''' DataGrid2 and Panel5.
    ''' </summary>
    Private Sub CargarPropuestaProduccionShop()

        MakeDataSetPropuestaProduccion()

        ' As with dtProduccion, dtShop is built only once and then reused as it stands.
        If dtShop Is Nothing OrElse dtShop.Columns.Count = 0 Then
            dtShop = New DataTable
            dtShop.Columns.Add("COLOR", GetType(String))
            For Each Col As DataColumn In DetcurvaTalle.Columns
                If Col.ColumnName <> "Lin" Then
                    dtShop.Columns.Add(Col.ColumnName, GetType(String))
                End If
            Next

            If DetcurvaTalle.Rows.Count > 0 Then

                Dim DrC1 As DataRow = dtShop.NewRow
                DrC1("COLOR") = "COLOR"
                For Each Col As DataColumn In dtShop.Columns
                    ' With no TAGTELA column here, every column except COLOR takes its header
                    ' value from the first curve row.
                    If Col.ColumnName <> "COLOR" Then DrC1(Col.ColumnName) = DetcurvaTalle.Rows(0)(Col.ColumnName).ToString
                Next
                dtShop.Rows.Add(DrC1)

            End If

            For x As Integer = 0 To DetcolorTela.Rows.Count - 1


                Dim DrP As DataRow = dtShop.NewRow
                DrP("COLOR") = DetcolorTela.Rows(x)("COLOR")
                For Each Col As DataColumn In dtShop.Columns
                    If Col.ColumnName <> "COLOR" Then DrP(Col.ColumnName) = ""
                Next
                dtShop.Rows.Add(DrP)

            Next

        End If

        ' Reuses the same style builder as DataGrid1 before binding dtShop.
        If DataGrid2.Visible AndAlso TextBox1.Text <> "" Then

            MakeDataStylePropuestaProduccion()

            DataGrid2.DataSource = dtShop
            DataGrid2.ReadOnly = False
            DataGrid2.AllowNavigation = True
            ' Puts the cursor on the last row, the most recently added color.
            DataGrid2.CurrentCell = New DataGridCell(dtShop.Rows.Count - 1, 0)
        Else
            DataGrid2.TableStyles.Clear()
            DataGrid2.DataSource = Nothing
        End If

        Panel5.BringToFront()

    End Sub

    ''' <summary>
    ''' Rebuilds DetcolorTela from scratch on each call so it always mirrors the current text boxes.
    ''' </summary>
    Private Sub MakeDataSetPropuestaProduccion()

        DetcolorTela.Clear()

        ' The array order fixes the row order of the colors in both grids.
        Dim TextBoxColor() As TextBox = {TextBox5, TextBox9, TextBox10, TextBox12, TextBox13, TextBox14, TextBox15, TextBox16, TextBox17, TextBox18, TextBox19, TextBox20, TextBox21, TextBox22, TextBox23}

        For Each TextBoxColors As TextBox In TextBoxColor
            ' Empty boxes are skipped, so a gap between filled boxes adds no blank row.
            If TextBoxColors.Text <> "" Then
                Dim DrC1 As DataRow = DetcolorTela.NewRow
                DrC1("COLOR") = TextBoxColors.Text
                ' The box's Tag supplies the fabric tag that CargarPropuestaProduccion copies into
                ' TAGTELA.
                DrC1("TAGTELA") = TextBoxColors.Tag
                DetcolorTela.Rows.Add(DrC1)
            End If
        Next

    End Sub

    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        ' The source is Nothing after a load cleared the grid, and then there is no row to test.
        If DataGrid1.DataSource Is Nothing Then Exit Sub

        Dim RowNumber As Integer = DataGrid1.CurrentCell.RowNumber
        ' Row 0 holds the locked header of sizes when DetcurvaTalle has rows. The grid is read-only
        ' while the cursor is on that header and editable on any other row.
        If RowNumber = 0 AndAlso DetcurvaTalle.Rows.Count > 0 Then
            DataGrid1.ReadOnly = True
        Else
            DataGrid1.ReadOnly = False
        End If
    End Sub

#End Region

#Region "KeyPress"
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TxtMoneda5_TextChanged_3(sender As System.Object, e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
   
#End Region

#Region "KEY_DOWN"
    ''' <summary>
    ''' Arrow keys walk the chain TxtMoneda1, TxtMoneda5, TxtMoneda69, TxtMoneda70, TxtMoneda71,
    ''' TxtMoneda72, TextBox11; Up moves back one step and Down moves forward one.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda69.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter (character code 13) moves forward exactly as Down does, so both keys follow the
        ' same chain.
        If ascii = 13 Then TxtMoneda69.Focus()
    End Sub

    Private Sub TxtMoneda69_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda69.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TxtMoneda70.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda69_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda69.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter advances to the next field in the chain, matching this field's Down key.
        If ascii = 13 Then TxtMoneda70.Focus()
    End Sub

    Private Sub TxtMoneda70_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda70.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda69.Focus()
            Case Keys.Down
                TxtMoneda71.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda70_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda70.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter advances to TxtMoneda71, the same target as Down.
        If ascii = 13 Then TxtMoneda71.Focus()
    End Sub

    Private Sub TxtMoneda71_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda71.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda70.Focus()
            Case Keys.Down
                TxtMoneda72.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda72_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMoneda72.TextChanged

    End Sub

    Private Sub TxtMoneda71_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMoneda71.TextChanged

    End Sub

    Private Sub TxtMoneda71_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda71.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter advances to TxtMoneda72, the same target as Down.
        If ascii = 13 Then TxtMoneda72.Focus()
    End Sub

    Private Sub TxtMoneda72_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda72.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda71.Focus()
            Case Keys.Down
                ' Down from the last amount field leaves the chain for TextBox11.
                Me.TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox5_TextChanged_1(sender As System.Object, e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox25_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox25.TextChanged

    End Sub

    Private Sub TxtMoneda72_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda72.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter from the last field in the chain also leaves for TextBox11.
        If ascii = 13 Then TextBox11.Focus()
    End Sub

    Private Sub TextBox9_TextChanged_1(sender As System.Object, e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox26_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox26.TextChanged

    End Sub

    Private Sub TextBox25_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' TextBox25 through TextBox32 send Enter to amount fields three numbers apart:
        ' TxtMoneda24, 27, 30, 33, 36, 39, 42, 45.
        If ascii = 13 Then TxtMoneda24.Focus()
    End Sub

    Private Sub TextBox27_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox27.TextChanged

    End Sub

    Private Sub TextBox26_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter moves to TxtMoneda27, three after TextBox25's target.
        If ascii = 13 Then TxtMoneda27.Focus()
    End Sub

    Private Sub TextBox12_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TextBox28_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox28.TextChanged

    End Sub

    Private Sub TextBox27_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter moves to TxtMoneda30 in the same step-of-three sequence.
        If ascii = 13 Then TxtMoneda30.Focus()
    End Sub

    Private Sub TextBox13_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox29_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox29.TextChanged

    End Sub

    Private Sub TextBox28_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter moves to TxtMoneda33.
        If ascii = 13 Then TxtMoneda33.Focus()
    End Sub

    Private Sub TextBox14_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    Private Sub TextBox30_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox30.TextChanged

    End Sub

    Private Sub TextBox29_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter moves to TxtMoneda36.
        If ascii = 13 Then TxtMoneda36.Focus()
    End Sub

    Private Sub TextBox15_TextChanged_1(sender As System.Object, e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox31_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox31.TextChanged

    End Sub

    Private Sub TextBox30_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter moves to TxtMoneda39.
        If ascii = 13 Then TxtMoneda39.Focus()
    End Sub

    Private Sub TextBox16_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    Private Sub TextBox32_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox32.TextChanged

    End Sub

    Private Sub TextBox31_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter moves to TxtMoneda42.
        If ascii = 13 Then TxtMoneda42.Focus()
    End Sub

    Private Sub TextBox32_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' Enter moves to TxtMoneda45, the last target of this sequence.
        If ascii = 13 Then TxtMoneda45.Focus()
    End Sub

    Private Sub TextBox24_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox24.TextChanged

    End Sub

    Private Sub TextBox10_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

    End Sub
#End Region
End Class
End Namespace
