' Builds a factory production order on a Windows form. Finished products chosen by formula go into
' dtProductos, and the raw materials those products consume are derived from them into
' dtMateriaPrima; each table is shown in its own DataGrid. Adding, loading and deleting a product
' line edits dtProductos through the entry text boxes, and a deletion recomputes the raw materials
' and totals. CargarMateriaPrima either recalculates quantities from formulas and per-branch stock
' or reloads a saved order, writing each row by filling the entry controls and then calling
' MakeDatasetMateriaPrima, which reads them back. Actualizarcostos then spreads the raw-material
' total over the products by quantity.
Imports System.Math
Imports Funcion

Namespace Stock
Partial Public Class OrdenProduccionfabrica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access object whose DsMateriaPrima, DsMateriaPrimaSucursal and DsRecorrerMateriaPrima
    ''' calls supply the raw-material rows processed in CargarMateriaPrima.
    ''' </summary>
    Dim sentOrdenProduccion As SentOrdenProduccionFabrica.OrdenProduccionFabrica
    ''' <summary>
    ''' Index of the product row currently selected; EliminarProductos treats a negative value as no
    ''' selection and sets it to -1 before removing a row.
    ''' </summary>
    Dim linea As Integer
    ''' <summary>
    ''' Set to 2 by CargarLineaProductos while an existing line is loaded for editing, which lets
    ''' AgregarProductos skip its duplicate-product check; EliminarProductos resets it to 0.
    ''' </summary>
    Dim estadoDetalle As Integer
    Dim dtProductos As DataTable
    Dim dtMateriaPrima As DataTable
    ''' <summary>
    ''' Row counter shared with MakeDatasetMateriaPrima, where it holds the 1-based number of the
    ''' row being appended.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Scratch values shared between methods: CargarLineaProductos sets aux and costo, and
    ''' CargarMateriaPrima sets cantidad, rendimiento, stock, diferencia, the exchange rates and
    ''' costo. CargarMateriaPrima declares its own local aux, which hides this one there.
    ''' </summary>
    Dim aux, cantidad, rendimiento, stock, diferencia, cotizacionProducto, cotizacionMoneda, costo As Decimal

    ''' <summary>
    ''' TextBox1 holds the order number that CargarMateriaPrima passes when reloading saved raw
    ''' materials.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TextBox2's Tag is the branch code used for raw-material lookups and as the first branch that
    ''' stock is taken from.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Label2's text is copied as the branch name into raw-material rows drawn from the TextBox2
    ''' branch.
    ''' </summary>
    Friend WithEvents Label2 As System.Windows.Forms.Label

    ''' <summary>
    ''' Validates the product entry fields and rejects a product code already in the grid unless a
    ''' loaded line is being edited. It then calls MakeDatasetProductos and MakeStyleProductos and
    ''' rebinds the grid with the cursor on the last row.
    ''' </summary>
    Private Sub AgregarProductos()
        ' An empty formula code clears the entry fields instead of adding anything.
        If TextBox9.Text = "" Then
            Mensaje("Ingrese Fórmula", WinPopup1)
            AgregarNuevosProductos()
            Exit Sub
        End If
        ' The quantity and cost checks compare the raw text, so they react only to an empty field
        ' or the exact text "0".
        Select Case CType(TxtMoneda3, TextBox).Text
            Case "0" : Mensaje("La cantidad a producir no puede ser cero", WinPopup1) : CType(TxtMoneda3, TextBox).Focus() : Exit Sub
            Case "" : Mensaje("Ingrese la cantidad a producir", WinPopup1) : CType(TxtMoneda3, TextBox).Focus() : Exit Sub
        End Select

        Select Case CType(TxtMoneda4, TextBox).Text
            Case "0" : Mensaje("El producto ingresado no tiene costo", WinPopup1) : CType(TxtMoneda4, TextBox).Focus() : Exit Sub
            Case "" : Mensaje("El producto ingresado no tiene costo", WinPopup1) : CType(TxtMoneda4, TextBox).Focus() : Exit Sub
        End Select

        Dim j As Integer
        ' Compares the product code stored in TextBox9.Tag with every existing row. When
        ' estadoDetalle is 2 the check is bypassed, so saving a loaded line again is not reported
        ' as a duplicate.
        For j = 0 To dtProductos.Rows.Count - 1
            If Val(TextBox9.Tag) = Val(dtProductos.Rows(j).Item("CODPRODUCTO")) And estadoDetalle <> 2 Then
                Mensaje("Este producto ya fue ingresado", WinPopup1)
                AgregarNuevosProductos()
                Exit Sub
            End If
        Next

        MakeDatasetProductos()
        MakeStyleProductos()
        Me.dgProductos.DataSource = dtProductos
        Dim fila As Integer = dtProductos.Rows.Count - 1
        Me.dgProductos.CurrentCell = New DataGridCell(fila, 0)
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Resets the product entry fields; tags go back to "0" so later Val calls read no product.
    ''' Focus goes to the formula field only while saving is enabled, otherwise to the New button.
    ''' </summary>
    Private Sub AgregarNuevosProductos()
        Me.TextBox9.Text = ""
        Me.TextBox9.Tag = "0"
        Me.TextBox10.Tag = "0"
        Me.TextBox10.Text = ""
        CType(TxtMoneda3, TextBox).Text = ""
        CType(TxtMoneda4, TextBox).Text = ""
        CType(TxtMoneda5, TextBox).Text = ""
        If Me.cmdGrabar.Enabled Then Me.TextBox9.Focus() Else Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Copies the product row at index linea into the entry fields for editing and shows its line
    ''' total; for example, quantity 4 at cost 2.5 displays 10. Setting estadoDetalle to 2 marks the
    ''' entry as an edit.
    ''' </summary>
    Private Sub CargarLineaProductos()
        aux = dtProductos.Rows(linea).Item("CANTIDAD")
        costo = dtProductos.Rows(linea).Item("COSTO")
        Me.TextBox9.Tag = dtProductos.Rows(linea).Item("CODPRODUCTO")
        Me.TextBox9.Text = dtProductos.Rows(linea).Item("CODIGOBARRA") 'CODIGO DE BARRA
        Me.TextBox10.Tag = dtProductos.Rows(linea).Item("CODFORMULA")
        Me.TextBox10.Text = dtProductos.Rows(linea).Item("PRODUCTO")
        TxtMoneda3.TextoSQL(aux)
        TxtMoneda4.TextoSQL(costo)
        TxtMoneda5.TextoSQL(costo * aux)
        CType(TxtMoneda3, TextBox).Focus()
        estadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Removes the selected product line after confirmation, renumbers the remaining lines, and
    ''' rebuilds raw materials and totals from what remains.
    ''' </summary>
    Private Sub EliminarProductos()
        If linea >= 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Orden de Producción") = MsgBoxResult.Yes Then
                Dim DsEliminar As New DataSet
                Dim fila As Integer = linea
                ' Cleared before the removal so no stale index stays selected, whether the removal
                ' succeeds or fails.
                linea = -1
                Try
                    dtProductos.Rows.RemoveAt(fila)
                    For fila = 0 To dtProductos.Rows.Count - 1
                        dtProductos.Rows(fila).Item("LIN") = fila + 1
                    Next
                    ' The raw-material list is derived from all product rows, so it is rebuilt
                    ' after every removal.
                    CargarMateriaPrima()
                    Totales()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                estadoDetalle = 0
            Else
                Me.dgProductos.UnSelect(Me.dgProductos.CurrentRowIndex)


            End If


        End If
        ' With rows left, the grid is rebound and the cursor set to the last row. With none left,
        ' both grids lose their styles and sources and the total fields are emptied.
        If dtProductos.Rows.Count <> 0 Then
            Me.dgProductos.DataSource = dtProductos
            Dim fila As Integer = dtProductos.Rows.Count - 1
            Me.dgProductos.CurrentCell = New DataGridCell(fila, 0)
        Else
            Me.dgProductos.TableStyles.Clear()
            Me.dgProductos.DataSource = Nothing
            Me.dgMateriaPrima.TableStyles.Clear()
            Me.dgMateriaPrima.DataSource = Nothing
            CType(TxtMoneda8, TextBox).Text = ""
            CType(TxtMoneda9, TextBox).Text = ""
            CType(TxtMoneda10, TextBox).Text = ""
        End If
        AgregarNuevosProductos()
    End Sub
    ''' <summary>
    ''' Rebuilds dtMateriaPrima. With tipo 0 the raw materials come from the products' formulas,
    ''' scaled to the ordered quantity and split across branches by stock, with costs converted to
    ''' the order currency. With any other tipo the rows saved for the order in TextBox1 are loaded
    ''' as stored, including their branch.
    ''' </summary>
    Private Sub CargarMateriaPrima(Optional ByVal tipo As Integer = 0)
        Dim dtMateriaPrimaE As New DataTable
        Dim dtMateriaPrimaS As New DataTable
        dtMateriaPrimaE.Rows.Clear()
        If tipo <> 0 Then
            dtMateriaPrimaE = sentOrdenProduccion.DsRecorrerMateriaPrima(Val(TextBox1.Text))
        End If
        AgregarNuevaMateriaPrima()
        dtMateriaPrima.Rows.Clear()
        Dim dato As Long
        Dim dato2, j As Integer
        Dim CodFormula, codProducto As Long
        Dim rendi, aux, RenDetalle As Decimal
        Try
            ' Totals the ordered quantity in aux and the formula yields in rendi and RenDetalle.
            ' When the total quantity differs from rendi, the sum of per-product yields becomes
            ' the reference yield.
            If dtProductos.Rows.Count > 0 Then
                For dato = 0 To dtProductos.Rows.Count - 1
                    codProducto = dtProductos.Rows(dato).Item("CODPRODUCTO")
                    CodFormula = dtProductos.Rows(dato).Item("CODFORMULA")

                    If tipo = 0 Then
                        dtMateriaPrimaE = sentOrdenProduccion.DsMateriaPrima(codProducto, Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase)
                    End If
                    AgregarNuevaMateriaPrima()
                    dtMateriaPrima.Rows.Clear()
                    rendi = funcion.rendimiento_total("PRODUCCIONFORMULAPRODUCTOFABRICA", "CODFORMULA", CodFormula)
                    aux = aux + dtProductos.Rows(dato).Item("CANTIDAD")
                    RenDetalle = RenDetalle + funcion.Descripcion_Tabla_Especial("'' ), ( PF.RENDIMIENTO", "PRODUCCIONFORMULAPRODUCTOFABRICA PF INNER JOIN PRODUCCIONFORMULAFABRICA PFF ON PFF.CODFORMULA = PF.CODFORMULA ", "PFF.ESTADO = 1 AND PFF.CODEMPRESA = " & EmpCodigo & " AND PF.CODPRODUCTO", codProducto)
                Next
                ' rendimiento is the yield the formula quantities are written for; it is the
                ' divisor in the scaling below.
                If aux <> rendi Then : rendimiento = RenDetalle : Else : rendimiento = rendi : End If
            End If
            ' Each raw-material row is written by loading the entry controls and then calling
            ' MakeDatasetMateriaPrima, which reads them back, so the controls must be set before
            ' every call.
            For j = 0 To dtMateriaPrimaE.Rows.Count - 1
                TextBox11.Tag = dtMateriaPrimaE.Rows(j).Item("CODPRODUCTO")
                TextBox11.Text = dtMateriaPrimaE.Rows(j).Item("CODIGOBARRA") 'codigo de barra del producto
                TextBox12.Text = dtMateriaPrimaE.Rows(j).Item("PRODUCTOMP") 'descripcion del producto
                TextBox13.Tag = dtMateriaPrimaE.Rows(j).Item("CODMEDIDA")
                TextBox13.Text = dtMateriaPrimaE.Rows(j).Item("DESMEDIDA")
                costo = dtMateriaPrimaE.Rows(j).Item("COSTOPROMEDIO")
                If tipo = 0 Then
                    ' When the raw material's currency differs from the order currency in
                    ' TextBox8.Tag, its average cost is converted with that date's sale rate. For
                    ' example, cost 10, product rate 40 and order rate 2 (TxtMoneda1) give 10 × 40
                    ' / 2 = 200.
                    If Val(TextBox8.Tag) <> Val(dtMateriaPrimaE.Rows(j).Item("CODMONEDA")) Then
                        cotizacionProducto = funcion.Moneda_Cotizacion(EmpCodigo, Val(dtMateriaPrimaE.Rows(j).Item("CODMONEDA")), Fecha1.FechaCadena).Tables("Table").Rows.Item(0).Item("Cotizacion1venta")
                        cotizacionMoneda = CType(TxtMoneda1, TextBox).Text
                        costo = (costo * cotizacionProducto) / cotizacionMoneda
                    End If
                End If

                TxtMoneda7.TextoSQL(Round(costo, 5))
                rendi = aux
                cantidad = dtMateriaPrimaE.Rows(j).Item("CANTIDAD")
                If tipo = 0 Then
                    stock = dtMateriaPrimaE.Rows(j).Item("STOCK")
                    ' Scales the formula quantity to the ordered amount: 3 units for a yield of 10
                    ' with 25 ordered gives 3 × 25 / 10 = 7.5.
                    If rendi <> rendimiento Then : cantidad = (cantidad * rendi) / rendimiento : End If
                    ' With no stock in the working branch, the whole quantity is drawn from the
                    ' branches returned by DsMateriaPrimaSucursal, each giving up to its stock.
                    If stock <= 0 Then
                        diferencia = cantidad
                        dtMateriaPrimaS.Rows.Clear()
                        dtMateriaPrimaS = sentOrdenProduccion.DsMateriaPrimaSucursal(Val(TextBox11.Tag), Val(TextBox2.Tag))
                        For dato2 = 0 To dtMateriaPrimaS.Rows.Count - 1
                            TextBox6.Tag = dtMateriaPrimaS.Rows(dato2).Item("CODSUCURSAL")
                            Label15.Text = dtMateriaPrimaS.Rows(dato2).Item("DESSUCURSAL")
                            stock = dtMateriaPrimaS.Rows(dato2).Item("CANTIDAD")
                            ' Needing 10 with branches holding 3 and 5 yields rows of 3 and 5 and
                            ' leaves 2 in diferencia. A branch holding at least the remainder
                            ' takes all of it and ends the loop.
                            Select Case diferencia
                                Case 0 : Exit For
                                Case Is <= stock
                                    TxtMoneda6.TextoSQL(Round(diferencia, 5))
                                    MakeDatasetMateriaPrima()
                                    diferencia = 0 : Exit For
                                Case Is > stock
                                    diferencia = diferencia - stock
                                    TxtMoneda6.TextoSQL(Round(stock, 5))
                                    MakeDatasetMateriaPrima()
                            End Select
                        Next
                        ' Any quantity that no branch can cover becomes a row with branch code 0
                        ' and no branch name.
                        If diferencia > 0 Then
                            TextBox6.Tag = 0
                            Label15.Text = ""
                            TxtMoneda6.TextoSQL(Round(diferencia, 5))
                            MakeDatasetMateriaPrima()
                        End If
                    Else
                        ' With stock in the working branch, that branch supplies as much as it
                        ' holds, labelled with TextBox2.Tag and Label2; only the excess goes to
                        ' other branches.
                        Select Case cantidad
                            Case Is <= stock
                                TextBox6.Tag = Me.TextBox2.Tag
                                Label15.Text = Me.Label2.Text
                                TxtMoneda6.TextoSQL(Round(cantidad, 5))
                                MakeDatasetMateriaPrima()
                            Case Is > stock
                                TextBox6.Tag = Me.TextBox2.Tag
                                Label15.Text = Me.Label2.Text
                                TxtMoneda6.TextoSQL(Round(stock, 5))
                                MakeDatasetMateriaPrima()

                                ' For example, needing 10 with 4 in the working branch gives a row
                                ' of 4 here and leaves 6 to place among other branches, or in one
                                ' branch-0 row if none are returned.
                                diferencia = cantidad - stock
                                dtMateriaPrimaS.Rows.Clear()
                                dtMateriaPrimaS = sentOrdenProduccion.DsMateriaPrimaSucursal(Val(TextBox11.Tag), Val(TextBox2.Tag))
                                If dtMateriaPrimaS.Rows.Count = 0 Then
                                    TextBox6.Tag = 0
                                    Label15.Text = ""
                                    TxtMoneda6.TextoSQL(Round(diferencia, 5))
                                    MakeDatasetMateriaPrima()
                                Else
                                    For dato2 = 0 To dtMateriaPrimaS.Rows.Count - 1
                                        TextBox6.Tag = dtMateriaPrimaS.Rows(dato2).Item("CODSUCURSAL")
                                        Label15.Text = dtMateriaPrimaS.Rows(dato2).Item("DESSUCURSAL")
                                        stock = dtMateriaPrimaS.Rows(dato2).Item("CANTIDAD")
                                        Select Case diferencia
                                            Case 0 : Exit For
                                            Case Is <= stock
                                                TxtMoneda6.TextoSQL(Round(diferencia, 5))
                                                MakeDatasetMateriaPrima()
                                                diferencia = 0 : Exit For
                                            Case Is > stock
                                                diferencia = diferencia - stock
                                                TxtMoneda6.TextoSQL(Round(stock, 5))
                                                MakeDatasetMateriaPrima()
                                        End Select
                                    Next
                                    If diferencia > 0 Then
                                        TextBox6.Tag = 0
                                        Label15.Text = ""
                                        TxtMoneda6.TextoSQL(Round(diferencia, 5))
                                        MakeDatasetMateriaPrima()
                                    End If
                                End If
                        End Select
                    End If
                Else
                    ' Saved rows keep the branch, quantity and average cost stored with the order;
                    ' no currency conversion or stock split is applied.
                    TextBox6.Tag = dtMateriaPrimaE.Rows(j).Item("CODSUCURSAL")
                    Label15.Text = dtMateriaPrimaE.Rows(j).Item("DESSUCURSAL")
                    TxtMoneda6.TextoSQL(Round(cantidad, 5))
                    MakeDatasetMateriaPrima()
                End If
                AgregarNuevaMateriaPrima()
            Next
        Catch ex As Exception
            ' Any failure is shown with its full exception text; the Finally block still styles
            ' the grid and clears the product entry.
            MsgBox(ex.ToString)
        Finally
            dtMateriaPrimaE.Dispose()
            MakeStyleMateriaPrima()
            AgregarNuevosProductos()
        End Try
    End Sub
    ''' <summary>
    ''' Creates the raw-material table schema. The table name must equal the MappingName set in
    ''' MakeStyleMateriaPrima, or the grid ignores that style. The quantity, cost and total columns
    ''' hold text.
    ''' </summary>
    Private Sub MakeTableMateriaPrima()
        dtMateriaPrima = New DataTable("dtMateriaPrima")
        dtMateriaPrima.Clear()

        Dim colLinea As New DataColumn("LIN", GetType(Long))
        Dim Sucursal As New DataColumn("CODSUCURSAL", GetType(Integer))
        Dim desSucursal As New DataColumn("SUCURSAL", GetType(String))
        Dim producto As New DataColumn("CODPRODUCTO", GetType(Integer))
        Dim DesProducto As New DataColumn("CODIGOBARRA", GetType(String))
        Dim Categoria As New DataColumn("PRODUCTO", GetType(String))
        Dim colCantidad As New DataColumn("CANTIDAD", GetType(String))
        Dim colCosto As New DataColumn("COSTO", GetType(String))
        Dim SubTotal As New DataColumn("TOTAL", GetType(String))
        Dim CodMedida As New DataColumn("CODMEDIDA", GetType(String))
        Dim DesMedida As New DataColumn("DESMEDIDA", GetType(String))

        dtMateriaPrima.Columns.Add(colLinea)
        dtMateriaPrima.Columns.Add(Sucursal)
        dtMateriaPrima.Columns.Add(desSucursal)
        dtMateriaPrima.Columns.Add(producto)
        dtMateriaPrima.Columns.Add(DesProducto)
        dtMateriaPrima.Columns.Add(Categoria)
        dtMateriaPrima.Columns.Add(colCantidad)
        dtMateriaPrima.Columns.Add(colCosto)
        dtMateriaPrima.Columns.Add(SubTotal)
        dtMateriaPrima.Columns.Add(CodMedida)
        dtMateriaPrima.Columns.Add(DesMedida)
    End Sub
    ''' <summary>
    ''' Appends one raw-material row from the entry controls. LIN is the new 1-based row number, and
    ''' TOTAL is cost × quantity parsed from TxtMoneda7 and TxtMoneda6, e.g. 2.5 × 4 = 10. TotalesMP
    ''' is called after every row.
    ''' </summary>
    Private Sub MakeDatasetMateriaPrima()
        i = dtMateriaPrima.Rows.Count + 1
        dtMateriaPrima.Rows.Add(dtMateriaPrima.NewRow())
        dtMateriaPrima.Rows.Item(i - 1).Item("LIN") = i
        dtMateriaPrima.Rows.Item(i - 1).Item("CODSUCURSAL") = TextBox6.Tag
        dtMateriaPrima.Rows.Item(i - 1).Item("SUCURSAL") = Label15.Text
        dtMateriaPrima.Rows.Item(i - 1).Item("CODPRODUCTO") = TextBox11.Tag
        dtMateriaPrima.Rows.Item(i - 1).Item("CODIGOBARRA") = TextBox11.Text
        dtMateriaPrima.Rows.Item(i - 1).Item("PRODUCTO") = TextBox12.Text
        dtMateriaPrima.Rows.Item(i - 1).Item("CANTIDAD") = CType(TxtMoneda6, TextBox).Text
        dtMateriaPrima.Rows.Item(i - 1).Item("COSTO") = CType(TxtMoneda7, TextBox).Text
        dtMateriaPrima.Rows.Item(i - 1).Item("TOTAL") = CDec(CType(TxtMoneda7, TextBox).Text) * CDec(CType(TxtMoneda6, TextBox).Text)
        dtMateriaPrima.Rows.Item(i - 1).Item("CODMEDIDA") = TextBox13.Tag
        dtMateriaPrima.Rows.Item(i - 1).Item("DESMEDIDA") = TextBox13.Text
        TotalesMP()
    End Sub
    ''' <summary>
    ''' Defines the read-only raw-material grid layout. Columns left out of the style, such as the
    ''' branch, product and measure codes, stay in the table but are not shown.
    ''' </summary>
    Private Sub MakeStyleMateriaPrima()
        Dim GridTableStyleMP As New DataGridTableStyle
        Dim dataColumn As DataGridTextBoxColumn

        GridTableStyleMP.MappingName = "dtMateriaPrima"
        GridTableStyleMP.AlternatingBackColor = Color.LightGray
        GridTableStyleMP.AllowSorting = False
        GridTableStyleMP.ReadOnly = True

        dataColumn = New DataGridTextBoxColumn
        dataColumn.MappingName = "LIN"
        dataColumn.HeaderText = "Nº"
        dataColumn.Width = 50
        GridTableStyleMP.GridColumnStyles.Add(dataColumn)

        dataColumn = New DataGridTextBoxColumn
        dataColumn.MappingName = "SUCURSAL"
        dataColumn.HeaderText = "Sucursal"
        dataColumn.Width = 150
        GridTableStyleMP.GridColumnStyles.Add(dataColumn)

        dataColumn = New DataGridTextBoxColumn
        dataColumn.MappingName = "CODIGOBARRA"
        dataColumn.HeaderText = "Materia Prima"
        dataColumn.Width = 150
        GridTableStyleMP.GridColumnStyles.Add(dataColumn)

        dataColumn = New DataGridTextBoxColumn
        dataColumn.MappingName = "PRODUCTO"
        dataColumn.HeaderText = ""
        ' The description column takes the form width left after a fixed 870 pixels, so its width
        ' follows the form's width at the time this style is built.
        dataColumn.Width = Me.Width - 870
        GridTableStyleMP.GridColumnStyles.Add(dataColumn)

        dataColumn = New DataGridTextBoxColumn
        dataColumn.MappingName = "DESMEDIDA"
        dataColumn.HeaderText = "Medida"
        dataColumn.Width = 100
        GridTableStyleMP.GridColumnStyles.Add(dataColumn)

        dataColumn = New DataGridTextBoxColumn
        dataColumn.MappingName = "CANTIDAD"
        dataColumn.HeaderText = "Cantidad"
        dataColumn.Width = 100
        dataColumn.Alignment = HorizontalAlignment.Right
        GridTableStyleMP.GridColumnStyles.Add(dataColumn)

        dataColumn = New DataGridTextBoxColumn
        dataColumn.MappingName = "COSTO"
        dataColumn.HeaderText = "Costo"
        dataColumn.Width = 100
        dataColumn.Alignment = HorizontalAlignment.Right
        GridTableStyleMP.GridColumnStyles.Add(dataColumn)

        dataColumn = New DataGridTextBoxColumn
        dataColumn.MappingName = "TOTAL"
        dataColumn.HeaderText = "Sub Total"
        dataColumn.Width = 100
        dataColumn.Alignment = HorizontalAlignment.Right
        GridTableStyleMP.GridColumnStyles.Add(dataColumn)

        GridTableStyleMP.SelectionBackColor = System.Drawing.Color.SteelBlue

        Me.dgMateriaPrima.ReadOnly = True
        ' Styles are cleared first because the collection rejects a second style with the same
        ' MappingName.
        Me.dgMateriaPrima.TableStyles.Clear()
        Me.dgMateriaPrima.TableStyles.Add(GridTableStyleMP)
    End Sub
    ''' <summary>
    ''' Recomputes the raw materials, binds them to their grid and moves the cursor to the last row
    ''' before clearing the entry fields.
    ''' </summary>
    Private Sub AgregarMateriaPrima()
        CargarMateriaPrima()
        MakeStyleMateriaPrima()
        Me.dgMateriaPrima.DataSource = dtMateriaPrima
        SeleccionarMateriaPrima()
        Dim fila As Integer = dtMateriaPrima.Rows.Count - 1
        Me.dgMateriaPrima.CurrentCell = New DataGridCell(fila, 0)

        AgregarNuevaMateriaPrima()
    End Sub
    ''' <summary>
    ''' Spreads the raw-material total evenly per produced unit. Every product gets the same unit
    ''' cost, the total divided by the total quantity and rounded to 5 decimals, plus a line total
    ''' proportional to its quantity. Materials worth 300 for products of 10 and 20 units give cost
    ''' 10 and totals 100 and 200.
    ''' </summary>
    Private Sub Actualizarcostos()
        Dim cantidadf, totalF, costoF, total22 As Decimal
        Dim a, b As Long
        If dtMateriaPrima.Rows.Count > 0 Then
            costoF = 0
            totalF = 0
            For a = 0 To dtMateriaPrima.Rows.Count - 1
                ' TOTAL is a text column, so each value is converted to Decimal while summing.
                totalF = totalF + dtMateriaPrima.Rows(a).Item("TOTAL")
            Next
        End If

        If dtProductos.Rows.Count > 0 Then
            cantidadf = 0
            For b = 0 To dtProductos.Rows.Count - 1
                cantidadf = cantidadf + dtProductos.Rows(b).Item("CANTIDAD")
            Next
        End If

        costoF = Round(totalF / cantidadf, 5)

        For c As Long = 0 To dtProductos.Rows.Count - 1
            dtProductos.Rows(c).Item("COSTO") = costoF
            total22 = (totalF * dtProductos.Rows(c).Item("CANTIDAD")) / cantidadf
            dtProductos.Rows(c).Item("TOTAL") = (totalF * dtProductos.Rows(c).Item("CANTIDAD")) / cantidadf
        Next

        ' Totales refreshes the order totals from the updated product rows.
        Totales()

    End Sub
End Class
End Namespace
