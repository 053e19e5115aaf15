' Manages two detail grids on a stock adjustment form: one for SIM card lines and one for card
' lines that hold a From and To code range. Entry boxes collect a code, and the asterisk key can
' fill the box from a stock lookup. The Validated handler or the add button then passes the entry
' to CargarSimCard or CargarTpy, which check the per-product limit and duplicates before
' MakeDataseSimCard or MakeDataseTarjetas write the row. Clicking a grid row loads it back into
' the boxes and sets EstadoDetalle7 or EstadoDetalle8 to 2, so the next save overwrites that row
' instead of appending, and the save resets the state to 0. The Lin column doubles as the row
' position, so Linea_7 - 1 and Linea_8 - 1 index the table rows directly.
#Region "Imports"

Imports Funcion.Fecha
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System

#End Region

Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

#Region "Variables "

    'Datasets

#End Region

#Region "Controles"

#End Region

#Region "Styles"

    ''' <summary>
    ''' Builds the column layout for dgTarjeta. Because MappingName is "Tarjetas", the style takes
    ''' effect only while the bound table has that name.
    ''' </summary>
    Private Function MakeStyleTarjeta()
        Dim GridStyle As New DataGridTableStyle
        GridStyle.MappingName = "Tarjetas"
        GridStyle.AlternatingBackColor = Color.LightGray
        GridStyle.AllowSorting = False

        Dim nc As New DataGridTextBoxColumn

        nc.MappingName = "Lin"
        nc.HeaderText = "Línea"
        nc.Width = 50
        GridStyle.GridColumnStyles.Add(nc)
        nc = New DataGridTextBoxColumn

        nc.MappingName = "CodProducto"
        nc.HeaderText = "CodProducto"
        ' A zero width keeps the column in the style but hidden, so the product code stays in the
        ' row without showing.
        nc.Width = 0
        GridStyle.GridColumnStyles.Add(nc)
        nc = New DataGridTextBoxColumn

        nc.MappingName = "Descripcion"
        nc.HeaderText = "Descripcion"
        nc.Width = 0
        GridStyle.GridColumnStyles.Add(nc)
        nc = New DataGridTextBoxColumn

        nc.MappingName = "DesdeCodigo"
        nc.HeaderText = "Desde"
        nc.Width = 85
        GridStyle.GridColumnStyles.Add(nc)
        nc = New DataGridTextBoxColumn

        nc.MappingName = "HastaCodigo"
        nc.HeaderText = "Hasta"
        nc.Width = 85
        GridStyle.GridColumnStyles.Add(nc)
        nc = New DataGridTextBoxColumn

        nc.MappingName = "Cantidad"
        nc.HeaderText = "Cantidad"
        nc.Width = 62
        GridStyle.GridColumnStyles.Add(nc)
        nc = New DataGridTextBoxColumn

        nc.MappingName = "CantidadTotal"
        nc.HeaderText = "Cantidad Total"
        nc.Width = 80
        GridStyle.GridColumnStyles.Add(nc)
        GridStyle.SelectionBackColor = Color.PaleGreen
        ' Cells are read-only because lines are changed through the entry boxes and written back
        ' by MakeDataseTarjetas.
        dgTarjeta.ReadOnly = True
        ' The style is rebuilt on every added line, and adding a second style with the same
        ' mapping name would fail, so the collection is cleared first.
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(GridStyle)
    End Function

#End Region

