' Builds the production order's two detail grids: the list of products to make (dtProductos) and
' the raw materials those products consume (dtMateriaPrima). CargarMateriaPrima reads a formula's
' materials, scales each quantity by the requested yield, converts costs into the order currency
' and splits each quantity across branches according to their stock. It writes one grid row per
' branch through MakeDatasetMateriaPrima. Each row is first staged in form controls (TextBox11,
' TextBox12, TextBox13, TxtMoneda6, TxtMoneda7, TextBox6.Tag, Label15) and then copied in, so
' those controls must be filled before each call and are cleared afterwards by
' AgregarNuevaMateriaPrima. Rows with branch code 0 hold quantity that no branch could cover;
' SeleccionarMateriaPrima highlights them, and clicking one lets the user enter a branch. The
' remaining handlers move focus between header fields with the arrow keys and swap hover images on
' two buttons.
Imports System.Data.SqlClient
Imports BD.Datos
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports FacturacionElectronica
Imports Stock.Emailer
Namespace Stock
Partial Public Class Maquina2

    Private Sub EliminarProductos()
        ' linea is the selected product row, or -1 when none is selected, so nothing is deleted
        ' without a prior grid click.
        If linea >= 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Orden de Producción") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                Dim lineaAux As Integer
                lineaAux = linea
                ' linea is reset before the delete so that the form is left with no selected line
                ' even if the delete throws.
                linea = -1
                Try
                    dtProductos.Rows(lineaAux).Delete()
                    ' Materials are rebuilt from scratch by CargarMateriaPrima, so the whole
                    ' materials table is emptied rather than only the deleted product's share.
                    dtMateriaPrima.Rows.Clear()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                For i As Integer = 0 To dtProductos.Rows.Count - 1
                    dtProductos.Rows(i).Item("Lin") = i + 1
                Next
                ' estadoDetalle is set back to 0 after a delete; dgProductos_MouseUp sets it to 2
                ' when a line is chosen for editing.
                estadoDetalle = 0
            Else
                dgProductos.UnSelect(dgProductos.CurrentRowIndex)
            End If
        End If
        ' If products remain, the grid is rebound and the cursor is placed on the last row.
        ' Otherwise both grids and the header currency fields are reset.
        If dtProductos.Rows.Count <> 0 Then
            dgProductos.DataSource = dtProductos
            Dim cellProductos As New DataGridCell(dtProductos.Rows.Count - 1, 0)
            dgProductos.CurrentCell = cellProductos
        Else
            dgProductos.TableStyles.Clear()
            dgProductos.DataSource = Nothing
            dgMateriaPrima.TableStyles.Clear()
            dgMateriaPrima.DataSource = Nothing
            TextBox8.Tag = 0
            TextBox8.Text = ""
            Label11.Text = ""
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        End If
        AgregarNuevosProductos()
    End Sub

    ''' <summary>
    ''' tipo 0 builds materials from the formula of the product in TextBox9.Tag for the branch in
    ''' TextBox2.Tag and allocates them by stock. Any other value reloads the stored materials of
    ''' the order numbered in TextBox1 with their saved branches.
    ''' </summary>
    Private Sub CargarMateriaPrima(Optional ByVal tipo As Integer = 0)
        Dim dt As New DataTable
        Dim dtSucursal As New DataTable
        dt.Rows.Clear()
        If tipo = 0 Then
            dt = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase)
        Else
            dt = sentOrdenProduccion.DsRecorrerMateriaPrima(Val(TextBox1.Text))
        End If
        AgregarNuevaMateriaPrima()
        dtMateriaPrima.Rows.Clear()
        Try
            ' rendimiento is looked up for the product in TextBox9.Tag among the rows with ESTADO
            ' = 1. It is the formula's base yield, against which the requested quantity aux is
            ' compared when quantities are scaled below.
            rendimiento = funcion.Descripcion_Tabla("''), (RENDIMIENTO", "PRODUCCIONFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            For i As Integer = 0 To dt.Rows.Count - 1
                TextBox11.Tag = dt.Rows(i).Item("CODPRODUCTO")
                TextBox11.Text = dt.Rows(i).Item("CODIGOBARRA")
                TextBox12.Text = dt.Rows(i).Item("PRODUCTO")
                TextBox13.Tag = dt.Rows(i).Item("CODMEDIDA")
                TextBox13.Text = dt.Rows(i).Item("DESMEDIDA")
                costo = dt.Rows(i).Item("COSTOPROMEDIO")
                If tipo = 0 Then
                    ' Cost is converted only when the material's currency differs from the order
                    ' currency in TextBox8.Tag. For example, a cost of 10 with a product rate of 7
                    ' and an order rate in TxtMoneda1 of 3.5 gives 10 * 7 / 3.5 = 20.
                    If Val(TextBox8.Tag) <> Val(dt.Rows(i).Item("CODMONEDA")) Then
                        cotizacionProducto = funcion.Moneda_Cotizacion(EmpCodigo, Val(dt.Rows(i).Item("CODMONEDA")), Fecha1.FechaCadena).Tables("Table").Rows(0).Item("Cotizacion1venta")
                        cotizacionMoneda = TxtMoneda1.Text
                        costo = (costo * cotizacionProducto) / cotizacionMoneda
                    End If
                End If
                ' The values are staged in the controls because MakeDatasetMateriaPrima reads cost
                ' and quantity from TxtMoneda7 and TxtMoneda6, not from these variables.
                TxtMoneda7.TextoSQL(CStr(Math.Round(costo, 5)))
                aux = TxtMoneda3.Text
                cantidad = dt.Rows(i).Item("CANTIDAD")
                If tipo = 0 Then
                    stock = dt.Rows(i).Item("STOCK")
                    ' The formula quantity is scaled linearly to the requested amount. For
                    ' example, 4 units for a base yield of 10, with aux = 25, gives 4 * 25 / 10 =
                    ' 10.
                    If aux <> rendimiento Then
                        cantidad = (cantidad * aux) / rendimiento
                    End If
                    ' stock is the availability returned for the current branch. At zero, the
                    ' whole quantity is sought in the other branches listed by
                    ' DsMateriaPrimaSucursal.
                    Select Case stock
                        Case 0
                            diferencia = cantidad
                            dtSucursal.Rows.Clear()
                            dtSucursal = sentOrdenProduccion.DsMateriaPrimaSucursal(Val(TextBox11.Tag), Val(TextBox2.Tag))
                            For j As Integer = 0 To dtSucursal.Rows.Count - 1
                                TextBox6.Tag = dtSucursal.Rows(j).Item("CODSUCURSAL")
                                Label15.Text = dtSucursal.Rows(j).Item("DESSUCURSAL")
                                stock = dtSucursal.Rows(j).Item("CANTIDAD")
                                ' The cases are tested in order: nothing left ends the walk; if
                                ' the branch covers the rest, it takes the rest; otherwise it
                                ' takes all its stock and the remainder carries on. For example,
                                ' 10 needed with branches holding 4 and 3 yields rows of 4 and 3
                                ' and leaves 3.
                                Select Case diferencia
                                    Case 0
                                        Exit For
                                    Case Is <= stock
                                        TxtMoneda6.TextoSQL(CStr(Math.Round(diferencia, 5)))
                                        MakeDatasetMateriaPrima()
                                        diferencia = 0
                                        Exit For
                                    Case Is > stock
                                        diferencia = diferencia - stock
                                        TxtMoneda6.TextoSQL(CStr(Math.Round(stock, 5)))
                                        MakeDatasetMateriaPrima()
                                End Select
                            Next
                            ' Whatever no branch could supply becomes a row with branch 0 and an
                            ' empty name. SeleccionarMateriaPrima later highlights it and lets the
                            ' user choose a branch.
                            If diferencia > 0 Then
                                TextBox6.Tag = 0
                                Label15.Text = ""
                                TxtMoneda6.TextoSQL(CStr(Math.Round(diferencia, 5)))
                                MakeDatasetMateriaPrima()
                            End If
                        ' When the current branch has stock, it is used first. For example, 10
                        ' needed with 6 on hand gives a row of 6 for the branch in TextBox2.Tag,
                        ' and the missing 4 is sought elsewhere.
                        Case Else
                            Select Case cantidad
                                Case Is <= stock
                                    TextBox6.Tag = TextBox2.Tag
                                    Label15.Text = Label2.Text
                                    TxtMoneda6.TextoSQL(CStr(Math.Round(cantidad, 5)))
                                    MakeDatasetMateriaPrima()
                                Case Is > stock
                                    TextBox6.Tag = TextBox2.Tag
                                    Label15.Text = Label2.Text
                                    TxtMoneda6.TextoSQL(CStr(Math.Round(stock, 5)))
                                    MakeDatasetMateriaPrima()
                                    diferencia = cantidad - stock
                                    dtSucursal.Rows.Clear()
                                    dtSucursal = sentOrdenProduccion.DsMateriaPrimaSucursal(Val(TextBox11.Tag), Val(TextBox2.Tag))
                                    ' If no other branch is listed, the shortfall goes directly
                                    ' into a single branch-0 row.
                                    If dtSucursal.Rows.Count = 0 Then
                                        TextBox6.Tag = 0
                                        Label15.Text = ""
                                        TxtMoneda6.TextoSQL(CStr(Math.Round(diferencia, 5)))
                                        MakeDatasetMateriaPrima()
                                    Else
                                        For j As Integer = 0 To dtSucursal.Rows.Count - 1
                                            TextBox6.Tag = dtSucursal.Rows(j).Item("CODSUCURSAL")
                                            Label15.Text = dtSucursal.Rows(j).Item("DESSUCURSAL")
                                            stock = dtSucursal.Rows(j).Item("CANTIDAD")
                                            Select Case diferencia
                                                Case 0
                                                    Exit For
                                                Case Is <= stock
                                                    TxtMoneda6.TextoSQL(CStr(Math.Round(diferencia, 5)))
                                                    MakeDatasetMateriaPrima()
                                                    diferencia = 0
                                                    Exit For
                                                Case Is > stock
                                                    diferencia = diferencia - stock
                                                    TxtMoneda6.TextoSQL(CStr(Math.Round(stock, 5)))
                                                    MakeDatasetMateriaPrima()
                                            End Select
                                        Next
                                        If diferencia > 0 Then
                                            TextBox6.Tag = 0
                                            Label15.Text = ""
                                            TxtMoneda6.TextoSQL(CStr(Math.Round(diferencia, 5)))
                                            MakeDatasetMateriaPrima()
                                        End If
                                    End If
                            End Select
                    End Select
                Else
                    ' Reloaded rows keep the branch and quantity they were saved with; no scaling,
                    ' currency conversion or stock split is applied.
                    TextBox6.Tag = dt.Rows(i).Item("CODSUCURSAL")
                    Label15.Text = dt.Rows(i).Item("DESSUCURSAL")
                    TxtMoneda6.TextoSQL(CStr(Math.Round(cantidad, 5)))
                    MakeDatasetMateriaPrima()
                End If
                ' Clears the staged values between materials so that no field carries over into
                ' the next material's rows.
                AgregarNuevaMateriaPrima()
            Next
        Catch ex As Exception
            ' Any failure while building rows is shown as raw exception text. Rows added before
            ' the failure stay in the table.
            MsgBox(ex.ToString())
        Finally
            dt.Dispose()
            ' The Finally block always restyles the grid and resets the product inputs, whether or
            ' not the load succeeded.
            MakeStyleMateriaPrima()
            AgregarNuevosProductos()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the empty materials table. CANTIDAD, COSTO and TOTAL are string columns, so any
    ''' arithmetic on them must convert first, as MakeDatasetMateriaPrima does with CDec.
    ''' </summary>
    Private Sub MakeTableMateriaPrima()
        Dim dcLin As New DataColumn("LIN", GetType(System.Int64))
        Dim dcCodSucursal As New DataColumn("CODSUCURSAL", GetType(System.Int32))
        Dim dcSucursal As New DataColumn("SUCURSAL", GetType(System.String))
        Dim dcCodProducto As New DataColumn("CODPRODUCTO", GetType(System.Int32))
        Dim dcCodigoBarra As New DataColumn("CODIGOBARRA", GetType(System.String))
        Dim dcProducto As New DataColumn("PRODUCTO", GetType(System.String))
        Dim dcCantidad As New DataColumn("CANTIDAD", GetType(System.String))
        Dim dcCosto As New DataColumn("COSTO", GetType(System.String))
        Dim dcTotal As New DataColumn("TOTAL", GetType(System.String))
        Dim dcCodMedida As New DataColumn("CODMEDIDA", GetType(System.String))
        Dim dcDesMedida As New DataColumn("DESMEDIDA", GetType(System.String))

        ' The table name must equal the MappingName set in MakeStyleMateriaPrima, or the grid
        ' ignores the style and shows default columns.
        dtMateriaPrima = New DataTable("dtMateriaPrima")
        dtMateriaPrima.Clear()
        dtMateriaPrima.Columns.Add(dcLin)
        dtMateriaPrima.Columns.Add(dcCodSucursal)
        dtMateriaPrima.Columns.Add(dcSucursal)
        dtMateriaPrima.Columns.Add(dcCodProducto)
        dtMateriaPrima.Columns.Add(dcCodigoBarra)
        dtMateriaPrima.Columns.Add(dcProducto)
        dtMateriaPrima.Columns.Add(dcCantidad)
        dtMateriaPrima.Columns.Add(dcCosto)
        dtMateriaPrima.Columns.Add(dcTotal)
        dtMateriaPrima.Columns.Add(dcCodMedida)
        dtMateriaPrima.Columns.Add(dcDesMedida)
    End Sub

    ''' <summary>
    ''' Appends one materials row built from the staged control values.
    ''' </summary>
    Private Sub MakeDatasetMateriaPrima()
        ' i is not declared here, so it is a shared field that SeleccionarMateriaPrima also
        ' overwrites. It holds the 1-based line number, so the new row sits at index i - 1; with 3
        ' existing rows, LIN becomes 4 at index 3.
        i = dtMateriaPrima.Rows.Count + 1
        dtMateriaPrima.Rows.Add(dtMateriaPrima.NewRow)
        dtMateriaPrima.Rows(i - 1).Item("LIN") = i
        dtMateriaPrima.Rows(i - 1).Item("CODSUCURSAL") = TextBox6.Tag
        dtMateriaPrima.Rows(i - 1).Item("SUCURSAL") = Label15.Text
        dtMateriaPrima.Rows(i - 1).Item("CODPRODUCTO") = TextBox11.Tag
        dtMateriaPrima.Rows(i - 1).Item("CODIGOBARRA") = TextBox11.Text
        dtMateriaPrima.Rows(i - 1).Item("PRODUCTO") = TextBox12.Text
        dtMateriaPrima.Rows(i - 1).Item("CANTIDAD") = TxtMoneda6.Text
        dtMateriaPrima.Rows(i - 1).Item("COSTO") = TxtMoneda7.Text
        ' The subtotal is cost times quantity, rounded to canDecimalesRedondeo places; for
        ' example, a cost of 2.5 and a quantity of 4 give 10.
        dtMateriaPrima.Rows(i - 1).Item("TOTAL") = Math.Round(CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text), canDecimalesRedondeo)
        dtMateriaPrima.Rows(i - 1).Item("CODMEDIDA") = TextBox13.Tag
        dtMateriaPrima.Rows(i - 1).Item("DESMEDIDA") = TextBox13.Text
    End Sub

    ''' <summary>
    ''' Only the listed columns appear in the grid, so CODSUCURSAL, CODPRODUCTO and CODMEDIDA stay
    ''' in the table but are not shown.
    ''' </summary>
    Private Sub MakeStyleMateriaPrima()
        Dim cmsMedida As New DataGridTableStyle
        cmsMedida.MappingName = "dtMateriaPrima"
        cmsMedida.AlternatingBackColor = Color.LightGray
        cmsMedida.AllowSorting = False
        cmsMedida.ReadOnly = True

        Dim cs As DataGridTextBoxColumn
        cs = New DataGridTextBoxColumn
        cs.MappingName = "LIN"
        cs.HeaderText = "Nº"
        cs.Width = 50
        cmsMedida.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "SUCURSAL"
        cs.HeaderText = "Sucursal"
        cs.Width = 150
        cmsMedida.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CODIGOBARRA"
        cs.HeaderText = "Materia Prima"
        cs.Width = 150
        cmsMedida.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "PRODUCTO"
        cs.HeaderText = ""
        ' The product column takes whatever width is left, so it grows or shrinks with the form
        ' width, 870 pixels narrower than the form.
        cs.Width = Me.Width - 870
        cmsMedida.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "DESMEDIDA"
        cs.HeaderText = "Medida"
        cs.Width = 100
        cmsMedida.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CANTIDAD"
        cs.HeaderText = "Cantidad"
        cs.Width = 100
        cs.Alignment = HorizontalAlignment.Right
        cmsMedida.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "COSTO"
        cs.HeaderText = "Costo"
        cs.Width = 100
        cs.Alignment = HorizontalAlignment.Right
        cmsMedida.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "TOTAL"
        cs.HeaderText = "Sub Total"
        cs.Width = 100
        cs.Alignment = HorizontalAlignment.Right
        cmsMedida.GridColumnStyles.Add(cs)

        cmsMedida.SelectionBackColor = Color.SteelBlue
        dgMateriaPrima.ReadOnly = True
        ' The old styles are cleared first because the grid accepts only one style per
        ' MappingName, and this method runs on every load.
        dgMateriaPrima.TableStyles.Clear()
        dgMateriaPrima.TableStyles.Add(cmsMedida)
    End Sub

    ''' <summary>
    ''' Runs the full refresh in order: load and allocate, style, bind, highlight the branch-0 rows,
    ''' move the cursor to the last row, then clear the inputs.
    ''' </summary>
    Private Sub AgregarMateriaPrima()
        CargarMateriaPrima(0)
        MakeStyleMateriaPrima()
        dgMateriaPrima.DataSource = dtMateriaPrima
        SeleccionarMateriaPrima()
        Dim posCelda As New DataGridCell(dtMateriaPrima.Rows.Count - 1, 0)
        dgMateriaPrima.CurrentCell = posCelda
        AgregarNuevaMateriaPrima()
    End Sub

    Private Sub AgregarNuevaMateriaPrima()
        TextBox11.Text = ""
        TextBox11.Tag = "0"
        TextBox12.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TextBox13.Text = ""
        TextBox13.Tag = "0"
        TextBox6.Tag = "0"
        TextBox6.Text = ""
        Label15.Text = ""
    End Sub

    ''' <summary>
    ''' Highlights exactly the rows with branch code 0, which are the quantities still waiting for a
    ''' branch, and unselects every other row so earlier clicks do not leave stray highlights.
    ''' </summary>
    Private Sub SeleccionarMateriaPrima()
        For i = 0 To dtMateriaPrima.Rows.Count - 1
            If Val(dtMateriaPrima.Rows(i).Item("CODSUCURSAL")) = 0 Then
                dgMateriaPrima.Select(i)
            Else
                dgMateriaPrima.UnSelect(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each pair of buttons swaps between two images: moving over the first shows the second, and
    ''' leaving the second restores the first.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Clicks select a product line only while cmdGrabar is enabled. Otherwise focus goes to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub dgProductos_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgProductos.MouseUp
        If cmdGrabar.Enabled = True Then
            Dim i As Integer
            Try
                ' The previous line is kept so it can be restored if the selection or
                ' CargarLineaProductos throws.
                i = linea
                linea = dgProductos.CurrentRowIndex
                dgProductos.Select(linea)
                ' estadoDetalle is set to 2 when an existing line is chosen for editing;
                ' EliminarProductos sets it back to 0.
                estadoDetalle = 2
                CargarLineaProductos()
            Catch ex As Exception
                linea = i
            Finally
                TextBox9.Focus()
            End Try
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub dgMateriaPrima_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMateriaPrima.MouseUp
        If cmdGrabar.Enabled = True Then
            Try
                ' Only a branch-0 row unlocks TextBox6 for entering a branch. The material's code,
                ' barcode and name are copied into TextBox14 and Label20 so the chosen branch can
                ' be tied to that material.
                If Val(dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CODSUCURSAL")) = 0 Then
                    TextBox6.ReadOnly = False
                    TextBox6.Tag = "0"
                    TextBox6.Text = ""
                    Label15.Text = ""
                    TextBox14.Tag = Val(dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CODPRODUCTO"))
                    TextBox14.Text = dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CODIGOBARRA")
                    Label20.Text = dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("PRODUCTO")
                    TextBox6.Focus()
                Else
                    TextBox6.ReadOnly = True
                    TextBox6.Tag = "0"
                    TextBox6.Text = ""
                    Label15.Text = ""
                    TextBox14.Tag = "0"
                    TextBox14.Text = ""
                    Label20.Text = ""
                    TextBox9.Focus()
                End If
            Catch ex As Exception
                TextBox6.ReadOnly = True
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""
                TextBox14.Tag = "0"
                TextBox14.Text = ""
                Label20.Text = ""
                TextBox9.Focus()
            Finally
                ' A click changes the grid selection, so the branch-0 highlighting is reapplied on
                ' every click.
                SeleccionarMateriaPrima()
            End Try
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move focus around a closed ring of header fields: TextBox2, TextBox3, TextBox4,
    ''' TextBox5, Fecha1, TextBox7, TextBox8, TxtMoneda1, TxtMoneda2, TextBox9, TxtMoneda3,
    ''' TxtMoneda4 and back to TextBox2. Each handler names its two neighbours, so adding a field
    ''' means editing both of them.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda4.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox3.Focus()
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox4.Focus()
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox5.Focus()
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox4.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Fecha1.Focus()
        End If
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox5.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox7.Focus()
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Up Then
            Fecha1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox8.Focus()
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox7.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda1.Focus()
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox8.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda2.Focus()
        End If
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox9.Focus()
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox9.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda4.Focus()
        End If
    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena is dropped by setting KeyAscii to 0, which marks
        ' the key as handled.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter (13) moves focus on, and an asterisk (42) opens the branch search.
            If KeyAscii = 13 Then TextBox3.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Campo_clave_tablas stays 0 when nothing was picked, so the current branch is
                ' kept. A pick fills the branch's code, number and name.
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                ' Marks the asterisk as handled so it is not typed into the box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

End Class
End Namespace
