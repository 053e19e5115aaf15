' Builds the raw-material breakdown for a production order line and handles the grid clicks, hover
' images and arrow-key navigation of the form. A product line is copied from dtProductos into the
' editing fields. CargarMateriaPrima then queries that product's raw materials, converts each cost
' to the order currency, scales each quantity by the ratio of the requested quantity to a value
' read from the database, and splits it across branches by stock. Each portion is staged in form
' controls and appended to dtMateriaPrima by MakeDatasetMateriaPrima, so MakeTableMateriaPrima
' must have created that table first. Form-level fields such as linea, aux, costo, cantidad, stock
' and diferencia carry values between these methods.
Imports System.Data
Imports System.Data.SqlClient
Imports Funcion.DataBase
Imports BD
Imports Funcion
Imports Funcion.VariablesGlobales
Imports JalreNix.sentOrdenProduccion
Imports System.Windows.Forms

Namespace Stock
Partial Public Class OrdenProduccionPreMezclaDerivados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies row linea of dtProductos into the product fields, with the product code in
    ''' TextBox9.Tag and the barcode in its Text. linea must be a valid row index, as
    ''' dgProductos_MouseUp sets it before calling here.
    ''' </summary>
    Private Sub CargarLineaProductos()
        aux = dtProductos.Rows(linea).Item("CANTIDAD")
        costo = dtProductos.Rows(linea).Item("COSTO")
        TextBox9.Tag = dtProductos.Rows(linea).Item("CODPRODUCTO")
        TextBox9.Text = dtProductos.Rows(linea).Item("CODIGOBARRA")
        TextBox10.Text = dtProductos.Rows(linea).Item("PRODUCTO")
        TextBox15.Text = dtProductos.Rows(linea).Item("NUMFORMULA")

        ' Fills in quantity, unit cost and their product. For example, quantity 3 at cost 2.5
        ' shows a total of 7.5.
        Me.TxtMoneda3.TextoSQL(aux)
        Me.TxtMoneda4.TextoSQL(costo)
        Me.TxtMoneda5.TextoSQL(costo * aux)

    End Sub
    ''' <summary>
    ''' Removes the selected product line after the user confirms, renumbers the remaining lines and
    ''' resets both grids when none are left.
    ''' </summary>
    Private Sub EliminarProductos()
        Dim i As Integer
        Dim Res As Integer

        If linea >= 0 Then
            Res = MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Orden de Producción")
            If Res = MsgBoxResult.Yes Then
                Dim dtTemporal As New DataSet
                i = linea
                ' linea is cleared before the delete so that nothing later treats the removed row
                ' as the current line.
                linea = -1
                Try
                    dtProductos.Rows(i).Delete()
                    ' The raw materials on screen belonged to the removed line, so they are
                    ' dropped with it.
                    dtMateriaPrima.Rows.Clear()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                For i = 0 To dtProductos.Rows.Count - 1
                    dtProductos.Rows(i)("Lin") = i + 1
                Next
                estadoDetalle = 0
            Else
                ' When the user answers No, only the grid highlight of the row is removed and the
                ' data is left untouched.
                dgProductos.UnSelect(dgProductos.CurrentRowIndex)
            End If
        End If

        If dtProductos.Rows.Count <> 0 Then
            dgProductos.DataSource = dtProductos
            ' Moves the grid cursor to the last remaining line.
            Dim selRow As Integer = dtProductos.Rows.Count - 1
            Dim t As New DataGridCell(selRow, 0)
            dgProductos.CurrentCell = t
        Else
            ' With no lines left, both grids are unbound. The order currency code in TextBox8.Tag,
            ' which is compared with CODMONEDA when raw materials load, and its rate fields are
            ' also cleared.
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
    ''' Rebuilds dtMateriaPrima for the current product. With tipo 0 it queries the raw materials
    ''' with their stock, converts costs and allocates quantities to branches. Any other tipo
    ''' reloads stored rows for the order number in TextBox1, and each of those rows already carries
    ''' its branch and quantity.
    ''' </summary>
    Private Sub CargarMateriaPrima(Optional ByVal tipo As Integer = 0)
        Dim dt As New DataTable
        Dim dtSuc As New DataTable
        Dim i As Integer
        Dim j As Integer

        dt.Rows.Clear()
        If tipo = 0 Then
            dt = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase, Val(TextBox10.Tag))
        Else
            dt = sentOrdenProduccion.DsRecorrerMateriaPrima(Val(TextBox1.Text))
        End If
        AgregarNuevaMateriaPrima()
        ' Existing rows are dropped so the table is rebuilt rather than appended to.
        dtMateriaPrima.Rows.Clear()

        Try
            ' The value read here is the divisor used below to scale each raw-material quantity to
            ' the quantity requested in TxtMoneda3.
            rendimiento = funcion.Descripcion_Tabla("''), (RENDIMIENTO", "PRODUCCIONPREMEZCLAFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)

            ' Each raw material's fields are staged in TextBox11, TextBox12, TextBox13 and
            ' TxtMoneda7, because MakeDatasetMateriaPrima builds the new row from those controls.
            For i = 0 To dt.Rows.Count - 1
                TextBox11.Tag = dt.Rows(i).Item("CODPRODUCTO")
                TextBox11.Text = dt.Rows(i).Item("CODIGOBARRA")
                TextBox12.Text = dt.Rows(i).Item("PRODUCTO")
                TextBox13.Tag = dt.Rows(i).Item("CODMEDIDA")
                TextBox13.Text = dt.Rows(i).Item("DESMEDIDA")
                costo = dt.Rows(i).Item("COSTOPROMEDIO")

                'COTIZACION ACTUAL DE LA MONEDA DEL PRODUCTO
                If tipo = 0 Then
                    ' When the material's currency differs from the order's, the cost is converted
                    ' through both sale rates. For example, cost 10 at a rate of 5, into an order
                    ' rate of 2, gives 10 × 5 / 2 = 25.
                    If Val(TextBox8.Tag) <> Val(dt.Rows(i).Item("CODMONEDA")) Then
                        cotizacionProducto = funcion.Moneda_Cotizacion(EmpCodigo, Val(dt.Rows(i).Item("CODMONEDA")), Fecha1.FechaCadena).Tables("Table").Rows(0).Item("Cotizacion1venta")
                        cotizacionMoneda = TxtMoneda1.Text
                        costo = costo * cotizacionProducto / cotizacionMoneda
                    End If
                End If
                Me.TxtMoneda7.TextoSQL(Math.Round(costo, 5))
                aux = TxtMoneda3.Text
                cantidad = dt.Rows(i).Item("CANTIDAD")
                If tipo = 0 Then
                    stock = dt.Rows(i).Item("STOCK")
                    ' For example, 4 units against a divisor of 10, with a requested quantity of
                    ' 25, become 4 × 25 / 10 = 10 units. When the two values are equal, the
                    ' quantity is kept as is.
                    If aux <> rendimiento Then cantidad = (cantidad * aux) / rendimiento

                    ' With no stock at the order's branch (TextBox2.Tag), the whole quantity is
                    ' taken from the branches returned by DsMateriaPrimaSucursal, in the order
                    ' they are returned.
                    If stock <= 0 Then
                        diferencia = cantidad
                        dtSuc.Rows.Clear()
                        dtSuc = sentOrdenProduccion.DsMateriaPrimaSucursal(Val(TextBox11.Tag), Val(TextBox2.Tag))
                        For j = 0 To dtSuc.Rows.Count - 1
                            TextBox6.Tag = dtSuc.Rows(j).Item("CODSUCURSAL")
                            Label15.Text = dtSuc.Rows(j).Item("DESSUCURSAL")
                            stock = dtSuc.Rows(j).Item("CANTIDAD")
                            ' Each branch covers what it can. If the remainder fits in its stock,
                            ' one row is written and the loop ends; otherwise a row is written for
                            ' the branch's full stock and the remainder shrinks by that amount.
                            Select Case diferencia
                                Case 0
                                    Exit For
                                Case Is <= stock
                                    TxtMoneda6.TextoSQL(Math.Round(diferencia, 5))
                                    MakeDatasetMateriaPrima()
                                    diferencia = 0
                                    Exit For
                                Case Is > stock
                                    diferencia -= stock
                                    TxtMoneda6.TextoSQL(Math.Round(stock, 5))
                                    MakeDatasetMateriaPrima()
                            End Select
                        Next
                        ' Whatever no branch could cover becomes a row with branch code 0 and no
                        ' branch name, and SeleccionarMateriaPrima highlights such rows.
                        If diferencia > 0 Then
                            TextBox6.Tag = 0
                            Label15.Text = ""
                            TxtMoneda6.TextoSQL(Math.Round(diferencia, 5))
                            MakeDatasetMateriaPrima()
                        End If
                    Else
                        ' With stock at the order's branch, that stock is used first. For example,
                        ' 10 needed with 6 on hand gives a 6-unit row for that branch and a
                        ' remainder of 4 for the other branches.
                        Select Case cantidad
                            Case Is <= stock
                                TextBox6.Tag = TextBox2.Tag
                                Label15.Text = Label2.Text
                                TxtMoneda6.TextoSQL(Math.Round(cantidad, 5))
                                MakeDatasetMateriaPrima()
                            Case Is > stock
                                TextBox6.Tag = TextBox2.Tag
                                Label15.Text = Label2.Text
                                TxtMoneda6.TextoSQL(Math.Round(stock, 5))
                                MakeDatasetMateriaPrima()
                                diferencia = cantidad - stock
                                dtSuc.Rows.Clear()
                                dtSuc = sentOrdenProduccion.DsMateriaPrimaSucursal(Val(TextBox11.Tag), Val(TextBox2.Tag))

                                ' If no other branch is returned, the remainder goes straight into
                                ' a branch-0 row.
                                If dtSuc.Rows.Count = 0 Then
                                    TextBox6.Tag = 0
                                    Label15.Text = ""
                                    TxtMoneda6.TextoSQL(Math.Round(diferencia, 5))
                                    MakeDatasetMateriaPrima()
                                Else
                                    ' This uses the same allocation as the no-stock case. For
                                    ' example, a remainder of 4 with branches holding 3 and 5
                                    ' gives rows of 3 and 1.
                                    For j = 0 To dtSuc.Rows.Count - 1
                                        TextBox6.Tag = dtSuc.Rows(j).Item("CODSUCURSAL")
                                        Label15.Text = dtSuc.Rows(j).Item("DESSUCURSAL")
                                        stock = dtSuc.Rows(j).Item("CANTIDAD")
                                        Select Case diferencia
                                            Case 0
                                                Exit For
                                            Case Is <= stock
                                                TxtMoneda6.TextoSQL(Math.Round(diferencia, 5))
                                                MakeDatasetMateriaPrima()
                                                diferencia = 0
                                                Exit For
                                            Case Is > stock
                                                diferencia -= stock
                                                TxtMoneda6.TextoSQL(Math.Round(stock, 5))
                                                MakeDatasetMateriaPrima()
                                        End Select
                                    Next
                                    If diferencia > 0 Then
                                        TextBox6.Tag = 0
                                        Label15.Text = ""
                                        TxtMoneda6.TextoSQL(Math.Round(diferencia, 5))
                                        MakeDatasetMateriaPrima()
                                    End If
                                End If
                        End Select
                    End If
                Else
                    ' Stored rows are copied with their saved branch and quantity, without
                    ' currency conversion or scaling.
                    TextBox6.Tag = dt.Rows(i).Item("CODSUCURSAL")
                    Label15.Text = dt.Rows(i).Item("DESSUCURSAL")
                    TxtMoneda6.TextoSQL(Math.Round(cantidad, 5))
                    MakeDatasetMateriaPrima()
                End If
                ' Clears the staging controls before the next raw material is processed.
                AgregarNuevaMateriaPrima()
            Next
        Catch ex As Exception
            ' Any failure in the loop is shown with the full exception text, and rows added before
            ' the failure stay in the table.
            MsgBox(ex.ToString)
        Finally
            ' This block runs whether or not the loop failed, so the grid style is reapplied in
            ' both cases.
            dt.Dispose()
            MakeStyleMateriaPrima()
            AgregarNuevosProductos()
        End Try
    End Sub
    ''' <summary>
    ''' Creates an empty dtMateriaPrima with its columns. The table name and column names must match
    ''' the grid style's MappingName values and the names read in SeleccionarMateriaPrima and
    ''' dgMateriaPrima_MouseUp.
    ''' </summary>
    Private Sub MakeTableMateriaPrima()
        'Arma la tabla 
        dtMateriaPrima = New System.Data.DataTable("dtMateriaPrima")
        dtMateriaPrima.Clear()

        Dim ColLinea As New DataColumn("LIN")
        ColLinea.DataType = System.Type.GetType("System.Int64")

        Dim CodSuc As New DataColumn("CODSUCURSAL")
        CodSuc.DataType = System.Type.GetType("System.Int32")

        Dim Suc As New DataColumn("SUCURSAL")
        Suc.DataType = System.Type.GetType("System.String")

        Dim CodProducto As New DataColumn("CODPRODUCTO")
        CodProducto.DataType = System.Type.GetType("System.Int32")

        Dim CodigoBarra As New DataColumn("CODIGOBARRA")
        CodigoBarra.DataType = System.Type.GetType("System.String")

        Dim Descripcion As New DataColumn("PRODUCTO")
        Descripcion.DataType = System.Type.GetType("System.String")

        Dim ColCantidad As New DataColumn("CANTIDAD")
        ' Quantity, cost and total are stored as strings, and MakeDatasetMateriaPrima converts
        ' them with CDec to compute the total.
        ColCantidad.DataType = System.Type.GetType("System.String")

        Dim ColCosto As New DataColumn("COSTO")
        ColCosto.DataType = System.Type.GetType("System.String")

        Dim Total As New DataColumn("TOTAL")
        Total.DataType = System.Type.GetType("System.String")

        Dim CodMedida As New DataColumn("CODMEDIDA")
        CodMedida.DataType = System.Type.GetType("System.String")

        Dim DesMedida As New DataColumn("DESMEDIDA")
        DesMedida.DataType = System.Type.GetType("System.String")

        'Lo agregamos al datatable
        dtMateriaPrima.Columns.Add(ColLinea)
        dtMateriaPrima.Columns.Add(CodSuc)
        dtMateriaPrima.Columns.Add(Suc)
        dtMateriaPrima.Columns.Add(CodProducto)
        dtMateriaPrima.Columns.Add(CodigoBarra)
        dtMateriaPrima.Columns.Add(Descripcion)
        dtMateriaPrima.Columns.Add(ColCantidad)
        dtMateriaPrima.Columns.Add(ColCosto)
        dtMateriaPrima.Columns.Add(Total)
        dtMateriaPrima.Columns.Add(CodMedida)
        dtMateriaPrima.Columns.Add(DesMedida)

    End Sub
    ''' <summary>
    ''' Appends one row built from the staged controls. i is the current row count plus one, which
    ''' serves as the 1-based LIN and, minus one, as the index of the new row.
    ''' </summary>
    Private Sub MakeDatasetMateriaPrima()
        i = dtMateriaPrima.Rows.Count + 1

        dtMateriaPrima.Rows.Add(dtMateriaPrima.NewRow())
        dtMateriaPrima.Rows(i - 1)("LIN") = i
        dtMateriaPrima.Rows(i - 1)("CODSUCURSAL") = TextBox6.Tag
        dtMateriaPrima.Rows(i - 1)("SUCURSAL") = Label15.Text
        dtMateriaPrima.Rows(i - 1)("CODPRODUCTO") = TextBox11.Tag
        dtMateriaPrima.Rows(i - 1)("CODIGOBARRA") = TextBox11.Text
        dtMateriaPrima.Rows(i - 1)("PRODUCTO") = TextBox12.Text
        dtMateriaPrima.Rows(i - 1)("CANTIDAD") = TxtMoneda6.Text
        dtMateriaPrima.Rows(i - 1)("COSTO") = TxtMoneda7.Text
        ' Total is cost times quantity, rounded to canDecimalesRedondeo decimals; for example,
        ' cost 2.5 and quantity 4 give 10. Both controls must hold text that CDec can parse.
        dtMateriaPrima.Rows(i - 1)("TOTAL") = Math.Round(CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text), canDecimalesRedondeo)
        dtMateriaPrima.Rows(i - 1)("CODMEDIDA") = TextBox13.Tag
        dtMateriaPrima.Rows(i - 1)("DESMEDIDA") = TextBox13.Text

    End Sub
    ''' <summary>
    ''' Defines how dgMateriaPrima displays the table. The style only takes effect because its
    ''' MappingName equals the table name set in MakeTableMateriaPrima.
    ''' </summary>
    Private Sub MakeStyleMateriaPrima()
        Dim TableStyleProducto As New System.Windows.Forms.DataGridTableStyle()
        TableStyleProducto.MappingName = "dtMateriaPrima"
        TableStyleProducto.AlternatingBackColor = System.Drawing.Color.LightGray
        ' Sorting is turned off so the grid's row index keeps matching the row index in
        ' dtMateriaPrima, which dgMateriaPrima_MouseUp and SeleccionarMateriaPrima rely on.
        TableStyleProducto.AllowSorting = False
        TableStyleProducto.ReadOnly = True

        ' Crea las columnas a mostrar

        Dim dgtcsLinea As New System.Windows.Forms.DataGridTextBoxColumn()
        dgtcsLinea.MappingName = "LIN"
        dgtcsLinea.HeaderText = "Nº"
        dgtcsLinea.Width = 50
        TableStyleProducto.GridColumnStyles.Add(dgtcsLinea)

        Dim dgtcsSucursal As New System.Windows.Forms.DataGridTextBoxColumn()
        dgtcsSucursal.MappingName = "SUCURSAL"
        dgtcsSucursal.HeaderText = "Sucursal"
        dgtcsSucursal.Width = 150
        TableStyleProducto.GridColumnStyles.Add(dgtcsSucursal)

        Dim dgtcsCodigoBarra As New System.Windows.Forms.DataGridTextBoxColumn()
        dgtcsCodigoBarra.MappingName = "CODIGOBARRA"
        dgtcsCodigoBarra.HeaderText = "Materia Prima"
        dgtcsCodigoBarra.Width = 150
        TableStyleProducto.GridColumnStyles.Add(dgtcsCodigoBarra)

        Dim dgtcsProducto As New System.Windows.Forms.DataGridTextBoxColumn()
        dgtcsProducto.MappingName = "PRODUCTO"
        dgtcsProducto.HeaderText = ""
        ' The other seven columns take 750 pixels, so this one gets the form width minus those and
        ' a further 120 pixels. For example, a form 1200 pixels wide gives 330.
        dgtcsProducto.Width = Me.Width - 870
        TableStyleProducto.GridColumnStyles.Add(dgtcsProducto)

        Dim dgtcsMedida As New System.Windows.Forms.DataGridTextBoxColumn()
        dgtcsMedida.MappingName = "DESMEDIDA"
        dgtcsMedida.HeaderText = "Medida"
        dgtcsMedida.Width = 100
        TableStyleProducto.GridColumnStyles.Add(dgtcsMedida)

        Dim dgtcsCantidad As New System.Windows.Forms.DataGridTextBoxColumn()
        dgtcsCantidad.MappingName = "CANTIDAD"
        dgtcsCantidad.HeaderText = "Cantidad"
        dgtcsCantidad.Width = 100
        dgtcsCantidad.Alignment = HorizontalAlignment.Right
        TableStyleProducto.GridColumnStyles.Add(dgtcsCantidad)

        Dim dgtcsCosto As New System.Windows.Forms.DataGridTextBoxColumn()
        dgtcsCosto.MappingName = "COSTO"
        dgtcsCosto.HeaderText = "Costo"
        dgtcsCosto.Width = 100
        dgtcsCosto.Alignment = HorizontalAlignment.Right
        TableStyleProducto.GridColumnStyles.Add(dgtcsCosto)

        Dim dgtcsTotal As New System.Windows.Forms.DataGridTextBoxColumn()
        dgtcsTotal.MappingName = "TOTAL"
        dgtcsTotal.HeaderText = "Sub Total"
        dgtcsTotal.Width = 100
        dgtcsTotal.Alignment = HorizontalAlignment.Right
        TableStyleProducto.GridColumnStyles.Add(dgtcsTotal)

        TableStyleProducto.SelectionBackColor = System.Drawing.Color.SteelBlue

        dgMateriaPrima.ReadOnly = True
        ' The old style is removed so that only one style maps to dtMateriaPrima.
        dgMateriaPrima.TableStyles.Clear()
        dgMateriaPrima.TableStyles.Add(TableStyleProducto)

    End Sub
    ''' <summary>
    ''' Loads raw materials for the current product, binds the grid, highlights the branch-0 rows
    ''' and places the cursor on the last row.
    ''' </summary>
    Private Sub AgregarMateriaPrima()

        CargarMateriaPrima(0)
        MakeStyleMateriaPrima()

        dgMateriaPrima.DataSource = dtMateriaPrima
        SeleccionarMateriaPrima()
        'Ubicamos la fila donde pusimos los nuevos datos ingresados.
        Dim selRow As Integer = dtMateriaPrima.Rows.Count - 1
        Dim t As New DataGridCell(selRow, 0)
        dgMateriaPrima.CurrentCell = t

        'Funcion que limpia los campos para ingresar nuevos datos por ingresar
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
    ''' Highlights every row whose branch code is 0, meaning a portion that no branch stock covered,
    ''' and unhighlights all other rows.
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
    ''' Volcar1 and Volcar2 swap visibility on hover so only one of the pair shows at a time, and
    ''' Borrar1 and Borrar2 below work the same way.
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
    ''' Only while cmdGrabar is enabled does a click load the clicked line for editing and set
    ''' estadoDetalle to 2; otherwise focus goes to cmdNuevo.
    ''' </summary>
    Private Sub dgProductos_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgProductos.MouseUp

        If cmdGrabar.Enabled = True Then
            Dim Fila As Integer
            Try
                Fila = linea
                linea = dgProductos.CurrentRowIndex
                dgProductos.Select(linea)
                estadoDetalle = 2
                CargarLineaProductos()
            Catch ex As Exception
                ' If loading fails, linea reverts to the line that was selected before the click.
                linea = Fila
            Finally
                TextBox9.Focus()
            End Try
        Else
            cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' A click on a branch-0 row unlocks TextBox6 so a branch can be typed for that material, whose
    ''' code, barcode and name go to TextBox14 and Label20. A click on any other row locks TextBox6
    ''' again.
    ''' </summary>
    Private Sub dgMateriaPrima_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMateriaPrima.MouseUp

        If cmdGrabar.Enabled = True Then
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
                ' Any failure, such as a click with no current row, leaves the fields reset and
                ' locked, as for a row that has a branch.
                TextBox6.ReadOnly = True
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""
                TextBox14.Tag = "0"
                TextBox14.Text = ""
                Label20.Text = ""
                TextBox9.Focus()
            Finally
                ' The click changes the grid selection, so the branch-0 highlight is reapplied.
                SeleccionarMateriaPrima()
            End Try
        Else
            cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Up and Down move focus around a fixed ring: TextBox2, TextBox3, TextBox4, TextBox5, Fecha1,
    ''' TextBox7, TextBox8, TxtMoneda1, TxtMoneda2, TextBox9, TxtMoneda3, TxtMoneda4 and back to
    ''' TextBox2. Each handler below links one field to its neighbours.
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

    ''' <summary>
    ''' Closes the ring, with Up going back to TxtMoneda3 and Down wrapping around to TextBox2.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        If e.KeyCode = Keys.Up Then
            TxtMoneda3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
        End If

    End Sub

End Class

End Namespace