#Region "Eventos Grilla"

    ''' <summary>
    ''' Selects the clicked SIM card row and loads it for editing. Column 0 holds Lin, the one-based
    ''' line number, so clicking the line showing 3 sets Linea_7 to 3. Any error, such as one from a
    ''' click outside the rows, is swallowed by the empty Catch and nothing loads.
    ''' </summary>
    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try


            Dim Tgrilla As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = Tgrilla.HitTest(e.X, e.Y)
            Linea_7 = dgSimcard.Item(myHitTestInfo.Row, 0)
            dgSimcard.Select(myHitTestInfo.Row)
            CargarLineaSimcard()
        Catch

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Card-grid counterpart of the SIM row click; it sets Linea_8 from the Lin column and loads
    ''' that line into the From and To boxes.
    ''' </summary>
    Private Sub _MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try


            Dim Tgrilla As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = Tgrilla.HitTest(e.X, e.Y)
            Linea_8 = dgTarjeta.Item(myHitTestInfo.Row, 0)
            dgTarjeta.Select(myHitTestInfo.Row)
            CargarLineaTarjetas()
        Catch

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Copies the selected line into the SIM entry box. It keeps the product code in Panel9.Tag and
    ''' the stock key in TextBox19.Tag so that MakeDataseSimCard can write them back.
    ''' </summary>
    Private Sub CargarLineaSimcard()
        Panel9.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox19.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodSimcard")
        TextBox19.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox19.Focus()
        ' State 2 marks edit mode. The next save overwrites row Linea_7 - 1, and CargarSimCard
        ' skips its quantity limit for this entry.
        EstadoDetalle7 = 2
    End Sub
    Private Sub CargarLineaTarjetas()
        TextBox5.Tag = detTarjetas.Rows(Linea_8 - 1).Item("CodProducto")
        TextBox5.Text = detTarjetas.Rows(Linea_8 - 1).Item("DesdeCodigo")
        TextBox20.Text = detTarjetas.Rows(Linea_8 - 1).Item("HastaCodigo")
        TextBox5.Focus()
        ' Same edit-mode flag for the card grid, read by CargarTpy and MakeDataseTarjetas.
        EstadoDetalle8 = 2
    End Sub

#End Region

#Region "Eventos Button"

    Private Sub pbAgregarSimcard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        CargarSimCard()
    End Sub
#End Region

#Region "Cargar Detalle"

    ''' <summary>
    ''' Validates the SIM entry, then adds or updates its line. The checks run in order: empty
    ''' entry, per-product limit, duplicate, then length. Any failure refocuses the box and leaves
    ''' the table unchanged.
    ''' </summary>
    Private Sub CargarSimCard()
        If TextBox19.Text.Trim.Length = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If
        ' Narrows the default view to lines of the current product in TextBox9.Tag, so the count
        ' below is per product.
        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        ' With CantidadAux = 5 and five lines already present for this product, a new entry is
        ' refused. An edit (state 2) passes because it adds no line.
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
            Mensaje("La cantidad de SimCard cargada no puede superar a la Cantidad de Ajuste...", WinPopup1)
            TextBox19.Text = ""
            TextBox19.Focus()
            ' Clearing the filter before leaving makes the grid show every line again.
            detSimcard.DefaultView.RowFilter = ""
            dgSimcard.DataSource = detSimcard
            Exit Sub
        Else
            ' With RadioButton2 checked, duplicates are matched by the stock key held in the Tag;
            ' otherwise they are matched by the typed number.
            If RadioButton2.Checked = True Then
                Dim i As Integer
                For i = 0 To detSimcard.Rows.Count - 1
                    If TextBox19.Tag = detSimcard.Rows(i).Item("CodSimcard") Then
                        Mensaje("SIMCARD ya fue cargado en el detalle...", WinPopup1)
                        TextBox19.Focus()
                        Exit Sub
                    End If
                Next
            Else
                Dim i As Integer
                For i = 0 To detSimcard.Rows.Count - 1
                    If TextBox19.Text = detSimcard.Rows(i).Item("NUMSIMCARD") Then
                        Mensaje("SIMCARD ya fue cargado en el detalle...", WinPopup1)
                        TextBox19.Focus()
                        Exit Sub
                    End If
                Next
            End If
        End If
        ' Only lengths from 1 to 9 are refused: "123456789" fails, while ten or more characters
        ' pass.
        If TextBox19.Text.Trim.Length > 0 And TextBox19.Text.Trim.Length < 10 Then
            Mensaje("El número de serie debe tener 10 digitos...", WinPopup1)
            TextBox19.Focus()
            Exit Sub
        End If
        ' The filter is removed before saving so that the grid and the row count below cover all
        ' lines.
        detSimcard.DefaultView.RowFilter = ""
        MakeDataseSimCard()
        MakeStyleSimcard()
        dgSimcard.DataSource = detSimcard
        ' Moves the grid cursor to the last row, which after an append is the new line.
        Dim fila As Integer = detSimcard.Rows.Count - 1
        Dim dc As New DataGridCell(fila, 0)
        dgSimcard.CurrentCell = dc
        TextBox19.Text = ""
        TextBox19.Focus()
    End Sub
    ''' <summary>
    ''' Card counterpart of CargarSimCard. It uses the same check order and the same edit-mode
    ''' exemption but has no length check.
    ''' </summary>
    Private Sub CargarTpy()
        If TextBox5.Text.Trim.Length = 0 Then
            TextBox5.Focus()
            Exit Sub
        End If
        detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""
        If detTarjetas.DefaultView.Count = CantidadAux And EstadoDetalle8 = 0 Then
            Mensaje("La cantidad de Tpy´s cargada no puede superar a la Cantidad de Ajuste...", WinPopup1)
            TextBox5.Text = ""
            TextBox5.Focus()
            detTarjetas.DefaultView.RowFilter = ""
            dgTarjeta.DataSource = detTarjetas
            Exit Sub
        Else
            ' Duplicates are matched by the Tag against CodTpy in lookup mode, otherwise by the
            ' typed text against NUMTPY.
            If RadioButton2.Checked = True Then
                Dim i As Integer
                For i = 0 To detTarjetas.Rows.Count - 1
                    If TextBox5.Tag = detTarjetas.Rows(i).Item("CodTpy") Then
                        Mensaje("TPY ya fue cargado en el detalle...", WinPopup1)
                        TextBox5.Focus()
                        Exit Sub
                    End If
                Next
            Else
                Dim i As Integer
                For i = 0 To detTarjetas.Rows.Count - 1
                    If TextBox5.Text = detTarjetas.Rows(i).Item("NUMTPY") Then
                        Mensaje("TPY ya fue cargado en el detalle...", WinPopup1)
                        TextBox5.Focus()
                        Exit Sub
                    End If
                Next
            End If

        End If
        ' The filter is removed so the rebound grid lists every card line.
        detTarjetas.DefaultView.RowFilter = ""
        MakeDataseTarjetas()
        MakeStyleTarjeta()
        dgTarjeta.DataSource = detTarjetas
        TextBox5.Text = ""
        TextBox5.Focus()
    End Sub
