' Manages the product-detail grid of a production formula form. It loads a formula's products from
' the database into the detProducto table, lets the user pick a row by mouse into the editor
' fields, and deletes rows. detProducto is shared state. LineaProducto holds the 1-based line of
' the row picked in the grid, with 0 meaning none, and deletion relies on it. After each change
' the grid is rebound and the cursor moved to the last row, or the grid is cleared when the table
' is empty. It also loads the company's default currency into its fields.
Imports BD
Namespace Stock
Partial Public Class FormulaProduccionFabrica
    Inherits System.Windows.Forms.Form

#Region "detalle Producto"

    Private Sub EliminarDetalleProducto()
        Dim PosiPro As Integer
        If LineaProducto <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fórmula") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                ' LineaProducto is 1-based and the table index is 0-based; it is reset to 0 so no
                ' line stays selected.
                PosiPro = LineaProducto - 1
                LineaProducto = 0

                Try
                    detProducto.Rows(PosiPro).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)

                End Try

                Dim i As Integer
                For i = 0 To detProducto.Rows.Count - 1
                    detProducto.Rows(i)("Lin") = i + 1
                Next

                EstadoDetalle = 0

                MakeTotalesProducto()

            Else
                Me.dgDetalleProducto.UnSelect(dgDetalleProducto.CurrentRowIndex)
                TextBox1.Focus()
            End If
            limpiarDetalleProducto()
        End If

        ' A non-zero row count counts as True; the cursor goes to the last row, index 1 after the
        ' example above. With no rows the grid is unbound and its styles dropped.
        If detProducto.Rows.Count Then
            dgDetalleProducto.DataSource = detProducto
            Dim mUltFila As System.Windows.Forms.DataGridCell
            Dim mdgTxtFormula As Integer
            mdgTxtFormula = detProducto.Rows.Count - 1
            mUltFila = New System.Windows.Forms.DataGridCell(mdgTxtFormula, 0)

            dgDetalleProducto.CurrentCell = mUltFila

        Else
            dgDetalleProducto.TableStyles.Clear()
            dgDetalleProducto.DataSource = Nothing

        End If

        TextBox1.Focus()

    End Sub

    Private Sub dgDetalleProducto_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalleProducto.MouseUp
        ' Rows can only be picked while saving is enabled; otherwise focus moves to the new
        ' button.
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        Dim grid As DataGrid
        Dim hti As DataGrid.HitTestInfo


        Try
            grid = CType(sender, DataGrid)
            hti = grid.HitTest(e.X, e.Y)


            ' Column 0 of the hit row holds the line number, which CargarLineaProducto uses to
            ' find the table row. Any error from the hit test or lookup, such as a click outside
            ' the rows, is silently ignored.
            LineaProducto = dgDetalleProducto.Item(hti.Row, 0)
            dgDetalleProducto.Select(hti.Row)

            CargarLineaProducto()

        Catch

        Finally

        End Try

    End Sub

    Private Sub dgDetalleproducto_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalleProducto.Scroll
        If Me.cmdGrabar.Enabled = True Then
            TextBox1.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    Private Sub CargarLineaProducto()
        ' Tag carries the product key, while Text shows the Codigo column to the user.
        TextBox1.Text = detProducto.Rows(LineaProducto - 1).Item("Codigo")
        TextBox1.Tag = detProducto.Rows(LineaProducto - 1).Item("CodProducto")

        TextBox3.Text = detProducto.Rows(LineaProducto - 1).Item("Descripcion")
        ' The yield goes through CDec before formatting, so a non-numeric value throws here.
        TxtMoneda7.TextoSQL(CStr(CDec(detProducto.Rows(LineaProducto - 1).Item("Rendimiento"))))
        MakeTotalesProducto()

        TextBox1.Focus()

        EstadoDetalleProducto = 2
    End Sub

    Public Sub CargarDetalleProductos()
        Dim i As Integer
        detProducto.Rows.Clear()
        ' Val turns a non-numeric formula number into 0.
        Dim dtProducto As DataTable = sentFormula.DsRecorrerDetalleProductosFabrica(Val(Me.Textbox4.Text))
        limpiarDetalleProducto()

        Try
            ' Each fetched row is placed in the editor controls before MakeDataSetProducto is
            ' called, and the editors are cleared before the next row.
            For i = 0 To dtProducto.Rows.Count - 1
                TextBox1.Tag = dtProducto.Rows(i).Item("CODPRODUCTO")
                TextBox1.Text = dtProducto.Rows(i).Item("CODIGOBARRA")
                TextBox3.Text = dtProducto.Rows(i).Item("DESPRODUCTO")
                TxtMoneda7.Text = CStr(CDec(dtProducto.Rows(i).Item("RENDIMIENTO")))
                TxtMoneda7.TextoSQL(CStr(CDec(TxtMoneda7.Text)))
                MakeDataSetProducto()
                limpiarDetalleProducto()
            Next

        Finally
            ' Runs even if a row fails to load, so the grid always ends bound to the rows added so
            ' far, with the last one current.
            MakeDataStyleProducto()
            dgDetalleProducto.DataSource = detProducto
            If detProducto.Rows.Count Then
                Dim mUltFila As System.Windows.Forms.DataGridCell
                Dim mdgTxtFormula As Integer
                mdgTxtFormula = detProducto.Rows.Count - 1
                mUltFila = New System.Windows.Forms.DataGridCell(mdgTxtFormula, 0)

                dgDetalleProducto.CurrentCell = mUltFila

            Else
                dgDetalleProducto.TableStyles.Clear()
                dgDetalleProducto.DataSource = Nothing

            End If
        End Try

        Me.cmdNuevo.Focus()
    End Sub

#End Region
#Region "MenuPopup"

#End Region

    Private Sub MonedaPredeterminada()
        Try
            ' The first row of the returned table is taken as the company's default currency, and
            ' MonedaCotizacion is called once its fields are filled.
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox6.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox6.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label7.Text = dtMoneda.Rows(0)("DESMONEDA")
            MonedaCotizacion()

        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally

        End Try


    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Volcar1_Click(sender As Object, e As EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub Borrar1_Click(sender As Object, e As EventArgs) Handles Borrar1.Click

    End Sub

    Private Sub Borrar3_Click(sender As Object, e As EventArgs) Handles Borrar3.Click

    End Sub

    Private Sub Volcar3_Click(sender As Object, e As EventArgs) Handles Volcar3.Click

    End Sub
End Class
End Namespace
