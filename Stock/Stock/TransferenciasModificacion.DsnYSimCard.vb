' Keeps two in-memory detail lists for a stock transfer: device ESN rows in detDsn and SIM card
' rows in detSimcard, each bound to its own DataGrid on a panel. Adding follows one path: the
' input box's Tag holds the looked-up code, CargarDsn or CargarSimCard checks the per-product
' quantity limit and duplicates, MakeDatase* appends or overwrites a row, and the grid is rebound
' and restyled. Clicking a grid row copies it back into the input box and sets EstadoDetalle6 or
' EstadoDetalle7 to 2, so the next add overwrites that row instead of appending. Linea_6 and
' Linea_7 hold the 1-based Lin of the selected row and are used as Rows index plus one. Keyboard
' and button handlers only show or hide the panels.
Imports SentTransferencias
Imports Reportes

Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form


    'Variables de DSN
    'FIN

    Private Sub CargarDsn()
        Dim line As Integer
        ' An empty ESN box does nothing except return focus, so pressing add with no input shows
        ' no message.
        If TextBox21.Text.Trim.Length = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If
        ' The view is filtered to the current product so that Count gives the ESNs already loaded
        ' for that product only.
        detDsn.DefaultView.RowFilter = " CodProducto = " & TextBox6.Tag & ""

        ' The limit applies only when adding (EstadoDetalle6 = 0); editing replaces a row, so the
        ' count does not grow. Example: with CantidadAux = 3 and three rows for the product, a
        ' fourth add is rejected, but an edit of one of them is allowed.
        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Call Mensajes("La cantidad de ESN cargada no puede superar a la Cantidad de la Transferencia...")
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If

        ' The filter is cleared on every exit path so the grid, which binds to the table's default
        ' view, shows all rows again.
        detDsn.DefaultView.RowFilter = ""
        ' The duplicate check compares the looked-up code in TextBox21.Tag, not the typed text,
        ' against every row of every product.
        For line = 0 To detDsn.Rows.Count - 1
            If TextBox21.Tag = detDsn.Rows(line).Item("CodDsn") Then
                Call Mensajes("ESN ya fue cargado en el detalle...")
                TextBox21.Focus()
                Exit Sub
            End If

        Next
        Call MakeDataseDsn()
        Call MakeStyleDSN()

        dgDsn.DataSource = detDsn
        ' After the add or overwrite, the cursor is moved to the last row, which is the new row
        ' when appending.
        line = detDsn.Rows.Count - 1
        Dim Pos As New DataGridCell(line, 0)
        dgDsn.CurrentCell = Pos

        TextBox21.Text = ""

        TextBox21.Focus()
    End Sub
    Private Sub MakeDataseDsn()
        ' An empty table is rebuilt from scratch, which also replaces a table whose schema came
        ' from the database load.
        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If
        ' Edit mode overwrites the row chosen in dgDsn_MouseUp. Linea_6 is that row's Lin, so
        ' index Linea_6 - 1 assumes Lin still matches the row position. Product comes from
        ' Panel7.Tag, which CargarLineaDsn copied from the row, so an edit keeps the row's
        ' original product.
        If EstadoDetalle6 = 2 Then
            detDsn.Rows(Linea_6 - 1).Item("CodProducto") = Panel7.Tag
            detDsn.Rows(Linea_6 - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1).Item("Descripcion") = TextBox7.Text
            detDsn.Rows(Linea_6 - 1).Item("ESN") = TextBox21.Text.Trim
            detDsn.Rows(Linea_6 - 1).Item("Cantidad") = 1

            ' Resetting both values ends edit mode, so the next entry appends again.
            Linea_6 = 0
            EstadoDetalle6 = 0
        Else
            Dim newFilaDetalle As DataRow

            ' The new Lin is one past the current count. Example: with two rows the new row gets
            ' Lin 3 and is then filled through index 2. This works only because the row was just
            ' added at the end.
            Dim line As Integer = detDsn.Rows.Count + 1
            newFilaDetalle = detDsn.NewRow
            newFilaDetalle("Lin") = line
            detDsn.Rows.Add(newFilaDetalle)
            detDsn.Rows(line - 1).Item("CodProducto") = TextBox6.Tag
            detDsn.Rows(line - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(line - 1).Item("Descripcion") = TextBox7.Text
            detDsn.Rows(line - 1).Item("ESN") = TextBox21.Text.Trim
            detDsn.Rows(line - 1).Item("Cantidad") = 1
            ' New rows start with Estado 0, which is the value dgDsn_MouseUp requires before it
            ' allows the row to be edited.
            detDsn.Rows(line - 1).Item("Estado") = 0
        End If

    End Sub
    ''' <summary>
    ''' Builds the empty ESN detail schema. Lin is numeric and every other column is a string, so
    ''' the assigned numbers 1 and 0 are stored as "1" and "0".
    ''' </summary>
    Private Function MakeTableDsn()
        detDsn = New DataTable("detEsn")
        Dim Column As DataColumn

        Column = New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim Column1 As New DataColumn("CodDsn", Type.GetType("System.String"))
        Dim Column2 As New DataColumn("CodProducto", Type.GetType("System.String"))
        Dim Column3 As New DataColumn("Descripcion", Type.GetType("System.String"))
        Dim Column4 As New DataColumn("ESN", Type.GetType("System.String"))
        Dim Column5 As New DataColumn("Cantidad", Type.GetType("System.String"))
        Dim Column6 As New DataColumn("Estado", Type.GetType("System.String"))
        detDsn.Columns.Add(Column)
        detDsn.Columns.Add(Column2)
        detDsn.Columns.Add(Column1)
        detDsn.Columns.Add(Column3)
        detDsn.Columns.Add(Column4)
        detDsn.Columns.Add(Column5)
        detDsn.Columns.Add(Column6)
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds a table with the same columns as the ESN table. CargarDsnBinds fills it when opcion
    ''' is 0 to show the equipment already on the transfer in dgEquipoActual. It must be called
    ''' before that fill, because that branch clears the table without creating it.
    ''' </summary>
    Private Function MakeTableEquipoModificacion()
        detEquipoModificacion = New DataTable("detEquipoModificacion")
        Dim Column As DataColumn

        Column = New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim Column1 As New DataColumn("CodDsn", Type.GetType("System.String"))
        Dim Column2 As New DataColumn("CodProducto", Type.GetType("System.String"))
        Dim Column3 As New DataColumn("Descripcion", Type.GetType("System.String"))
        Dim Column4 As New DataColumn("ESN", Type.GetType("System.String"))
        Dim Column5 As New DataColumn("Cantidad", Type.GetType("System.String"))
        Dim Column6 As New DataColumn("Estado", Type.GetType("System.String"))
        detEquipoModificacion.Columns.Add(Column)
        detEquipoModificacion.Columns.Add(Column2)
        detEquipoModificacion.Columns.Add(Column1)
        detEquipoModificacion.Columns.Add(Column3)
        detEquipoModificacion.Columns.Add(Column4)
        detEquipoModificacion.Columns.Add(Column5)
        detEquipoModificacion.Columns.Add(Column6)
        Return Nothing
    End Function

    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            ' The hit test converts the click position to a grid row. A click outside any row
            ' gives an invalid row, and the Catch below reports the resulting exception.
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

            ' Column 0 of the grid is Lin, so Linea_6 receives the 1-based line number, not the
            ' view index.
            Linea_6 = dgDsn.Item(hti.Row, 0)
            dgDsn.Select(hti.Row)

            ' Column lookup by name in a DataTable ignores case here, so ESTADO reaches the Estado
            ' column. Only rows still at "0" can be loaded for editing. Any other row is
            ' deselected and left untouched.
            If detDsn.Rows(Linea_6 - 1).Item("ESTADO") = "0" Then
                CargarLineaDsn()
            Else
                dgDsn.UnSelect(hti.Row)
                Call Mensajes("Equipo ya no se encuentra disponible")
            End If


        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Loads the selected ESN row into the input box and hidden Tags. EstadoDetalle6 = 2 makes the
    ''' next CargarDsn call overwrite this row and skip the quantity limit.
    ''' </summary>
    Private Sub CargarLineaDsn()
        Panel7.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox21.Focus()
        EstadoDetalle6 = 2   'Edita fila seleccionada

    End Sub
    ''' <summary>
    ''' Opens the ESN panel read-only: the input box is disabled, so only the grid can be viewed.
    ''' The F3 key in Transferencias_KeyDown does the same.
    ''' </summary>
    Private Sub CmdMostrarESN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        DeshabilitarPaneles()
        Panel7.Visible = True
        Panel7.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub
    ''' <summary>
    ''' Replaces detDsn entirely with the rows stored for the transfer number in TextBox8. The grid
    ''' is bound and styled only when rows come back; otherwise it is unbound.
    ''' </summary>
    Private Sub CargarDsnBindsDatabing()
        If TextBox8.Text.Trim.Length > 0 Then

            detDsn = SentTransferencias.CargarDsn(TextBox8.Text)

            If detDsn.Rows.Count > 0 Then

                dgDsn.DataSource = detDsn

                Call MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads stored equipment for the transfer in TextBox8. With opcion 0, every row is copied into
    ''' detEquipoModificacion for dgEquipoActual. With any other value, only rows with Estado 0 are
    ''' appended to detDsn, after any rows it already holds.
    ''' </summary>
    Private Sub CargarDsnBinds(ByVal opcion As Integer)
        Dim detDsnAux = New DataTable
        detDsnAux.Rows.Clear()
        ' Makes sure detDsn has its schema before rows may be appended in the non-zero branch.
        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If

        If TextBox8.Text.Trim.Length > 0 Then
            detDsnAux = SentTransferencias.CargarDsn(TextBox8.Text)

            If detDsnAux.Rows.Count > 0 Then
                If opcion = 0 Then
                    Dim line2 As Integer
                    detEquipoModificacion.Rows.Clear()
                    For line2 = 0 To detDsnAux.Rows.Count - 1
                        Dim newFilaDetalle_E_ As DataRow

                        Dim line_2_ As Integer = detEquipoModificacion.Rows.Count + 1
                        newFilaDetalle_E_ = detEquipoModificacion.NewRow
                        newFilaDetalle_E_("Lin") = line_2_

                        detEquipoModificacion.Rows.Add(newFilaDetalle_E_)
                        ' Source column names differ from the detail schema: CODEQUIPO maps to
                        ' CodDsn. Descripcion for every row is taken from TextBox7 rather than
                        ' from the source.
                        detEquipoModificacion.Rows(line_2_ - 1).Item("CodProducto") = detDsnAux.Rows(line2).Item("CODPRODUCTO")
                        detEquipoModificacion.Rows(line_2_ - 1).Item("CodDsn") = detDsnAux.Rows(line2).Item("CODEQUIPO")
                        detEquipoModificacion.Rows(line_2_ - 1).Item("Descripcion") = TextBox7.Text
                        detEquipoModificacion.Rows(line_2_ - 1).Item("ESN") = detDsnAux.Rows(line2).Item("ESN")
                        detEquipoModificacion.Rows(line_2_ - 1).Item("Cantidad") = 1
                        ' Estado is copied as stored, so rows that are no longer available still
                        ' appear in the current-equipment grid.
                        detEquipoModificacion.Rows(line_2_ - 1).Item("Estado") = detDsnAux.Rows(line2).Item("ESTADO")
                    Next
                    dgEquipoActual.DataSource = detEquipoModificacion
                    Call MakeStyleEquipoModificacion()
                Else
                    ' Reading through DefaultView with this filter limits the copy to rows with
                    ' Estado 0. Indexing the view keeps the loop inside the filtered rows.
                    detDsnAux.DefaultView.RowFilter = "Estado = 0"
                    Dim line2 As Integer
                    For line2 = 0 To detDsnAux.DefaultView.Count - 1
                        Dim newFilaDetalle As DataRow

                        ' Lin continues from the existing count, so appended rows number on from
                        ' any rows already in detDsn.
                        Dim line_ As Integer = detDsn.Rows.Count + 1
                        newFilaDetalle = detDsn.NewRow
                        newFilaDetalle("Lin") = line_

                        detDsn.Rows.Add(newFilaDetalle)
                        detDsn.Rows(line_ - 1).Item("CodProducto") = detDsnAux.DefaultView(line2).Item("CODPRODUCTO")
                        detDsn.Rows(line_ - 1).Item("CodDsn") = detDsnAux.DefaultView(line2).Item("CODEQUIPO")
                        detDsn.Rows(line_ - 1).Item("Descripcion") = TextBox7.Text
                        detDsn.Rows(line_ - 1).Item("ESN") = detDsnAux.DefaultView(line2).Item("ESN")
                        detDsn.Rows(line_ - 1).Item("Cantidad") = 1
                        detDsn.Rows(line_ - 1).Item("Estado") = detDsnAux.DefaultView(line2).Item("ESTADO")
                    Next

                    detDsnAux.DefaultView.RowFilter = ""
                    dgDsn.DataSource = detDsn
                    Call MakeStyleDSN()
                End If

            Else
                ' When the transfer has no stored equipment, only the target chosen by opcion is
                ' emptied and unbound.
                If opcion = 0 Then
                    detEquipoModificacion.Rows.Clear()
                    dgEquipoActual.DataSource = Nothing
                Else
                    detDsn.Rows.Clear()
                    dgDsn.DataSource = Nothing
                End If

            End If

        End If
    End Sub


    ''' <summary>
    ''' Closes the SIM card panel and reenables the other panels.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call HabilitarPaneles()
        Panel8.Visible = False
        Panel8.BringToFront()
    End Sub

    ''' <summary>
    ''' Same as Button3, but focus returns to the product box TextBox6.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        Call HabilitarPaneles()
        Panel8.Visible = False
        TextBox6.Focus()
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text.Trim.Length > 0 Then
            ' Looks up the SIM card code by number, restricted to the branch in TextBox1.Tag, the
            ' product in TextBox6.Tag and stock state 0. Single quotes in the typed number are
            ' doubled before being put into the condition. A result of 0 is treated as not found.
            TextBox22.Tag = funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox22.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox1.Tag & " AND ESTADO =  0 AND CODPRODUCTO = " & TextBox6.Tag & " ----", "", EmpCodigo)
            If TextBox22.Tag = 0 Then
                Call Mensajes("El SIMCARD " & TextBox22.Text.Trim & " no existe...")
                TextBox22.Focus()
                Exit Sub
            End If
            ' CargarSimCard runs only after a successful lookup, so TextBox22.Tag always holds a
            ' found code when it adds a row.
            Call CargarSimCard()
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter only moves focus. With text present, leaving the box raises Validated, which
        ' performs the lookup and the add. With an empty box, focus goes to the close button.
        If KeyAscii = 13 Then
            If TextBox22.Text.Trim.Length = 0 Then
                Button6.Focus()
            Else
                pbAgregarSimcard.Focus()
            End If
        End If

        ' An asterisk opens the SIM card search over branch stock for the current product. The
        ' purchase date is shown formatted as text with SQL Server style 103.
        If KeyAscii = 42 Then
            Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.CODSUCURSAL = " & TextBox1.Tag & " AND S.ESTADO = 0 AND CODPRODUCTO = " & TextBox6.Tag & " ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means the search was cancelled, and the box keeps its previous value.
            If Campo_clave_tablas <> "0" Then
                TextBox22.Tag = Val(Campo_clave_tablas)
                TextBox22.Text = Campo_numero_tablas
            End If
            ' Marking the key handled keeps the asterisk out of the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CargarSimCard()
        If TextBox22.Text.Trim.Length = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If

        ' Numbers shorter than five characters after trimming are rejected before any limit or
        ' duplicate check.
        If TextBox22.Text.Trim.Length < 5 Then
            Call Mensajes("El Número de Simcard no es válido...")
            TextBox22.Focus()
            Exit Sub
        End If

        Dim line As Integer

        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & ""

        ' Same rule as the ESN limit: it is checked only when adding (EstadoDetalle7 = 0), against
        ' the rows for the current product.
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
            Call Mensajes("La cantidad de SimCard cargada no puede superar a la Cantidad de la Transferencia...")
            TextBox22.Text = ""
            TextBox22.Focus()
            detSimcard.DefaultView.RowFilter = ""
            ' The grid is rebound after the filter is cleared so it shows every product's SIM
            ' cards again.
            dgSimcard.DataSource = detSimcard
            Exit Sub
        End If

        ' Duplicates are detected by code in TextBox22.Tag across all rows, whatever the product.
        For line = 0 To detSimcard.Rows.Count - 1
            If TextBox22.Tag = detSimcard.Rows(line).Item("CodSimcard") Then
                Call Mensajes("SIMCARD ya fue cargado en el detalle...")
                detSimcard.DefaultView.RowFilter = ""
                TextBox22.Focus()
                Exit Sub
            End If
        Next
        detSimcard.DefaultView.RowFilter = ""
        Call MakeDataseSimCard()
        Call MakeStyleSimcard()

        dgSimcard.DataSource = detSimcard
        line = detSimcard.Rows.Count - 1
        Dim Pos As New DataGridCell(line, 0)
        dgSimcard.CurrentCell = Pos

        TextBox22.Text = ""

        TextBox22.Focus()
    End Sub
    ''' <summary>
    ''' Builds the SIM card schema. It has no Estado column, unlike the ESN table. The table name
    ''' "SimCard" must match the MappingName in MakeStyleSimcard, or the grid ignores the style.
    ''' </summary>
    Private Function MakeTableSimcard()
        detSimcard = New DataTable("SimCard")
        Dim Column As DataColumn

        Column = New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim Column1 As New DataColumn("CodSimcard", Type.GetType("System.String"))
        Dim Column2 As New DataColumn("CodProducto", Type.GetType("System.String"))
        Dim Column3 As New DataColumn("Descripcion", Type.GetType("System.String"))
        Dim Column4 As New DataColumn("NUMSIMCARD", Type.GetType("System.String"))
        Dim Column5 As New DataColumn("Cantidad", Type.GetType("System.String"))
        detSimcard.Columns.Add(Column)
        detSimcard.Columns.Add(Column1)
        detSimcard.Columns.Add(Column2)
        detSimcard.Columns.Add(Column3)
        detSimcard.Columns.Add(Column4)
        detSimcard.Columns.Add(Column5)
        Return Nothing
    End Function
    Private Sub MakeDataseSimCard()
        If detSimcard.Rows.Count = 0 Then
            MakeTableSimcard()
        End If
        ' Edit mode overwrites the row at Linea_7 - 1 and keeps the product from Panel8.Tag, which
        ' CargarLineaSimcard copied from the row.
        If EstadoDetalle7 = 2 Then
            detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = Panel8.Tag
            detSimcard.Rows(Linea_7 - 1).Item("CodSimcard") = TextBox22.Tag
            detSimcard.Rows(Linea_7 - 1).Item("Descripcion") = TextBox7.Text
            detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = TextBox22.Text
            detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1

            Linea_7 = 0
            EstadoDetalle7 = 0
        Else
            Dim newFilaDetalle As DataRow

            ' Lin is count + 1 and the new row is filled through index line - 1, which is the row
            ' just added at the end.
            Dim line As Integer = detSimcard.Rows.Count + 1
            newFilaDetalle = detSimcard.NewRow
            newFilaDetalle("Lin") = line
            detSimcard.Rows.Add(newFilaDetalle)
            detSimcard.Rows(line - 1).Item("CodProducto") = TextBox6.Tag
            detSimcard.Rows(line - 1).Item("CodSimcard") = TextBox22.Tag
            detSimcard.Rows(line - 1).Item("Descripcion") = TextBox7.Text
            detSimcard.Rows(line - 1).Item("NUMSIMCARD") = TextBox22.Text
            detSimcard.Rows(line - 1).Item("Cantidad") = 1

        End If

    End Sub
    ''' <summary>
    ''' Only the styled columns are shown. CodSimcard has no column style, and CodProducto and
    ''' Descripcion have width 0, so the visible columns are Línea, Número and Cantidad.
    ''' </summary>
    Private Function MakeStyleSimcard()
        'Hace la tabla de simcard
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "SimCard"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        Dim TextCol As New DataGridTextBoxColumn
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Línea"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CodProducto"
        TextCol.HeaderText = "CodProducto"
        TextCol.Width = 0
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "Descripcion"
        TextCol.Width = 0
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMSIMCARD"
        TextCol.HeaderText = "Número"
        ' The number column grows with the form. Example: a form 900 wide gives 900 - 478 = 422.
        TextCol.Width = Me.Width - 478
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cantidad"  'mapeo debe ser exactamente igual al campo de la tabla.
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 55
        TableStyle.GridColumnStyles.Add(TextCol)

        TableStyle.SelectionBackColor = Color.PaleGreen

        dgSimcard.ReadOnly = True
        ' Clearing before adding lets this run on every show and hide of Panel8 without a second
        ' style for the same table.
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(TableStyle)
    End Function


    Private Sub pbEliminarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        Call EliminarSimCard()
    End Sub

    Private Sub EliminarSimCard()
        If detSimcard.Rows.Count = 0 Then
            TextBox22.Focus()
            Exit Sub
        End If
        Dim ds As New DataSet

        ' Linea_7 = 0 means no grid row is selected, so nothing is deleted.
        If Linea_7 = 0 Then Exit Sub

        If MsgBox("¿Desea eliminar el Detalle? " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD"), MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then

            Dim line As Integer
            line = Linea_7 - 1
            ' Delete removes a row in Added state from the collection at once. A row in any other
            ' state stays in the collection with RowState Deleted. That is why the renumbering
            ' loop skips deleted rows.
            detSimcard.Rows(line).Delete()

            EstadoDetalle7 = 0
            Linea_7 = 0
            ' Lin is reset to index + 1 so it again matches the row position used by Linea_7 - 1.
            ' Example: added rows 1, 2 and 3 with 2 deleted become rows 1 and 2.
            For line = 0 To detSimcard.Rows.Count - 1
                If detSimcard.Rows(line).RowState <> DataRowState.Deleted Then
                    detSimcard.Rows(line).Item("Lin") = line + 1
                End If

            Next

            ' With no rows left, the style and binding are dropped, and MakeStyleSimcard below
            ' rebuilds the style for the next add.
            If detSimcard.Rows.Count = 0 Then
                dgSimcard.TableStyles.Clear()
                dgSimcard.DataSource = Nothing
            End If

            Call MakeStyleSimcard()

            TextBox22.Text = ""
            TextBox22.Focus()
        Else
            ' Declining the delete keeps the row in edit mode, so the next add still overwrites
            ' it.
            EstadoDetalle7 = 2
        End If
    End Sub


    Private Sub pbAgregarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        Call CargarSimCard()
    End Sub

    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

            ' Column 0 is Lin, the 1-based line number. Unlike the ESN grid, any row can be loaded
            ' for editing, and errors from clicks outside rows are ignored.
            Linea_7 = dgSimcard.Item(hti.Row, 0)
            dgSimcard.Select(hti.Row)
            Call CargarLineaSimcard()

        Catch

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected SIM card row into the input box and Tags. EstadoDetalle7 = 2 makes the
    ''' next CargarSimCard call overwrite it and skip the quantity limit.
    ''' </summary>
    Private Sub CargarLineaSimcard()
        Panel8.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox22.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodSimcard")
        TextBox22.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox22.Focus()
        EstadoDetalle7 = 2   'Edita fila seleccionada

    End Sub

    ''' <summary>
    ''' Opens the SIM card panel read-only, the same as the F4 key.
    ''' </summary>
    Private Sub cmdMostrarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox22.Enabled = False
        Button6.Focus()
    End Sub
    ''' <summary>
    ''' Replaces detSimcard with the stored SIM cards for the transfer in TextBox8, and binds the
    ''' grid only when rows come back.
    ''' </summary>
    Private Sub CargarSimCardBinds()
        If TextBox8.Text.Trim.Length > 0 Then

            detSimcard = SentTransferencias.CargarSimCard(TextBox8.Text)

            If detSimcard.Rows.Count > 0 Then

                dgSimcard.DataSource = detSimcard

                Call MakeStyleSimcard()
            Else
                dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub

    Private Sub Transferencias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F2, F3 and F4 open the ranges, ESN and SIM card panels. F3 and F4 disable the input box,
        ' the same as the show buttons.
        If e.KeyCode = Keys.F2 Then
            DeshabilitarPaneles()
            Panel4.Visible = True
            Panel4.BringToFront()
            cmdSalirRango.Focus()
        End If
        If e.KeyCode = Keys.F3 Then
            DeshabilitarPaneles()
            Panel7.Visible = True
            Panel7.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If
        If e.KeyCode = Keys.F4 Then
            DeshabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox22.Enabled = False
            Button6.Focus()
        End If
        ' Escape closes only the first visible panel, checked in the order 1, 3, 4, 5, 7, 8.
        ' Closing Panel1 also calls CapturarRangos.
        If e.KeyCode = Keys.Escape Then
            If Panel1.Visible Then
                Panel1.Visible = False
                Call HabilitarPaneles()
                Call CapturarRangos()
            ElseIf Panel3.Visible Then
                Panel3.Visible = False
                Call HabilitarPaneles()
            ElseIf Panel4.Visible Then
                Panel4.Visible = False
                Call HabilitarPaneles()
            ElseIf Panel5.Visible Then
                Panel5.Visible = False
                Call HabilitarPaneles()
            ElseIf Panel7.Visible Then
                Panel7.Visible = False
                Call HabilitarPaneles()
            ElseIf Panel8.Visible Then
                Panel8.Visible = False
                Call HabilitarPaneles()
            Else
                ' With no panel open, Escape closes the form. It asks for confirmation only while
                ' cmdGrabar is enabled.
                If cmdGrabar.Enabled Then
                    If MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencias") = MsgBoxResult.Yes Then Me.Close()
                Else
                    Me.Close()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' These handlers run on both show and hide, rebuilding the grid style each time before
    ''' repainting.
    ''' </summary>
    Private Sub Panel8_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel8.VisibleChanged
        Call MakeStyleSimcard()
        Refresh()
    End Sub

    Private Sub Panel7_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel7.VisibleChanged
        Call MakeStyleDSN()
        Refresh()
    End Sub
    Private Sub Panel5_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel5.VisibleChanged
        Call MakeStyleRangos()
        Refresh()
    End Sub

    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        Call MakeStyleRangosGenerados()
        Refresh()
    End Sub

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        Call MakeStyleTarjeta()
        Refresh()
    End Sub


    ''' <summary>
    ''' Toggles Panel3 without disabling or reenabling the other panels.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Panel3.Visible Then
            Panel3.Visible = False
        Else
            Panel3.Visible = True
        End If
    End Sub

    Private Sub pbAgregarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        Call CargarDsn()
    End Sub


    ''' <summary>
    ''' Reenables the three buttons that open the range, SIM card and ESN panels.
    ''' </summary>
    Private Sub HabilitarShow()
        cmdMostrarTPY.Enabled = True
        cmdMostrarSimcard.Enabled = True
        CmdMostrarESN.Enabled = True

    End Sub


End Class
End Namespace
