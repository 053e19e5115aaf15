' Builds and shows the raw-material side of a pasta production order: it loads a picked product
' line into the edit fields, deletes product lines, and fills dtMateriaPrima with each
' ingredient's quantity and cost. When stock in the order's own branch is short, it splits the
' need across other branches. Nearly all state is shared through form-level fields (linea, aux,
' costo, cantidad, stock, diferencia, rendimiento) and through staging controls (TextBox6,
' Label15, TextBox11, TextBox12, TextBox13, TxtMoneda6, TxtMoneda7). These must be filled before
' MakeDatasetMateriaPrima copies them into a new row. Rows whose branch code is 0 hold quantity no
' branch could cover; SeleccionarMateriaPrima highlights them and dgMateriaPrima_MouseUp opens
' them for branch entry. The key handlers chain focus through the header fields with the arrow
' keys.
Imports Stock.Principal

Namespace Stock
Partial Public Class OrdenProduccionPasta
    Inherits System.Windows.Forms.Form

#Region "PROPIEDADES"

#Region "DATATABLE"

#End Region

#End Region

#Region "METODOS"

#Region "METODOS DIMENSIONADOS"

    ''' <summary>
    ''' Copies row linea of dtProductos into the edit fields; linea must be a valid index or the
    ''' first line throws. The total shown is costo times aux, e.g. quantity 4 at cost 2.5 shows 10.
    ''' </summary>
    Private Sub CargarLineaProductos()
        aux = CDec(dtProductos.Rows(linea).Item("CANTIDAD"))
        costo = CDec(dtProductos.Rows(linea).Item("COSTO"))
        TextBox9.Tag = dtProductos.Rows(linea).Item("CODPRODUCTO")
        TextBox9.Text = CStr(dtProductos.Rows(linea).Item("CODIGOBARRA"))
        TextBox10.Text = CStr(dtProductos.Rows(linea).Item("PRODUCTO"))
        TextBox15.Text = CStr(dtProductos.Rows(linea).Item("NUMFORMULA"))


        TxtMoneda3.TextoSQL(CStr(aux))
        TxtMoneda4.TextoSQL(CStr(costo))
        TxtMoneda5.TextoSQL(CStr(costo * aux))
    End Sub

    ''' <summary>
    ''' If linea points at a row and the user confirms, deletes that product row, then renumbers the
    ''' rest. Whichever branch runs, the grids are refreshed and AgregarNuevosProductos is called at
    ''' the end.
    ''' </summary>
    Private Sub EliminarProductos()
        If linea >= 0 Then
            If MsgBox("¿Desea eliminar este detalle?", vbQuestion + vbYesNo, "Orden de Producción") = vbYes Then
                Dim dsresultado As New DataSet
                Dim Linea1 As Integer
                Linea1 = linea
                ' linea is set to -1 before the delete, so no product line counts as selected
                ' afterwards, even if the delete fails.
                linea = -1

                Try
                    dtProductos.Rows(Linea1).Delete()
                    ' Every raw-material row is dropped, not only the rows tied to the deleted
                    ' product.
                    dtMateriaPrima.Rows.Clear()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una Linea!", WinPopup1)
                End Try

                For Linea1 = 0 To dtProductos.Rows.Count - 1
                    dtProductos.Rows(Linea1).Item("Lin") = Linea1 + 1
                Next

                ' Resets estadoDetalle to 0, as opposed to the 2 that dgProductos_MouseUp sets
                ' when a line is loaded for editing.
                estadoDetalle = 0

            Else
                dgProductos.UnSelect(dgProductos.CurrentRowIndex)
            End If
        End If

        ' With rows left, the grid is rebound and the cursor moves to the last row. With none
        ' left, both grids and the currency fields (code in TextBox8.Tag, rate in TxtMoneda1) are
        ' cleared.
        If dtProductos.Rows.Count <> 0 Then
            dgProductos.DataSource = dtProductos
            Dim celda As New DataGridCell(dtProductos.Rows.Count - 1, 0)
            dgProductos.CurrentCell = celda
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

        Call AgregarNuevosProductos()
    End Sub

    ''' <summary>
    ''' tipo 0 computes ingredient needs for the product in TextBox9.Tag from its formula, for
    ''' branch TextBox2.Tag and quantity TxtMoneda3. Any other tipo reloads the stored rows of order
    ''' TextBox1 as they were saved.
    ''' </summary>
    Private Sub CargarMateriaPrima(Optional tipo As Integer = 0)
        Dim dtConsulta As New DataTable
        Dim dtStockMateriaPrima As New DataTable
        dtConsulta.Rows.Clear()
        If tipo = 0 Then
            dtConsulta = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase, Val(TextBox10.Tag))
        Else
            dtConsulta = sentOrdenProduccion.DsRecorrerMateriaPrima(Val(TextBox1.Text))
        End If

        ' Staging fields and dtMateriaPrima are emptied first, so the new results replace the
        ' earlier rows instead of being appended to them.
        Call AgregarNuevaMateriaPrima()
        dtMateriaPrima.Rows.Clear()
        Try

            rendimiento = funcion.Descripcion_Tabla("''), (RENDIMIENTO", "PRODUCCIONPASTAFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            For i As Integer = 0 To dtConsulta.Rows.Count - 1

                TextBox11.Tag = dtConsulta.Rows(i).Item("CODPRODUCTO")
                TextBox11.Text = dtConsulta.Rows(i).Item("CODIGOBARRA")
                TextBox12.Text = dtConsulta.Rows(i).Item("PRODUCTO")
                TextBox13.Tag = dtConsulta.Rows(i).Item("CODMEDIDA")
                TextBox13.Text = dtConsulta.Rows(i).Item("DESMEDIDA")
                'con costo
                costo = dtConsulta.Rows(i).Item("COSTOPROMEDIO")
                If tipo = 0 Then
                    If Val(TextBox8.Tag) <> Val(dtConsulta.Rows(i).Item("CODMONEDA")) Then
                        cotizacionProducto = funcion.Moneda_Cotizacion(EmpCodigo, Val(dtConsulta.Rows(i).Item("CODMONEDA")), Fecha1.FechaCadena).Tables("Table").Rows(0).Item("Cotizacion1venta")
                        cotizacionMoneda = TxtMoneda1.Text
                        costo = (costo * cotizacionProducto) / cotizacionMoneda
                    End If

                End If

                ' Cost is rounded to 5 decimals and staged in TxtMoneda7, where
                ' MakeDatasetMateriaPrima reads it for COSTO and TOTAL.
                TxtMoneda7.TextoSQL(CStr(Math.Round(costo, 5)))

                ' aux is the ordered quantity of finished product taken from TxtMoneda3.
                aux = TxtMoneda3.Text
                cantidad = CDec(dtConsulta.Rows(i).Item("CANTIDAD"))

                If tipo = 0 Then
                    'resto
                    stock = dtConsulta.Rows(i).Item("STOCK")
                    ' Formula quantities are scaled by ordered quantity over rendimiento. Example:
                    ' 2 per yield of 10, with 25 ordered, gives 2 * 25 / 10 = 5. When the two are
                    ' equal, no scaling is done.
                    If aux <> rendimiento Then
                        cantidad = (cantidad * aux) / rendimiento
                    End If

                    ' With no positive stock where the order is made, the whole quantity is drawn
                    ' from the other branches that DsMateriaPrimaSucursal returns, in the order
                    ' returned.
                    If stock <= 0 Then
                        diferencia = cantidad
                        dtStockMateriaPrima.Rows.Clear()
                        dtStockMateriaPrima = sentOrdenProduccion.DsMateriaPrimaSucursal(Val(TextBox11.Tag), Val(TextBox2.Tag))
                        For r = 0 To dtStockMateriaPrima.Rows.Count - 1
                            TextBox6.Tag = dtStockMateriaPrima.Rows(r).Item("CODSUCURSAL")
                            Label15.Text = dtStockMateriaPrima.Rows(r).Item("DESSUCURSAL")
                            stock = dtStockMateriaPrima.Rows(r).Item("CANTIDAD")

                            ' Each branch supplies all of the remainder if it has enough and stops
                            ' the loop; otherwise it supplies its whole stock and the rest carries
                            ' on. Example: need 10 with branches holding 4 and 3 gives rows of 4
                            ' and 3, leaving 3.
                            Select Case diferencia
                                Case 0
                                    Exit For
                                Case <= stock
                                    TxtMoneda6.TextoSQL(CStr(Math.Round(diferencia, 5)))
                                    MakeDatasetMateriaPrima()
                                    diferencia = 0
                                    Exit For
                                Case > stock
                                    diferencia = diferencia - stock
                                    TxtMoneda6.TextoSQL(CStr(Math.Round(stock, 5)))
                                    MakeDatasetMateriaPrima()
                            End Select
                        Next
                        ' Whatever no branch could cover becomes a row with branch code 0 and a
                        ' blank branch name; later these rows are highlighted for manual
                        ' assignment.
                        If diferencia > 0 Then
                            TextBox6.Tag = 0
                            Label15.Text = ""
                            TxtMoneda6.TextoSQL(CStr(Math.Round(diferencia, 5)))
                            MakeDatasetMateriaPrima()
                        End If
                    Else
                        ' With positive stock, the order's own branch (TextBox2.Tag, name in
                        ' Label2) supplies the smaller of need and stock. Example: need 8 with
                        ' stock 5 gives a row of 5 and a shortfall of 3 to source elsewhere.
                        Select Case cantidad
                            Case <= stock
                                TextBox6.Tag = TextBox2.Tag
                                Label15.Text = Label2.Text
                                TxtMoneda6.TextoSQL(CStr(Math.Round(cantidad, 5)))
                                MakeDatasetMateriaPrima()
                            Case > stock
                                TextBox6.Tag = TextBox2.Tag
                                Label15.Text = Label2.Text
                                TxtMoneda6.TextoSQL(CStr(Math.Round(stock, 5)))
                                MakeDatasetMateriaPrima()
                                diferencia = cantidad - stock

                                dtStockMateriaPrima.Rows.Clear()
                                dtStockMateriaPrima = sentOrdenProduccion.DsMateriaPrimaSucursal(Val(TextBox11.Tag), Val(TextBox2.Tag))
                                ' If no other branch is returned, the whole shortfall goes
                                ' straight into a branch-0 row.
                                If dtStockMateriaPrima.Rows.Count = 0 Then
                                    TextBox6.Tag = 0
                                    Label15.Text = ""
                                    TxtMoneda6.TextoSQL(CStr(Math.Round(diferencia, 5)))
                                    MakeDatasetMateriaPrima()
                                Else
                                    For r = 0 To dtStockMateriaPrima.Rows.Count - 1
                                        TextBox6.Tag = dtStockMateriaPrima.Rows(r).Item("CODSUCURSAL")
                                        Label15.Text = dtStockMateriaPrima.Rows(r).Item("DESSUCURSAL")
                                        stock = dtStockMateriaPrima.Rows(r).Item("CANTIDAD")

                                        Select Case diferencia
                                            Case 0
                                                Exit For
                                            Case <= stock
                                                TxtMoneda6.TextoSQL(CStr(Math.Round(diferencia, 5)))
                                                MakeDatasetMateriaPrima()
                                                diferencia = 0
                                                Exit For
                                            Case > stock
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
                    End If
                    'resto hasta aqui
                Else
                    ' Stored rows keep their saved branch and quantity; no currency conversion and
                    ' no yield scaling is applied.
                    TextBox6.Tag = dtConsulta.Rows(i).Item("CODSUCURSAL")
                    Label15.Text = dtConsulta.Rows(i).Item("DESSUCURSAL")
                    TxtMoneda6.TextoSQL(CStr(Math.Round(cantidad, 5)))
                    MakeDatasetMateriaPrima()
                End If
                ' Clears the staging fields after each ingredient so the next one does not inherit
                ' its branch or measure.
                Call AgregarNuevaMateriaPrima()
            Next
        Catch ex As Exception
            ' An exception, such as a missing exchange rate row, shows its full text and skips the
            ' remaining ingredients. Rows already added stay in the table.
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an error, so the grid is always restyled and the product entry is
            ' reset.
            dtConsulta.Dispose()
            Call MakeStyleMateriaPrima()
            Call AgregarNuevosProductos()
        End Try

    End Sub

    ''' <summary>
    ''' The table name must stay "dtMateriaPrima" because MakeStyleMateriaPrima maps its style by
    ''' that name. This must run before any row is added. Quantity, cost and total are stored as
    ''' text.
    ''' </summary>
    Private Sub MakeTableMateriaPrima()

        dtMateriaPrima = New DataTable("dtMateriaPrima")
        dtMateriaPrima.Clear()

        Dim Lin As New DataColumn("LIN", GetType(System.Int64))
        Dim CodSucursal As New DataColumn("CODSUCURSAL", GetType(System.Int32))
        Dim DesSucursal As New DataColumn("SUCURSAL", GetType(System.String))

        Dim CodProducto As New DataColumn("CODPRODUCTO", GetType(System.Int32))
        Dim CodBarra As New DataColumn("CODIGOBARRA", GetType(System.String))
        Dim Descripcion As New DataColumn("PRODUCTO", GetType(System.String))

        Dim Cantidad As New DataColumn("CANTIDAD", GetType(System.String))
        Dim Costo As New DataColumn("COSTO", GetType(System.String))
        Dim SubTotal As New DataColumn("TOTAL", GetType(System.String))

        Dim CodMedida As New DataColumn("CODMEDIDA", GetType(System.String))
        Dim NomMedida As New DataColumn("DESMEDIDA", GetType(System.String))

        dtMateriaPrima.Columns.Add(Lin)
        dtMateriaPrima.Columns.Add(CodSucursal)
        dtMateriaPrima.Columns.Add(DesSucursal)
        dtMateriaPrima.Columns.Add(CodProducto)
        dtMateriaPrima.Columns.Add(CodBarra)
        dtMateriaPrima.Columns.Add(Descripcion)
        dtMateriaPrima.Columns.Add(Cantidad)
        dtMateriaPrima.Columns.Add(Costo)
        dtMateriaPrima.Columns.Add(SubTotal)
        dtMateriaPrima.Columns.Add(CodMedida)
        dtMateriaPrima.Columns.Add(NomMedida)

    End Sub

    ''' <summary>
    ''' Appends one row built from the staging controls. LIN is set to the new row count, so
    ''' numbering follows row order, e.g. a third row gets LIN 3.
    ''' </summary>
    Private Sub MakeDatasetMateriaPrima()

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
        ' TOTAL is cost times quantity rounded to canDecimalesRedondeo, e.g. 2.5 * 3 = 7.5. Both
        ' staging fields must hold numbers or CDec throws.
        dtMateriaPrima.Rows(i - 1).Item("TOTAL") = Math.Round((CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text)), canDecimalesRedondeo)
        dtMateriaPrima.Rows(i - 1).Item("CODMEDIDA") = TextBox13.Tag
        dtMateriaPrima.Rows(i - 1).Item("DESMEDIDA") = TextBox13.Text

    End Sub

    ''' <summary>
    ''' Opens the finished-products entry form modally, passes it this form, and disposes it once it
    ''' closes.
    ''' </summary>
    Public Sub GenerarIngreso()
        Dim ingrProducto As New IngresoPastaProductosTerminados(Me)
        ingrProducto.ShowDialog()
        ingrProducto.Dispose()
    End Sub
#End Region


#Region "METODOS GRID MATERIA PRIMA"

    ''' <summary>
    ''' The style is read-only and unsortable, so grid row positions keep matching
    ''' dtMateriaPrima.Rows indexes, which dgMateriaPrima_MouseUp relies on. The product column gets
    ''' the form width minus 870; the other columns have fixed widths totalling 750.
    ''' </summary>
    Private Sub MakeStyleMateriaPrima()
        Dim TextCol As DataGridTextBoxColumn

        Dim ts As New DataGridTableStyle
        ts.MappingName = "dtMateriaPrima"

        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        ts.ReadOnly = True

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LIN"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 50
        ts.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "SUCURSAL"
        TextCol.HeaderText = "Sucursal"
        TextCol.Width = 150
        ts.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CODIGOBARRA"
        TextCol.HeaderText = "Materia Prima"
        TextCol.Width = 150
        ts.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "PRODUCTO"
        TextCol.HeaderText = ""
        TextCol.Width = Me.Width - 870
        ts.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DESMEDIDA"
        TextCol.HeaderText = "Medida"
        TextCol.Width = 100
        ts.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CANTIDAD"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 100
        TextCol.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "COSTO"
        TextCol.HeaderText = "Costo"
        TextCol.Width = 100
        TextCol.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "TOTAL"
        TextCol.HeaderText = "Sub Total"
        TextCol.Width = 100
        TextCol.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(TextCol)

        ts.SelectionBackColor = Color.SteelBlue

        dgMateriaPrima.ReadOnly = True
        dgMateriaPrima.TableStyles.Clear()
        dgMateriaPrima.TableStyles.Add(ts)


    End Sub

    ''' <summary>
    ''' Order matters: load rows, apply the style, bind, highlight branch-0 rows, move to the last
    ''' row, then clear staging.
    ''' </summary>
    Private Sub AgregarMateriaPrima()
        CargarMateriaPrima()
        MakeStyleMateriaPrima()
        dgMateriaPrima.DataSource = dtMateriaPrima
        SeleccionarMateriaPrima()
        Dim celda As New DataGridCell(dtMateriaPrima.Rows.Count - 1, 0)
        dgMateriaPrima.CurrentCell = celda
        AgregarNuevaMateriaPrima()
    End Sub

#End Region

#Region "METODOS NUEVA MATERIA PRIMA"

    ''' <summary>
    ''' Tags reset to "0" so later Val reads of them give 0, the same value used for "no branch".
    ''' </summary>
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
    ''' Selects exactly the rows with branch code 0, the uncovered quantities, and unselects all
    ''' others so only those stand out.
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

#End Region

#End Region

#Region "EVENTOS"


    ''' <summary>
    ''' Hover swaps between the paired Volcar and Borrar controls; each leave handler restores the
    ''' first one of its pair.
    ''' </summary>
    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(sender As Object, e As EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Acts only while cmdGrabar is enabled. It loads the clicked row for editing with
    ''' estadoDetalle 2; if loading throws, linea goes back to its previous value.
    ''' </summary>
    Private Sub dgProductos_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles dgProductos.MouseUp
        If cmdGrabar.Enabled Then
            Dim lineaagregar As Int32
            Try
                lineaagregar = linea
                linea = dgProductos.CurrentRowIndex

                dgProductos.Select(linea)
                estadoDetalle = 2
                Call CargarLineaProductos()
            Catch ex As Exception
                linea = lineaagregar
            Finally
                Me.TextBox9.Focus()
            End Try
        Else
            Me.cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Clicking a branch-0 row unlocks TextBox6 for a branch entry and copies that row's product
    ''' into TextBox14 and Label20. Any other row, or an error such as clicking an empty grid, locks
    ''' and clears those fields.
    ''' </summary>
    Private Sub dgMateriaPrima_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles dgMateriaPrima.MouseUp
        If cmdGrabar.Enabled Then
            Try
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
                ' The click changes the grid selection, so the branch-0 highlighting is reapplied
                ' each time.
                Call Me.SeleccionarMateriaPrima()
            End Try
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down keys move focus around a closed loop: TextBox2, TextBox3, TextBox4, TextBox5,
    ''' Fecha1, TextBox7, TextBox8, TxtMoneda1, TxtMoneda2, TextBox9, TxtMoneda3, TxtMoneda4, and
    ''' back to TextBox2.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then TxtMoneda4.Focus() Else If e.KeyCode = Keys.Down Then TextBox3.Focus()
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Up Then TextBox2.Focus() Else If e.KeyCode = Keys.Down Then TextBox4.Focus()
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Up Then TextBox3.Focus() Else If e.KeyCode = Keys.Down Then TextBox5.Focus()
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Up Then TextBox4.Focus() Else If e.KeyCode = Keys.Down Then Fecha1.Focus()
    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        If e.KeyCode = Keys.Up Then TextBox5.Focus() Else If e.KeyCode = Keys.Down Then TextBox7.Focus()
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Up Then Fecha1.Focus() Else If e.KeyCode = Keys.Down Then TextBox8.Focus()
    End Sub

    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Up Then TextBox7.Focus() Else If e.KeyCode = Keys.Down Then TxtMoneda1.Focus()
    End Sub

    Private Sub TxtMoneda1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        If e.KeyCode = Keys.Up Then TextBox8.Focus() Else If e.KeyCode = Keys.Down Then TxtMoneda2.Focus()
    End Sub

    Private Sub TxtMoneda2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        If e.KeyCode = Keys.Up Then TxtMoneda1.Focus() Else If e.KeyCode = Keys.Down Then TextBox9.Focus()
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Up Then TxtMoneda2.Focus() Else If e.KeyCode = Keys.Down Then TxtMoneda3.Focus()
    End Sub

    Private Sub TxtMoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        If e.KeyCode = Keys.Up Then TextBox9.Focus() Else If e.KeyCode = Keys.Down Then TxtMoneda4.Focus()
    End Sub

    ''' <summary>
    ''' Down from TxtMoneda4 wraps to TextBox2 to close the focus loop, matching Up on TextBox2.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        If e.KeyCode = Keys.Up Then TxtMoneda3.Focus() Else If e.KeyCode = Keys.Down Then TextBox2.Focus()
    End Sub

#End Region

End Class
End Namespace
