' Keeps two in-memory detail lists for a factory production formula and shows each in a read-only
' DataGrid: raw-material lines in detMateriaPrima (dgDetalle) and produced-product lines in
' detProducto (dgDetalleProducto). Entry boxes are validated, then a row is either appended or
' overwritten, chosen by a state flag (0 = new, 2 = editing) and a 1-based line number. After each
' change the grid style is rebuilt, the table is rebound and totals are recomputed. Clicking a
' grid row copies it back into the entry boxes and switches to edit mode. The hidden txtFocus box
' carries a text command that its GotFocus handler runs. Link labels print the formula and toggle
' whether it is active.
Imports System
Imports System.Data
Imports System.Windows.Forms

Namespace Stock
Partial Public Class FormulaProduccionFabrica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the entry boxes into detMateriaPrima. With EstadoDetalle = 2 it overwrites row Linea
    ''' and then resets both Linea and EstadoDetalle to 0, so the next save appends. Otherwise it
    ''' appends a new row. Callers are expected to validate first, as agregarDetalle does.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detMateriaPrima.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text

            Dim codMedida As Long

            ' The unit code is looked up through the product key held in TextBox9.Tag, not the
            ' code shown in TextBox9.Text. Its description is then read from UNIDADMEDIDA.
            codMedida = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

            detMateriaPrima.Rows(Linea - 1).Item("CodMedida") = codMedida
            detMateriaPrima.Rows(Linea - 1).Item("Medida") = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", codMedida, EmpCodigo)
            ' Amounts are stored as box text. CargarLinea and MakeTotales later pass them through
            ' CDec, so they must be numeric text.
            detMateriaPrima.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detMateriaPrima.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda19.Text
            detMateriaPrima.Rows(Linea - 1).Item("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(Linea - 1).Item("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(Linea - 1).Item("Eliminado") = 0
            detMateriaPrima.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim numitems As Integer
            Dim row As DataRow
            Dim codMedida As Long
            ' The next Lin is count + 1, so with 4 rows the new row gets Lin 5 at index 4. This
            ' matches positions only because EliminarDetalle renumbers after deletes.
            numitems = detMateriaPrima.Rows.Count + 1
            row = detMateriaPrima.NewRow
            row("Lin") = numitems
            ' Add puts the row last, so Rows(numitems - 1) below addresses the row just added.
            detMateriaPrima.Rows.Add(row)
            detMateriaPrima.Rows(numitems - 1).Item("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(numitems - 1).Item("Descripcion") = TextBox10.Text

            codMedida = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detMateriaPrima.Rows(numitems - 1).Item("CodMedida") = codMedida
            detMateriaPrima.Rows(numitems - 1).Item("Medida") = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", codMedida, EmpCodigo)
            detMateriaPrima.Rows(numitems - 1).Item("Cantidad") = TxtMoneda3.Text
            detMateriaPrima.Rows(numitems - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(numitems - 1).Item("Costopromedio") = TxtMoneda19.Text
            detMateriaPrima.Rows(numitems - 1).Item("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(numitems - 1).Item("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(numitems - 1).Item("Eliminado") = 0
            detMateriaPrima.Rows(numitems - 1).Item("CodProducto") = TextBox9.Tag
        End If
        MakeTotales()

    End Sub

    ''' <summary>
    ''' Builds the grid style. Its MappingName must equal the DataTable name for the grid to use it.
    ''' Only the seven mapped columns are shown, so CodProducto, CodMedida, the cost columns and
    ''' Eliminado stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyle As New DataGridTableStyle()
        Dim ColumnStyle As DataGridTextBoxColumn
        TableStyle.MappingName = "detMateriaPrima"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Lin"
        ColumnStyle.HeaderText = "Nº"
        ColumnStyle.Width = 50
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Codigo"
        ColumnStyle.HeaderText = "Producto"
        ColumnStyle.Width = 150
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Descripcion"
        ColumnStyle.HeaderText = ""
        ' The six fixed columns take 50 + 150 + 4 × 100 = 600 pixels. At a form Width of 1000 the
        ' description column gets 280.
        ColumnStyle.Width = Width - 720
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Medida"
        ColumnStyle.HeaderText = "Unidad"
        ColumnStyle.Width = 100
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Cantidad"
        ColumnStyle.HeaderText = "Cantidad"
        ColumnStyle.Width = 100
        ColumnStyle.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Costo"
        ColumnStyle.HeaderText = "Costo"
        ColumnStyle.Width = 100
        ColumnStyle.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Total"
        ColumnStyle.HeaderText = "Sub Total"
        ColumnStyle.Width = 100
        ColumnStyle.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        TableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' The style is rebuilt on every save. Clearing first keeps a second style with the same
        ' MappingName out of the collection, which would be rejected.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' Only clears the boxes. It does not change EstadoDetalle or Linea.
    ''' </summary>
    Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea back into the entry boxes and sets EstadoDetalle to 2, so the next
    ''' agregarDetalle overwrites this row instead of appending. Linea must already hold the 1-based
    ''' line.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detMateriaPrima.Rows(Linea - 1).Item("Codigo")
        TextBox9.Tag = detMateriaPrima.Rows(Linea - 1).Item("CodProducto")
        TextBox10.Text = detMateriaPrima.Rows(Linea - 1).Item("Descripcion")
        ' The stored text is converted with CDec before TextoSQL displays it, so non-numeric
        ' stored text would throw here.
        TxtMoneda3.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1).Item("Cantidad")))
        TxtMoneda4.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1).Item("Costo")))
        TxtMoneda18.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1).Item("UltimoCosto")))
        TxtMoneda19.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1).Item("CostoPromedio")))
        TxtMoneda6.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1).Item("Total")))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validates the entry and then saves it. On a missing or zero quantity it sets txtFocus to
    ''' "nolimpia", which makes txtFocus_GotFocus stop before clearing the boxes. The empty-product
    ''' and duplicate checks do not set that value.
    ''' </summary>
    Sub agregarDetalle()
        Dim j As Long
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)

            TextBox9.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        ' Only zero is rejected here. Any other number accepted by IsNumeric passes.
        If CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' Rejects a code already in the list. In edit mode the line being edited is skipped, so
        ' re-saving it unchanged passes. In new mode every row is compared. Any other
        ' EstadoDetalle value compares nothing.
        For j = 1 To detMateriaPrima.Rows.Count
            If EstadoDetalle = 2 And Not j = Linea Then
                If detMateriaPrima.Rows(j - 1).Item("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)

                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detMateriaPrima.Rows(j - 1).Item("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        ' Saves the data, rebuilds the style, clears the boxes, then binds the grid, in that
        ' order.
        Call MakeDataSet()
        Call MakeDataStyle()
        limpiarDetalle()
        ' Makes the last row current, which is the appended line after an add. After an edit the
        ' current row also moves to the last line.
        If detMateriaPrima.Rows.Count > 0 Then
            dgDetalle.DataSource = detMateriaPrima
            Dim r As Integer
            Dim col As New DataGridCell

            r = detMateriaPrima.Rows.Count - 1
            col = New DataGridCell(r, 0)
            dgDetalle.CurrentCell = col

        Else

            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If
    End Sub

    ''' <summary>
    ''' With no loaded line (Linea = 0) it skips the confirmation and the delete, and only rebinds
    ''' the grid. Otherwise, after the user confirms, it removes the row and renumbers Lin.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea = 0 Then GoTo final

        If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fórmula") = MsgBoxResult.Yes Then
            Dim ds As New DataSet
            Dim i As Integer

            ' The index is captured and Linea reset before the delete, so Linea no longer points
            ' at that line even if Delete throws.
            i = Linea - 1
            Linea = 0
            Try
                ' A row added through MakeDataSet and not yet accepted is removed from Rows at
                ' once, so the renumbering loop sees the smaller count.
                detMateriaPrima.Rows(i).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!", WinPopup1)
            End Try
            For i = 0 To detMateriaPrima.Rows.Count - 1
                detMateriaPrima.Rows(i).Item("Lin") = i + 1
            Next
            EstadoDetalle = 0
            MakeTotales()
        Else
            ' On "No", Linea and EstadoDetalle keep their values, and the fields are still cleared
            ' below.
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            TextBox9.Focus()
        End If
        limpiarDetalle()
' Reached directly when no line was loaded, and after either answer.
final:
        If detMateriaPrima.Rows.Count <> 0 Then
            dgDetalle.DataSource = detMateriaPrima
            Dim r As Integer
            Dim col As New DataGridCell

            r = detMateriaPrima.Rows.Count - 1
            col = New DataGridCell(r, 0)
            dgDetalle.CurrentCell = col

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If

        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Ignores clicks while cmdGrabar is disabled and moves focus to cmdNuevo. Otherwise it
    ''' hit-tests the click, loads that line and selects it. Any exception, such as from a click
    ''' outside a data row, is swallowed by the empty Catch.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles dgDetalle.MouseUp
        If Not Me.cmdGrabar.Enabled Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim myDataGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As System.Windows.Forms.DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            ' Column 0 is Lin, so its value is the 1-based line number CargarLinea expects.
            Linea = dgDetalle.Item(myHitTestInfo.Row, 0)
            dgDetalle.Select(myHitTestInfo.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Scrolling only moves focus: to TextBox9 while editing is enabled, otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

        If Me.cmdGrabar.Enabled Then
            TextBox9.Focus()
            Exit Sub
        End If
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Subtotal adds Cantidad only for products whose ACTUALIZARSTOCK value is 1; total adds Total
    ''' for every row. Take quantities 2 (flag 1) and 3 (flag 0) with totals 10 and 15: TxtMoneda5
    ''' gets 2 and TxtMoneda12 gets 25. Each row costs one table lookup per call.
    ''' </summary>
    Private Sub MakeTotales()
        Dim i As Integer
        Dim item As Decimal
        Dim subtotal As Decimal
        Dim total As Decimal

        For i = 1 To detMateriaPrima.Rows.Count
            If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", detMateriaPrima.Rows(i - 1).Item("CODPRODUCTO"), EmpCodigo) = 1 Then
                item = CDec(detMateriaPrima.Rows(i - 1).Item("Cantidad"))
                subtotal = subtotal + item
            End If
            item = CDec(detMateriaPrima.Rows(i - 1).Item("Total"))
            total = total + item

        Next
        ' The Decimal is assigned as text, then TextoSQL is handed that text.
        TxtMoneda5.Text = subtotal
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda12.Text = total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub


    ''' <summary>
    ''' Each If is tested in sequence, not as ElseIf, so one focus event can both save and then
    ''' clear. The Producto-suffixed values drive the product list the same way.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' The text is set to "agregarNuevoDetalle()" before saving. After a successful save,
            ' or a failure that leaves it unchanged, the next If clears the boxes.
            txtFocus.Text = "agregarNuevoDetalle()"
            Call agregarDetalle()
            ' After a quantity error the entries are kept, and focus stays on TxtMoneda3 as
            ' agregarDetalle set it.
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Call agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' A leftover "nolimpia" sends focus back to the product box without saving.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If

        ' Runs the same add-then-clear steps for the product list, using TextBox1 and
        ' agregarDetalleProducto.
        If txtFocus.Text = "lineaProducto" Then
            txtFocus.Text = "agregarNuevoDetalleProducto()"
            Call agregarDetalleProducto()
            If txtFocus.Text = "nolimpiaProducto" Then Exit Sub
            TextBox1.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalleProducto()" Then
            Call agregarNuevoDetalleProducto()
            TextBox1.Focus()
        End If
        If txtFocus.Text = "nolimpiaProducto" Then
            TextBox1.Focus()
        End If

    End Sub


    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Imprimir()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ActivarDesactivarFormula()
    End Sub

    ''' <summary>
    ''' Opens a new maximized, non-modal viewer for the formula number in Textbox4. Val turns
    ''' non-numeric text into 0.
    ''' </summary>
    Private Sub Imprimir()

        Ver = New VerInformes

        reporte = New Reportes.impFormulaFabrica
        reporte.SetDataSource(informe.ImpFormulaFabrica(Val(Textbox4.Text), Candecimales, 0))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Same viewer setup as Imprimir, but the report data takes no formula number.
    ''' </summary>
    Private Sub infFormula()

        Ver = New VerInformes

        reporte = New Reportes.infFormulafabrica
        reporte.SetDataSource(informe.InfFormulaFabrica(Candecimales, 0))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' FlatCheckBox1 holds the current state. After confirmation, the state is flipped only when
    ''' the sentFormula call returns True. The link text is then set to match the checkbox whatever
    ''' the outcome.
    ''' </summary>
    Private Sub ActivarDesactivarFormula()

        If FlatCheckBox1.Checked Then
            If MsgBox("¿Desea desactivar esta Fórmula?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fórmula") = MsgBoxResult.Yes Then
                If sentFormula.DesactivarFabrica(Val(Textbox4.Text), UsuCodigo, EmpCodigo) Then
                    Mensaje("Fórmula desactivada", WinPopup1)
                    FlatCheckBox1.Checked = False
                End If
            End If
        Else
            If MsgBox("¿Desea activar esta Fórmula?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fórmula") = MsgBoxResult.Yes Then
                If sentFormula.ActivarFabrica(Val(Textbox4.Text), UsuCodigo, EmpCodigo) Then
                    Mensaje("Fórmula activada", WinPopup1)
                    FlatCheckBox1.Checked = True
                End If
            End If
        End If
        ' Runs on every path, including "No" and a failed call, so the label always offers the
        ' opposite of the checkbox state.
        If FlatCheckBox1.Checked Then
            LinkLabel3.Text = "Desactivar"
        Else
            LinkLabel3.Text = "Activar"
        End If

    End Sub

    ''' <summary>
    ''' Creates detProducto, replacing any earlier table. Its name must match the "detProducto"
    ''' MappingName in MakeDataStyleProducto. It must run before MakeDataSetProducto touches
    ''' detProducto.
    ''' </summary>
    Private Sub MakeTableProducto()
        Dim dataColumn As DataColumn

        detProducto = New DataTable("detProducto")

        dataColumn = New DataColumn("Lin", GetType(Long))
        Dim dataColumn1 As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim dataColumn2 As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim dataColumn3 As DataColumn = New DataColumn("Descripcion", GetType(String))
        ' CodMedida is a String column here, so the Long code assigned later is stored as text.
        Dim dataColumn5 As DataColumn = New DataColumn("CodMedida", GetType(String))
        Dim dataColumn6 As DataColumn = New DataColumn("Medida", GetType(String))
        Dim dataColumn8 As DataColumn = New DataColumn("Rendimiento", GetType(String))
        Dim dataColumn9 As DataColumn = New DataColumn("Eliminado", GetType(Short))

        detProducto.Columns.Add(dataColumn)
        detProducto.Columns.Add(dataColumn1)
        detProducto.Columns.Add(dataColumn2)
        detProducto.Columns.Add(dataColumn3)
        detProducto.Columns.Add(dataColumn5)
        detProducto.Columns.Add(dataColumn6)
        detProducto.Columns.Add(dataColumn8)
        detProducto.Columns.Add(dataColumn9)

    End Sub

    ''' <summary>
    ''' Style for the product list. Only Lin, Codigo, Descripcion, Medida and Rendimiento are shown,
    ''' using the same width rule as MakeDataStyle.
    ''' </summary>
    Private Sub MakeDataStyleProducto()
        Dim TableStyle As New DataGridTableStyle()
        Dim ColumnStyle As DataGridTextBoxColumn
        TableStyle.MappingName = "detProducto"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Lin"
        ColumnStyle.HeaderText = "Nº"
        ColumnStyle.Width = 50
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Codigo"
        ColumnStyle.HeaderText = "Producto"
        ColumnStyle.Width = 150
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Descripcion"
        ColumnStyle.HeaderText = ""
        ColumnStyle.Width = Width - 720
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Medida"
        ColumnStyle.HeaderText = "Unidad"
        ColumnStyle.Width = 100
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn()
        ColumnStyle.MappingName = "Rendimiento"
        ColumnStyle.HeaderText = "Rendimiento"
        ColumnStyle.Width = 100
        ColumnStyle.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        TableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalleProducto.ReadOnly = True
        dgDetalleProducto.TableStyles.Clear()
        dgDetalleProducto.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' Works like MakeDataSet, using LineaProducto and EstadoDetalleProducto. It stores Rendimiento
    ''' from TxtMoneda7 in place of the quantity and cost columns.
    ''' </summary>
    Private Sub MakeDataSetProducto()
        If EstadoDetalleProducto = 2 Then
            detProducto.Rows(LineaProducto - 1).Item("Codigo") = TextBox1.Text
            detProducto.Rows(LineaProducto - 1).Item("Descripcion") = TextBox3.Text

            Dim codMedida As Long

            codMedida = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", TextBox1.Tag, EmpCodigo)

            detProducto.Rows(LineaProducto - 1).Item("CodMedida") = codMedida
            detProducto.Rows(LineaProducto - 1).Item("Medida") = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", codMedida, EmpCodigo)
            detProducto.Rows(LineaProducto - 1).Item("Rendimiento") = TxtMoneda7.Text
            detProducto.Rows(LineaProducto - 1).Item("Eliminado") = 0
            detProducto.Rows(LineaProducto - 1).Item("CodProducto") = TextBox1.Tag
            ' Ends edit mode so the next save appends.
            LineaProducto = 0
            EstadoDetalleProducto = 0
        Else
            Dim numitems As Integer
            Dim row As DataRow
            Dim codMedida As Long
            ' Same Lin = count + 1 rule as the raw-material list.
            numitems = detProducto.Rows.Count + 1
            row = detProducto.NewRow
            row("Lin") = numitems
            detProducto.Rows.Add(row)
            detProducto.Rows(numitems - 1).Item("Codigo") = TextBox1.Text
            detProducto.Rows(numitems - 1).Item("Descripcion") = TextBox3.Text

            codMedida = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", TextBox1.Tag, EmpCodigo)
            detProducto.Rows(numitems - 1).Item("CodMedida") = codMedida
            detProducto.Rows(numitems - 1).Item("Medida") = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", codMedida, EmpCodigo)
            detProducto.Rows(numitems - 1).Item("Rendimiento") = TxtMoneda7.Text
            detProducto.Rows(numitems - 1).Item("Eliminado") = 0
            detProducto.Rows(numitems - 1).Item("CodProducto") = TextBox1.Tag
        End If
        MakeTotalesProducto()

    End Sub

    Private Sub MakeTotalesProducto()
    End Sub
    ''' <summary>
    ''' Requires a product and a non-zero numeric Rendimiento. On a missing or zero Rendimiento it
    ''' sets txtFocus to "nolimpiaProducto" so the entry is kept.
    ''' </summary>
    Sub agregarDetalleProducto()
        Dim j As Long
        If TextBox1.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)

            TextBox1.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda7.Text) Then
            Mensaje("Ingrese el porcentaje de Rendimiento", WinPopup1)
            txtFocus.Text = "nolimpiaProducto"
            TxtMoneda7.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda7.Text) = 0 Then
            Mensaje("IIngrese el porcentaje de Rendimiento", WinPopup1)
            txtFocus.Text = "nolimpiaProducto"
            TxtMoneda7.Focus()
            Exit Sub
        End If

        ' Same duplicate rule as agregarDetalle: in edit mode line LineaProducto is skipped.
        For j = 1 To detProducto.Rows.Count
            If EstadoDetalleProducto = 2 And Not j = LineaProducto Then
                If detProducto.Rows(j - 1).Item("codigo") = TextBox1.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)

                    TextBox1.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalleProducto = 0 Then
                    If detProducto.Rows(j - 1).Item("codigo") = TextBox1.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox1.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        ' Saves, restyles, clears, then binds, mirroring agregarDetalle.
        Call MakeDataSetProducto()
        Call MakeDataStyleProducto()
        limpiarDetalleProducto()

        ' Makes the last product row current.
        If detProducto.Rows.Count > 0 Then
            dgDetalleProducto.DataSource = detProducto
            Dim r As Integer
            Dim col As New DataGridCell

            r = detProducto.Rows.Count - 1
            col = New DataGridCell(r, 0)
            dgDetalleProducto.CurrentCell = col

        Else

            dgDetalleProducto.TableStyles.Clear()
            dgDetalleProducto.DataSource = Nothing

        End If
    End Sub
    ''' <summary>
    ''' Clears the product entry boxes. Volcar3 is brought to the front and Volcar4 sent to the
    ''' back.
    ''' </summary>
    Private Sub limpiarDetalleProducto()
        Volcar3.BringToFront()
        Volcar4.SendToBack()
        TextBox1.Text = ""
        TextBox3.Text = ""
        TxtMoneda7.Text = ""
    End Sub
    ''' <summary>
    ''' Clears the product entry boxes and focuses TextBox1 without changing EstadoDetalleProducto.
    ''' </summary>
    Sub agregarNuevoDetalleProducto()
        limpiarDetalleProducto()
        TextBox1.Focus()
    End Sub
End Class
End Namespace