#End Region

#Region "MakeDatasete"

    ''' <summary>
    ''' Writes the entry boxes into detSimcard. In edit mode it overwrites row Linea_7 - 1;
    ''' otherwise it appends a new row.
    ''' </summary>
    Private Sub MakeDataseSimCard()

        ' MakeTableSimcard is called only while the table has no rows, that is, before the first
        ' line is added.
        If detSimcard.Rows.Count = 0 Then
            MakeTableSimcard()
        End If
        If EstadoDetalle7 = 2 Then
            detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = Panel9.Tag
            detSimcard.Rows(Linea_7 - 1).Item("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(Linea_7 - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1
            detSimcard.Rows(Linea_7 - 1).Item("NumTelefono") = ""
            ' Resetting both values ends edit mode so the next save appends.
            Linea_7 = 0
            EstadoDetalle7 = 0
        Else
            ' Lin is the next one-based number. With 3 rows, the new row gets Lin 4 and sits at
            ' index 3, which is why mLinea - 1 addresses it and why grid clicks can use Lin - 1.
            Dim mLinea As Integer = detSimcard.Rows.Count + 1
            Dim dr As DataRow
            dr = detSimcard.NewRow()
            dr("Lin") = mLinea
            detSimcard.Rows.Add(dr)
            detSimcard.Rows(mLinea - 1).Item("CodProducto") = TextBox9.Tag
            detSimcard.Rows(mLinea - 1).Item("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(mLinea - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(mLinea - 1).Item("NUMSIMCARD") = TextBox19.Text
            ' Each SIM line counts as exactly one unit, in both the edit and the append branch.
            detSimcard.Rows(mLinea - 1).Item("Cantidad") = 1
            detSimcard.Rows(mLinea - 1).Item("NumTelefono") = ""
        End If

    End Sub
    ''' <summary>
    ''' Card counterpart of MakeDataseSimCard. Lin numbering and edit mode follow the same rules,
    ''' using Linea_8 and EstadoDetalle8.
    ''' </summary>
    Private Sub MakeDataseTarjetas()
        If detTarjetas.Rows.Count = 0 Then
            MakeTableTarjeta()
        End If
        If EstadoDetalle8 = 2 Then
            detTarjetas.Rows(Linea_8 - 1).Item("CodProducto") = Panel1.Tag
            detTarjetas.Rows(Linea_8 - 1).Item("CodTpy") = TextBox5.Tag
            detTarjetas.Rows(Linea_8 - 1).Item("Descripcion") = TextBox10.Text
            detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY") = TextBox5.Text
            detTarjetas.Rows(Linea_8 - 1).Item("Cantidad") = 1
            Linea_8 = 0
            EstadoDetalle8 = 0
        Else
            Dim mLinea As Integer = detTarjetas.Rows.Count + 1
            Dim dr As DataRow
            dr = detTarjetas.NewRow()
            dr("Lin") = mLinea
            detTarjetas.Rows.Add(dr)
            detTarjetas.Rows(mLinea - 1).Item("CodProducto") = TextBox9.Tag
            detTarjetas.Rows(mLinea - 1).Item("CodTpy") = TextBox5.Tag
            detTarjetas.Rows(mLinea - 1).Item("Descripcion") = TextBox10.Text
            detTarjetas.Rows(mLinea - 1).Item("NUMTPY") = TextBox5.Text
            detTarjetas.Rows(mLinea - 1).Item("Cantidad") = 1
        End If

    End Sub

#End Region

#Region "TextBox"

    ''' <summary>
    ''' Up or Down from the SIM box moves focus straight to Button6.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Button6.Focus()
            Case Keys.Up
                Button6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up and Down switch focus between the From box and the To box.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves focus to Button6. With RadioButton2 checked, the asterisk (character code 42)
    ''' opens a lookup of in-stock SIM cards (ESTADO = 0) for the branch in TextBox2.Tag and the
    ''' product in TextBox9.Tag.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            Button6.Focus()
        End If
        If keyAscii = 42 And RadioButton2.Checked = True Then
            Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.CODSUCURSAL = " & TextBox2.Tag & " AND S.ESTADO = 0 AND S.CODPRODUCTO = " & TextBox9.Tag & " ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            ' The lookup leaves its chosen key and number in Campo_clave_tablas and
            ' Campo_numero_tablas. A key of "0" is treated as no choice and leaves the box as it
            ' was.
            If Campo_clave_tablas <> "0" Then
                TextBox19.Tag = Val(Campo_clave_tablas)
                TextBox19.Text = Campo_numero_tablas
            End If
            ' Marking the key handled keeps the asterisk out of the text box.
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' From-box counterpart of the SIM key handler. Enter moves to the To box, and the asterisk
    ''' looks up card stock for the same branch and product.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TextBox20.Focus()
        End If
        If keyAscii = 42 And RadioButton2.Checked = True Then
            Buscar_Tabla("TPYSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODTPY", "S.NUMPTY", "Buscar TPY", "S.CODSUCURSAL = " & TextBox2.Tag & " AND S.ESTADO = 0 AND S.CODPRODUCTO = " & TextBox9.Tag & " ---- AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Val(Campo_clave_tablas)
                TextBox5.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus to cmdAceptarTpy.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            cmdAceptarTpy.Focus()
        End If
        ' The asterisk copies the From code into the To box, making a single-card range: a From of
        ' 12345 gives a To of 12345.
        If keyAscii = 42 Then
            TextBox20.Text = TextBox5.Text
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs after the SIM box passes validation and loses focus. With RadioButton1 unchecked, the
    ''' number must already be in stock: it is looked up for the product in any branch, then again
    ''' restricted to branch TextBox2.Tag. Only a match in that branch is passed to CargarSimCard.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        If RadioButton1.Checked = False Then
            If TextBox19.Text.Trim.Length > 0 Then
                If funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox19.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----- ", "", "") > 0 Then
                    TextBox19.Tag = funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox19.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
                    ' A key of 0 from the branch-restricted lookup means the card exists but
                    ' belongs to another branch; the message names the branch shown in Label1.
                    If TextBox19.Tag = 0 Then
                        Mensaje("Simcard" & TextBox19.Text.Trim & "  no pertenece a la Sucursal " & Label1.Text, WinPopup1)
                        TextBox19.Focus()
                        Exit Sub
                    Else
                        CargarSimCard()
                    End If
                Else
                    Mensaje("Simcard " & TextBox19.Text.Trim & " no existe o no se encuentra en la Sucursal " & Label1.Text, WinPopup1)
                    TextBox19.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' With RadioButton1 checked, the rule is reversed: a number already in stock for the
            ' product is refused, and an unknown number is added.
            If TextBox19.Text.Trim.Length > 0 Then
                If funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD", TextBox19.Text.Trim.Replace("'", "''") & "' AND CODPRODUCTO = " & TextBox9.Tag & "  AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                    Mensaje("Número de Simcard ya se encuentra cargado en el Stock de Simcard's...", WinPopup1)
                    TextBox19.Focus()
                    Exit Sub

                Else
                    CargarSimCard()
                End If
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
