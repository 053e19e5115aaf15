' Keeps the adjustment's detail lines in the in-memory DataTable detAjustes, shows them in the
' read-only grid dgDetalle, and keeps a running total in TxtMoneda12. agregarDetalle validates the
' entry boxes. MakeDataSet then appends a row or overwrites one, MakeTotales re-sums, and
' MakeDataStyle rebuilds the grid layout. Clicking a grid row sets Linea and calls CargarLinea,
' which loads the row back into the boxes and sets EstadoDetalle to 2 so that the next save
' overwrites that row instead of appending. Linea is a 1-based line number matching the Lin
' column, and rows are addressed as Rows(Linea - 1). The hidden txtFocus box passes text commands
' between focus changes and the add routine.
Namespace Stock
Partial Public Class AjusteConsignacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds an empty detAjustes with the columns the rest of the code reads by name; the table
    ''' name must stay detAjustes because MakeDataStyle maps its grid style by that name. Quantities
    ''' and amounts are stored as strings copied from the text boxes and are converted back to
    ''' Decimal when read.
    ''' </summary>
    Private Sub MakeTable()
        'creo nuevo dataTable'
        detAjustes = New System.Data.DataTable("detAjustes")

        'columnas de el DataTable'
        Dim CL As New System.Data.DataColumn("Lin", Type.GetType("System.Int64"))
        Dim CC As New System.Data.DataColumn("Codigo", Type.GetType("System.String"))
        Dim CCP As New System.Data.DataColumn("CodProducto", Type.GetType("System.Int64"))
        Dim CD As New System.Data.DataColumn("Descripcion", Type.GetType("System.String"))
        Dim CantMD As New System.Data.DataColumn("Cantidad", Type.GetType("System.String"))
        Dim CE As New System.Data.DataColumn("Eliminado", Type.GetType("System.Int16"))
        Dim CU As New System.Data.DataColumn("UltimoCosto", Type.GetType("System.String"))

        Dim CCpro As New System.Data.DataColumn("Costopromedio", Type.GetType("System.String"))
        Dim CCosto As New System.Data.DataColumn("Costo", Type.GetType("System.String"))
        Dim CtotalDetalle As New System.Data.DataColumn("Total", Type.GetType("System.String"))
        'añado columnas al Datatable'
        detAjustes.Columns.Add(CL)
        detAjustes.Columns.Add(CC)
        detAjustes.Columns.Add(CD)
        detAjustes.Columns.Add(CantMD)
        detAjustes.Columns.Add(CE)
        detAjustes.Columns.Add(CCP)

        detAjustes.Columns.Add(CCpro)
        detAjustes.Columns.Add(CU)
        detAjustes.Columns.Add(CCosto)
        detAjustes.Columns.Add(CtotalDetalle)

    End Sub
    ''' <summary>
    ''' Writes the entry boxes into detAjustes: with EstadoDetalle = 2 it overwrites the row chosen
    ''' by Linea, otherwise it appends a row. CodProducto is taken from TextBox9.Tag, so the product
    ''' code box must carry its key in the tag before this runs.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim F As DataRow
        If EstadoDetalle = 2 Then 'ACTUALIZAR DATAROW
            detAjustes.Rows(Me.Linea - 1).Item("Codigo") = TextBox9.Text
            detAjustes.Rows(Me.Linea - 1).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows(Me.Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detAjustes.Rows(Me.Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows(Me.Linea - 1).Item("Costopromedio") = TxtMoneda19.Text

            detAjustes.Rows(Me.Linea - 1).Item("Costo") = TxtMoneda4.Text
            detAjustes.Rows(Me.Linea - 1).Item("Total") = TxtMoneda6.Text
            detAjustes.Rows(Me.Linea - 1).Item("Eliminado") = 0
            detAjustes.Rows(Me.Linea - 1).Item("CodProducto") = TextBox9.Tag
            ' Resetting both values ends edit mode, so the next entry is appended instead of
            ' overwriting this row again.
            Me.Linea = 0
            Me.EstadoDetalle = 0
        Else

            Dim N As Integer 'variable que controla el numero de lineas'
            ' Lin is the 1-based position the new row will take: with 3 rows present, N is 4 and
            ' the row lands at index 3, which is where the following lines write.
            N = detAjustes.Rows.Count + 1
            'creo nuevo DataRow'
            F = detAjustes.NewRow()
            F.Item("Lin") = N
            'agrego Datarow a DataTable'
            detAjustes.Rows.Add(F)
            detAjustes.Rows(N - 1).Item("Codigo") = TextBox9.Text
            detAjustes.Rows(N - 1).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows(N - 1).Item("Cantidad") = TxtMoneda3.Text
            detAjustes.Rows(N - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows(N - 1).Item("Costopromedio") = TxtMoneda19.Text
            detAjustes.Rows(N - 1).Item("Costo") = TxtMoneda4.Text
            detAjustes.Rows(N - 1).Item("Total") = TxtMoneda6.Text
            detAjustes.Rows(N - 1).Item("Eliminado") = 0
            detAjustes.Rows(N - 1).Item("CodProducto") = TextBox9.Tag
        End If
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Creates a fresh style on each call; only Lin, Codigo, Descripcion, Cantidad, Costopromedio
    ''' and Total get column styles, so CodProducto, Eliminado, UltimoCosto and Costo stay hidden in
    ''' the grid.
    ''' </summary>
    Private Sub MakeDataStyle()
        '/ creo nuevo DataGridTableStyle '/
        Dim MyGridStyle As New DataGridTableStyle
        MyGridStyle.MappingName = "detAjustes"
        MyGridStyle.AlternatingBackColor = Color.LightGray
        MyGridStyle.AllowSorting = False

        '/ creo DataGridTextBoxColumn '/
        Dim TB As DataGridTextBoxColumn

        TB = New DataGridTextBoxColumn
        TB.MappingName = "Lin"
        TB.HeaderText = "Nº"
        TB.Width = 50
        MyGridStyle.GridColumnStyles.Add(TB)


        TB = New DataGridTextBoxColumn
        TB.MappingName = "Codigo"
        TB.HeaderText = "Producto"
        TB.Width = 150
        MyGridStyle.GridColumnStyles.Add(TB)


        TB = New DataGridTextBoxColumn
        TB.MappingName = "Descripcion"
        TB.HeaderText = ""
        ' The description column takes what is left of the form width, e.g. a 1000-pixel form
        ' gives 1000 - 520 - 100 = 380 pixels.
        TB.Width = Me.Width - 520 - 100
        MyGridStyle.GridColumnStyles.Add(TB)


        TB = New DataGridTextBoxColumn
        TB.MappingName = "Cantidad"
        TB.HeaderText = "Cantidad"
        TB.Width = 100
        TB.Alignment = HorizontalAlignment.Right
        MyGridStyle.GridColumnStyles.Add(TB)


        TB = New DataGridTextBoxColumn
        TB.MappingName = "Costopromedio"
        ' The column headed Costo shows the average-cost field, not the Costo column.
        TB.HeaderText = "Costo"
        TB.Width = 100
        TB.Alignment = HorizontalAlignment.Right
        MyGridStyle.GridColumnStyles.Add(TB)

        TB = New DataGridTextBoxColumn
        TB.MappingName = "Total"
        TB.HeaderText = "Sub Total"
        TB.Width = 100
        TB.Alignment = HorizontalAlignment.Right
        MyGridStyle.GridColumnStyles.Add(TB)


        '//colores
        MyGridStyle.SelectionBackColor = Color.PaleGreen
        '/bloquear detalle'
        Me.dgDetalle.ReadOnly = True
        ' The previous style is cleared first because the grid's style collection refuses a second
        ' style with the same MappingName, and this method runs on every add.
        dgDetalle.TableStyles.Clear() '/limpio L'
        dgDetalle.TableStyles.Add(MyGridStyle) '/añado MG'
    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        Me.TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Copies the row at Linea - 1 back into the entry boxes, converting the stored strings with
    ''' CDec. Setting EstadoDetalle to 2 last switches agregarDetalle and MakeDataSet into overwrite
    ''' mode for this row.
    ''' </summary>
    Private Sub CargarLinea()
        Me.TextBox9.Text = detAjustes.Rows(Me.Linea - 1).Item("Codigo")
        Me.TextBox9.Tag = detAjustes.Rows(Me.Linea - 1).Item("CodProducto")
        Me.TextBox10.Text = detAjustes.Rows(Me.Linea - 1).Item("Descripcion")
        Me.TxtMoneda3.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1).Item("Cantidad")))
        Me.TxtMoneda4.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1).Item("Costo")))
        Me.TxtMoneda18.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1).Item("UltimoCosto")))
        ' The name differs in case from the created column Costopromedio; DataTable column lookup
        ' falls back to a case-insensitive match, so it still resolves.
        Me.TxtMoneda19.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1).Item("CostoPromedio")))
        Me.TxtMoneda6.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1).Item("Total")))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validates the entry boxes, rejects a product code already in the detail, then saves the line
    ''' and refreshes the grid. Each rejection shows a popup and returns before anything is written.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If IsNumeric(TxtMoneda3.Text) = False Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            ' Writing nolimpia tells txtFocus_GotFocus to keep the typed values so the user can
            ' correct the quantity.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        Else
            ' A numeric zero passes IsNumeric but is still rejected here.
            If CDec(TxtMoneda3.Text) = 0 Then
                Mensaje("Ingrese la cantidad", WinPopup1)
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
                Exit Sub
            End If
        End If

        Dim fila As Long
        Dim nFilas As Long
        nFilas = detAjustes.Rows.Count

        For fila = 1 To nFilas
            If EstadoDetalle = 2 And fila <> Me.Linea Then
                If detAjustes.Rows(fila - 1).Item("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            ElseIf EstadoDetalle = 0 Then
                If detAjustes.Rows(fila - 1).Item("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next
        ' The row must be written before limpiarDetalle runs, since MakeDataSet reads the very
        ' boxes it clears.
        MakeDataSet() 'metodo que cargara el DataSet'
        MakeDataStyle() 'metodo que limpia la grilla '
        limpiarDetalle()

        ' With rows present the grid is bound, the cursor goes to the last row and both radio
        ' buttons are locked while the detail has lines; an empty detail unbinds the grid and
        ' unlocks them.
        If detAjustes.Rows.Count > 0 Then
            dgDetalle.DataSource = detAjustes
            Dim UltimaFila As Integer = detAjustes.Rows.Count - 1
            Dim F As New DataGridCell(UltimaFila, 0)
            dgDetalle.CurrentCell = F
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Deletes the line chosen by Linea after a Yes/No confirmation, then renumbers Lin and rebinds
    ''' the grid. With Linea = 0 nothing is deleted and only the refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim res, krow As Integer

        If Me.Linea <> 0 Then

            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                res = Me.Linea - 1 'resto un registro para volverlo indice.
                ' Linea is cleared before the delete is tried, so no line stays selected even when
                ' the delete fails and the popup is shown.
                Me.Linea = 0
                Try
                    detAjustes.Rows(res).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                ' Rows at indexes 0, 1, 2 get Lin 1, 2, 3, keeping Lin equal to index plus one,
                ' which the Rows(Linea - 1) lookups rely on.
                For krow = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(krow).Item("Lin") = krow + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If

        ' Same rebinding and radio-button locking as at the end of agregarDetalle.
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            Dim Fila As Integer = detAjustes.Rows.Count - 1
            Dim F As New DataGridCell(Fila, 0)
            dgDetalle.CurrentCell = F
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Picks a line for editing, but only while cmdGrabar is enabled, which the code treats as the
    ''' sign that a document is being edited.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then cmdNuevo.Focus() : Exit Sub  'esto indica que no estamos cargando un comprobante y evitamos errores'
        ' The empty Catch swallows any error from the hit test or the load, so such a click has no
        ' further effect.
        Try
            Dim myDataGrid As System.Windows.Forms.DataGrid = CType(sender, System.Windows.Forms.DataGrid)
            Dim Hti As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            ' Linea is read from grid column 0, the Lin column, not from the hit row index, so Lin
            ' must equal the row index plus one.
            Me.Linea = dgDetalle.Item(Hti.Row, 0)
            Me.dgDetalle.Select(Hti.Row)
            CargarLinea()

        Catch
        Finally
        End Try

    End Sub
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()

        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sums every row's Total string, converted implicitly to Decimal: totals 100 and 250 give 350,
    ''' and an empty detail gives 0. TextoSQL is then handed the text to reformat the box.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Fila As Integer
        Dim nFilas As Integer
        Dim Linea, TotalCabecera As Decimal
        Fila = 1
        nFilas = detAjustes.Rows.Count
        TotalCabecera = 0
        While (Fila <= nFilas)
            Linea = detAjustes.Rows(Fila - 1).Item("Total")
            TotalCabecera = TotalCabecera + Linea
            Fila = Fila + 1
        End While
        TxtMoneda12.Text = TotalCabecera
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    ''' <summary>
    ''' txtFocus acts as a command slot read on focus. For linea its text is first set to
    ''' agregarNuevoDetalle(), which agregarDetalle replaces with nolimpia only on a quantity error.
    ''' So after a save, or after an empty or duplicate product code, the second check clears the
    ''' boxes; after a quantity error the handler exits at once, keeping the boxes and the focus on
    ''' the quantity.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        'Se utiliza un campo como te_fecha, para laburar lo mas comodo posible
        If txtFocus.Text = "linea" Then 'Detector de linea'
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' A later focus with nolimpia still set only moves the cursor to the product code box.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, which returns focus to the product code box while
    ''' editing.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F9 opens the product lookup over PRODUCTOS; with no Handles clause, this runs only where it
    ''' is attached as a KeyDown handler.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then 'BUSCAR PRODUCTOS
            MdBuscador.Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                txtNumSucursal.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The supplier number is checked against PROVEEDOR for company EmpCodigo, with Label14 given
    ''' for the name; whatever text comes back is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label14, "CODPROVEEDOR", "PROVEEDOR", "ltrim(rtrim(isnull(APELLIDO,'')) + ' ' + rtrim(isnull(NOMBRE,'')))", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' Each toolbar button delegates to the form method of the matching name.
    ''' </summary>
    Private Sub cmdNuevo_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdModificar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdAnterior_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdGrabar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdSiguiente_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdCancelar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdUltimo_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdEliminar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdBuscar_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Enter (13) moves focus to txtFocus, firing its command handling. An asterisk (42) opens the
    ''' supplier search; when a supplier is picked (nonzero key), its key goes into the Tag, its
    ''' number into the text and its name into Label14.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "ltrim(rtrim(isnull(APELLIDO,'')) + ' ' + rtrim(isnull(NOMBRE,'')))", "Nombre", "isnull(NUMCEDULA, '')", "DNI", "isnull(RUC, '')", "RUC", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox5.Text = MdBuscador.Campo_numero_tablas.Trim
                Label14.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Zeroing KeyAscii marks the asterisk as handled below, so it is not typed into the
            ' box.
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdimprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdimprimir.Click
        ImprimirComprobante()
    End Sub

End Class
End Namespace
