' Builds and edits the product lines and the installment schedule of a retail sale held in
' in-memory tables. agregarDetalle checks a product line (product, decimals, quantity, price,
' stock with a supervisor override, average weight) and then hands it to MakeDataSet.
' EliminarDetalle removes one line or the whole sale and renumbers Lin in detVentas, dtEnvase and
' dtTDJRegalo. Installments live in detCobranza. Each installment row passes through the boxes
' TxtMoneda16, TextBox25 and TxtMoneda13 into MakeDataSetCobranza, whether it comes from a stored
' invoice or from splitting the total. Edit mode is shared state: Linea/EstadoDetalle for product
' lines and Linea_2/EstadoDetalle2 for installments.
Imports System.Data.SqlClient
Imports System.Environment
Imports System.Drawing.Printing
Imports System.Data.Sql
Imports System.Data.OleDb

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run in a fixed order: product, allowed decimals, quantity, price, stock, weight. Only
    ''' when every check passes is the line written by MakeDataSet(0). The grid, container summary,
    ''' price unification and totals are then refreshed.
    ''' </summary>
    Public Sub agregarDetalle()
        Dim CodSucursalOrigen As String
        Dim CodSucursalDestino As String
        Dim CodFamiliaFraccionados As Long
        Dim CodFamiliaProducto As Long
        Dim CodSucursal39 As Long
        If TextBox9.Text = "" Then
            Call Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
        ElseIf funcion.validaCantidad(TextBox9.Tag, TxtMoneda3.Text.Trim, EmpCodigo, Me.Name) Then
            Call Mensaje("No se admiten decimales para este producto", WinPopup1)
            TxtMoneda3.TextoSQL(1)
            TxtMoneda3.Focus()
        Else
            ' Blank boxes are set to 0 so that the CDec calls below do not fail on an empty
            ' string.
            If TxtMoneda3.Text = "" Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text = "" Then
                TxtMoneda4.Text = 0
            End If
            If CDec(TxtMoneda3.Text) <= 0 Then
                Call Mensaje("Ingrese la cantidad", WinPopup1)
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
            ElseIf CDec(TxtMoneda4.Text) = 0 Then
                Call Mensaje("Ingrese el Precio", WinPopup1)
                txtFocus.Text = "nolimpia"
                TxtMoneda4.Focus()
            Else
                CodFamiliaProducto = funcion.Descripcion_Tabla("CODFAMILIA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
                CodFamiliaFraccionados = funcion.Descripcion_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", "71", EmpCodigo)
                CodSucursalOrigen = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text.Trim, EmpCodigo)
                CodSucursalDestino = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "6", EmpCodigo) 'utilizamos la sucursal de Casa Central
                CodSucursal39 = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "11021", EmpCodigo)

                ' In VB, And binds tighter than Or. The test therefore reads: (origin differs from
                ' destination, or codSucursalPertenece equals destination), and the family is not
                ' the fractional one, and TextBox17.Tag differs from CodSucursal39.
                ' Non-short-circuit operators evaluate every comparison.
                If ((CodSucursalOrigen <> CodSucursalDestino) And (CodFamiliaProducto <> CodFamiliaFraccionados) Or (codSucursalPertenece = CodSucursalDestino) And (CodFamiliaProducto <> CodFamiliaFraccionados)) And (TextBox17.Tag <> CodSucursal39) Then 'se controla el stock y si se actualiza en una sola sucursal
                    ' Stock is checked only for products whose ACTUALIZARSTOCK value is 1.
                    If funcion.Descripcion_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", Me.TextBox9.Tag, EmpCodigo) = 1 Then
                        Dim Resultado As Decimal
                        Try
                            ' Zero means no stock at all. A negative result holds the available
                            ' amount with its sign flipped. For example, -3.456 is shown as 3.46
                            ' in the message below. A positive result adds the line without a
                            ' prompt.
                            Resultado = controlarStock(TxtMoneda3.Text)
                            If Resultado = 0 Then ' Si salta el Stock
                                ' Once a supervisor has authorized, autorizado stays 1 and later
                                ' shortages skip the prompt. banIgnorarFocusPorStock is set before
                                ' the modal dialog takes focus away from txtFocus.
                                If autorizado = 0 Then
                                    If txtFocus.Focused Then
                                        banIgnorarFocusPorStock = True 'Para que ignore la perdida de foco 
                                    Else
                                        banIgnorarFocusPorStock = False
                                    End If

                                    ' A refusal leaves autorizado at 0 and leaves without adding
                                    ' the line.
                                    If Permisosupervisor("Este producto no tiene existencia en esta Sucursal...Verifique!!!") Then 'si el supervisor presiono salir se debe permitir seguir cargando el producto
                                        autorizado = 1
                                    Else
                                        autorizado = 0
                                        Exit Sub
                                    End If
                                End If
                            ElseIf Resultado < 0 Then
                                If autorizado = 0 Then
                                    If txtFocus.Focused Then
                                        banIgnorarFocusPorStock = True
                                    Else
                                        banIgnorarFocusPorStock = False
                                    End If

                                    If Permisosupervisor("Este producto no tiene suficiente existencia en esta Sucursal. Solo posee " & (Math.Round(Resultado * -1, 2).ToString) & "  de este producto!  ") Then 'si el supervisor presiono salir se debe permitir seguir cargando el producto
                                        autorizado = 1
                                    Else
                                        autorizado = 0
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' The method does not exit after this message, so the weight check and
                            ' MakeDataSet still run.
                            MsgBox("Error: valor inaceptable en la cantidad ingresada", MsgBoxStyle.Critical)
                        End Try
                    End If
                End If

                Dim PesoMinimo As Decimal
                Dim PesoMaximo As Decimal
                Dim Controlarpeso As Integer = 0
                Dim PesoProd As Decimal
                Dim PesoTot As Decimal
                Dim k As Integer = 0

                Try
                    PesoMinimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(Me.TextBox9.Tag), EmpCodigo)
                    PesoMaximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(Me.TextBox9.Tag), EmpCodigo)
                    ' Only the rows currently visible through dtEnvase.DefaultView are summed. Any
                    ' RowFilter left on that view changes PesoTot.
                    For k = 0 To Me.dtEnvase.DefaultView.Count - 1
                        If CInt(dtEnvase.DefaultView(k).Item("ControlarPeso")) = 1 Then
                            PesoTot = PesoTot + CDec(dtEnvase.DefaultView(k).Item("Cantidad"))
                        End If
                    Next
                    TxtMoneda35.TextoSQL(PesoMinimo)
                    ' With a minimum or maximum weight and no weighed containers, the whole
                    ' quantity counts as one unit. Example: 12.4 over containers totalling 4 gives
                    ' an average of 3.1, checked against PesoMinimo..PesoMaximo.
                    If PesoMinimo > 0 Or PesoMaximo > 0 Then
                        If PesoTot = 0 Then
                            PesoTot = 1
                        End If
                    End If
                    ' The divisor used for the average weight is kept in the Tag of TxtMoneda35.
                    TxtMoneda35.Tag = PesoTot
                    ' PESABLE is looked up by the barcode text in TextBox9, while the other
                    ' product lookups use the code in its Tag.
                    Controlarpeso = funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text.Trim, EmpCodigo)
                    If Controlarpeso = 1 Then 'verificamos q el producto no lo indica vace podemos hacerla incluso cuando si lo lee en la balanza. es por seguridad
                        ' Quantity 10 over PesoTot 4 gives 2.5. With PesoMinimo 2 and PesoMaximo 3
                        ' it passes. A PesoMaximo of 0 means there is no upper bound.
                        PesoProd = CDec(TxtMoneda3.Text) / PesoTot
                        If PesoMinimo > 0 Or PesoMaximo > 0 Then
                            If Not (PesoProd >= PesoMinimo And (PesoMaximo = 0 Or PesoProd <= PesoMaximo)) Then
                                ' EstadoDetalle 2 means an existing line is being changed, so
                                ' focus goes to TxtMoneda33. Otherwise the container entry opens.
                                ' In both cases the line is not added.
                                If EstadoDetalle = 2 Then
                                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                                    TxtMoneda33.Focus()
                                Else 'Si no estamos modificando
                                    MostrarEnvase()
                                End If
                                Exit Sub
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure in the weight block zeroes TxtMoneda35 and its Tag, and the line
                    ' is still added.
                    TxtMoneda35.TextoSQL(0)
                    TxtMoneda35.Tag = 0
                End Try

                MakeDataSet(0)
                MakeDataStyle()
                dgDetalle.DataSource = detVentas
                limpiarDetalle()
                ' The cursor goes to the last grid row. TextBox6 and TxtMoneda1 become read-only
                ' once the sale has at least one line.
                If detVentas.Rows.Count > 0 Then
                    Dim lastRow As Integer = detVentas.Rows.Count - 1
                    Dim cell As DataGridCell = New DataGridCell(lastRow, 0)
                    dgDetalle.CurrentCell = cell
                    TextBox6.ReadOnly = True
                    TxtMoneda1.ReadOnly = True
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                ResumenEnvase()
                ControlLista()
                revertirDescuentoSedeco()
                TextBox9.Focus()
                ' Prices are unified for this product before MakeTotales, so the totals reflect
                ' the unified prices.
                UnificarPrecioProductoEnDetalle(TextBox9.Tag)
                dgDetalle.Refresh()
                MakeTotales()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Any existing line requires supervisor access before anything else; a False Tag cancels. A
    ''' nonzero Linea (1-based) deletes that one line. A Linea of 0 offers to clear the whole sale.
    ''' </summary>
    Private Sub EliminarDetalle()
        If detVentas.Rows.Count > 0 Then
            Principal.Texto = ""
            Principal.Texto = "Eliminar detalle "
            AccesoSupervisor.ShowDialog()

            If AccesoSupervisor.Tag = False Then
                Exit Sub
            End If
        End If
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                Dim oldr As Integer
                oldr = Linea - 1
                Linea = 0

                Dim tecla As Integer
                Dim Lin_actual As String
                Dim Lin_nueva As String
                'Se deben eliminar tambien todas las lineas en dtEnvase para este detalle
                Try
                    'la linea 3 debe borra las uniedades de envase para todo el detalle 
                    If Me.EstadoDetalle = 2 Then
                        ' Only when a line is loaded for editing are its container and gift rows
                        ' removed, matched by Lin and product code. The filter stays on the view
                        ' afterwards.
                        dtEnvase.DefaultView.RowFilter = "Lin = " & oldr + 1 & " and CodProducto = " & Me.TextBox9.Tag
                        ' The count is taken before deleting, and the view shrinks after each
                        ' delete, so index 0 is always removed. Three matching rows give max1 = 2
                        ' and three deletes.
                        Dim max1 As Integer = dtEnvase.DefaultView.Count - 1
                        tecla = 0
                        Do While tecla <= max1
                            dtEnvase.DefaultView.Delete(0)
                            tecla = tecla + 1
                        Loop
                        '//eliminar tdj que toda la linea
                        dtTDJRegalo.DefaultView.RowFilter = "Lin = " & oldr + 1 & " and CodProducto = " & Me.TextBox9.Tag
                        Dim max2 As Integer = dtTDJRegalo.DefaultView.Count - 1
                        tecla = 0
                        Do While tecla <= max2
                            dtTDJRegalo.DefaultView.Delete(0)
                            tecla = tecla + 1
                        Loop
                    End If
                    detVentas.Rows(oldr).Delete()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Call Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                '//aca re ordenamos
                tecla = 0
                Do While tecla <= detVentas.Rows.Count - 1
                    Lin_actual = detVentas.Rows(tecla)("Lin")
                    Lin_nueva = tecla + 1
                    'dtEnvase
                    Dim max As Integer = dtEnvase.Rows.Count - 1
                    Dim k As Integer = 0
                    Do While k <= max
                        If dtEnvase.Rows(k)("Lin") = Lin_actual Then
                            dtEnvase.Rows(k)("Lin") = Lin_nueva
                        End If
                        k = k + 1
                    Loop
                    '//dtTDJRegalo
                    max = dtTDJRegalo.Rows.Count - 1
                    k = 0
                    Do While k <= max
                        If dtTDJRegalo.Rows(k)("Lin") = Lin_actual Then
                            dtTDJRegalo.Rows(k)("Lin") = Lin_nueva
                        End If
                        k = k + 1
                    Loop
                    detVentas.Rows(tecla)("Lin") = Lin_nueva
                    tecla = tecla + 1
                Loop
                eliminardetallesgrilla = 1 ' esta bandera es una manera de evitar que el compcalculartotalesdelDgv, interprete que se agregaron nuevos detalles, cuando se ejecute el scrollbar del Dgv   
                ' The validation handler is called directly with Nothing arguments so the product
                ' fields refresh after the deletion.
                TextBox9_Validated(Nothing, Nothing)
                EstadoDetalle = 0
                MakeTotales()
                ' The field in TextBox6 can be changed again only once the sale has no lines.
                If detVentas.Rows.Count = 0 Then
                    TextBox6.Enabled = True
                Else
                    TextBox6.Enabled = False
                End If

            Else
                ' If the user answers No, the row is deselected. Both answers then continue into
                ' price unification, totals and a fresh detail entry.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            UnificarPrecioProductoEnDetalle(TextBox9.Tag)
            MakeTotales()
            agregarNuevoDetalle()
            ' The granted-discount flag is dropped when the base amount of TxtMoneda12 falls below
            ' Principal.LimiteDescuento.
            If Val(TxtMoneda12.TxtMonedaBase) < Val(Principal.LimiteDescuento) Then
                Descuentoconsedido = False
            End If

            ControlLista()
        Else
            If MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                ' Clearing the whole sale also empties the installments, budget and container
                ' tables, and unbinds their grids. It then exits early, skipping the rebind and
                ' flag reset at the end.
                limpiarDetalle()
                detCobranza.Rows.Clear()
                dtPresupuestoVenta.Rows.Clear()
                detVentas.Rows.Clear()
                dtEnvase.Rows.Clear()
                'Eliminar TDJ
                dtTDJRegalo.Rows.Clear()

                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                dgEnvase.TableStyles.Clear()
                dgEnvase.DataSource = Nothing
                MakeTotales()
                TextBox2.Focus()
                ResumenEnvase()
                Exit Sub
            End If
        End If
        ' The grid is rebound after a single-line deletion and the cursor placed on the last row;
        ' an empty table unbinds the grid.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim lastRow As Integer = detVentas.Rows.Count - 1
            Dim cell As DataGridCell = New DataGridCell(lastRow, 0)
            dgDetalle.CurrentCell = cell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ResumenEnvase()
        TextBox9.Focus()
        ' This reset is reached only on paths that do not exit early.
        eliminardetallesgrilla = 0 'se Establece la bandera nuevamente en 0

    End Sub
    ''' <summary>
    ''' Rebuilds detCobranza from the stored installments of the invoice number in TextBox1. Each
    ''' installment is copied into the entry boxes and appended by MakeDataSetCobranza. The grid
    ''' style is applied in Finally even if a row fails, but DataSource is not set here.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        detCobranza.Rows.Clear()
        Dim DtFactura As DataTable = sentVentas.DsRecorrerCuotas(Val(TextBox1.Text))
        LimpiaFormaPago()
        Limpiardetallepago()

        Try
            Dim f As Integer
            For f = 0 To DtFactura.Rows.Count - 1
                TxtMoneda16.Text = Val(DtFactura.Rows(f)("cuota"))
                TxtMoneda13.Text = CDec(DtFactura.Rows(f)("IMPORTE"))
                TextBox25.Text = DtFactura.Rows(f)("VENCIMIENTO")

                ' TextoSQL rewrites the amount in the box format before it is stored, because
                ' Importe is a text column.
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeDataStyleCobranza()
        End Try

    End Sub
    ''' <summary>
    ''' Splits the TxtMoneda12 total into NumericUpDown1 installments. The first falls due on the
    ''' date in TextBox22, and the next ones come every frecuencia days. A count of 0 or 1 gives a
    ''' single row holding the whole total, numbered with that count.
    ''' </summary>
    Private Sub GeneraCuotas()
        Limpiardetallepago()
        Dim FechaPago As New Date
        Dim ImporteCobrar As Decimal
        Dim ImporteAcumulado As Decimal
        FechaPago = TextBox22.Text
        If NumericUpDown1.Value = 0 Or NumericUpDown1.Value = 1 Then
            ImporteCobrar = TxtMoneda12.Text
            TxtMoneda16.Text = NumericUpDown1.Value
            TxtMoneda13.TextoSQL(ImporteCobrar)
            TextBox25.Text = FechaPago
            MakeDataSetCobranza()
            LimpiaFormaPago()
        Else
            Dim ImporteAcumulado2 As Decimal
            ImporteAcumulado2 = TxtMoneda12.Text 'dividimos en cantidad de cuotas
            ' Every installment is rounded to canDecimales. The rounding difference is corrected
            ' afterwards on a single row.
            ImporteCobrar = Math.Round(ImporteAcumulado2 / NumericUpDown1.Value, canDecimales)
            Dim i As Integer
            For i = 1 To Convert.ToInt32(NumericUpDown1.Value)
                TxtMoneda16.Text = i
                TxtMoneda13.TextoSQL(ImporteCobrar)
                TextBox25.Text = FechaPago
                FechaPago = FechaPago.AddDays(Convert.ToDouble(frecuencia))
                ImporteAcumulado = ImporteAcumulado + ImporteCobrar
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next
        End If
        ' ImporteAcumulado stays 0 in the single-row branch, so no correction is made there. An
        ' exact sum takes the Else branch and adds 0.
        If ImporteAcumulado > 0 Then
            ' If the sum is too high, the last row is reduced. For example, 200 in 3 installments
            ' with 0 decimals gives 67 each, 201 in total, so the last row becomes 66.
            If ImporteAcumulado > CDec(TxtMoneda12.Text) Then 'se sobrepasó algunos pesos debido a las aproximaciones, por lo cual 
                ' Rows are addressed by installment index, so detCobranza must hold only the rows
                ' added by this call.
                ImporteCobrar = detCobranza.Rows(Convert.ToInt32(NumericUpDown1.Value - 1))("Importe")
                TxtMoneda13.TextoSQL(ImporteCobrar - (ImporteAcumulado - CDec(TxtMoneda12.Text)))
                detCobranza.Rows(Convert.ToInt32(NumericUpDown1.Value - 1))("Importe") = TxtMoneda13.Text
            Else ' quedan algunos pesos sin cargar
                ' If the sum is too low, the first row takes the missing amount. For example, 100
                ' in 3 installments with 2 decimals gives 33.33 each, 99.99 in total, so the first
                ' row becomes 33.34.
                ImporteCobrar = detCobranza.Rows(0)("Importe")
                TxtMoneda13.TextoSQL(ImporteCobrar + (CDec(TxtMoneda12.Text) - ImporteAcumulado))
                detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
            End If
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = detCobranza
        MakeTotalesCobranza()
        LimpiaFormaPago()
    End Sub
    Private Sub MakeTableFpago()
        ' Importe is stored as formatted text and turned back into numbers with CDec or Val where
        ' needed. The grid picks columns by name, so their order here does not matter.
        detCobranza = New DataTable("detCobranza")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Cuota As New DataColumn("Cuota", GetType(Long))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))
        Dim Importe As New DataColumn("Importe", GetType(String))
        detCobranza.Columns.Add(Lin)
        detCobranza.Columns.Add(Cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Vencimiento)

    End Sub
    Private Sub MakeDataSetCobranza()
        ' In edit mode, row Linea_2 (1-based) is overwritten and edit mode ends. Otherwise a row
        ' is appended with Lin = count + 1.
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim oldr As Integer
            oldr = detCobranza.Rows.Count + 1

            Dim newrow As DataRow
            newrow = detCobranza.NewRow
            newrow("Lin") = oldr
            detCobranza.Rows.Add(newrow)
            ' A blank installment number defaults to the row's Lin. For example, with 2 rows a new
            ' blank row becomes installment 3.
            detCobranza.Rows(oldr - 1)("Cuota") = IIf(TxtMoneda16.Text = "", oldr, TxtMoneda16.Text)
            detCobranza.Rows(oldr - 1)("Vencimiento") = TextBox25.Text
            detCobranza.Rows(oldr - 1)("Importe") = TxtMoneda13.Text
        End If

    End Sub
    Private Sub MakeDataStyleCobranza()
        Dim myGridTableStyle1 As New DataGridTableStyle()
        ' The style only applies while the grid is bound to a table named detCobranza. Lin has no
        ' column style, so it is not displayed.
        myGridTableStyle1.MappingName = "detCobranza"
        myGridTableStyle1.AlternatingBackColor = Color.LightGray
        myGridTableStyle1.AllowSorting = False

        Dim myGridTextColumn As DataGridTextBoxColumn
        'colum 1

        myGridTextColumn = New DataGridTextBoxColumn()
        myGridTextColumn.MappingName = "Cuota"
        myGridTextColumn.HeaderText = "Cuota N°"
        myGridTextColumn.Width = 100
        myGridTableStyle1.GridColumnStyles.Add(myGridTextColumn)
        'colum 2
        myGridTextColumn = New DataGridTextBoxColumn()
        myGridTextColumn.MappingName = "Vencimiento"
        myGridTextColumn.HeaderText = "Vencimiento"
        myGridTextColumn.Width = 150
        myGridTableStyle1.GridColumnStyles.Add(myGridTextColumn)
        'colum 3
        myGridTextColumn = New DataGridTextBoxColumn()
        myGridTextColumn.MappingName = "Importe"
        myGridTextColumn.HeaderText = "Importe"
        myGridTextColumn.Alignment = HorizontalAlignment.Right
        myGridTextColumn.Width = 200
        myGridTableStyle1.GridColumnStyles.Add(myGridTextColumn)

        myGridTableStyle1.SelectionBackColor = Color.PaleGreen

        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(myGridTableStyle1)

    End Sub
    ''' <summary>
    ''' Blanks the three installment entry boxes.
    ''' </summary>
    Private Sub agregarcuotas()

        TxtMoneda16.Text = ""
        TextBox25.Text = ""
        TxtMoneda13.Text = ""
    End Sub

    ''' <summary>
    ''' Loads row Linea_2 into the entry boxes and sets EstadoDetalle2 to 2, so the next
    ''' MakeDataSetCobranza overwrites this row instead of appending one.
    ''' </summary>
    Private Sub CargarLinea2()
        Dim Cuota As Integer
        Dim Importe As Decimal
        Cuota = Val(detCobranza.Rows(Linea_2 - 1)("Cuota"))
        Importe = detCobranza.Rows(Linea_2 - 1)("Importe")
        TxtMoneda16.TextoSQL(Cuota)
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.TextoSQL(Importe)
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Sub
    Private Sub agregarNuevaCuota()
        ' IsNumeric is tested first so that the CDec call on the next branch cannot fail on text.
        If Not IsNumeric(TxtMoneda13.Text) Then
            Call Mensaje("Debe cargar importe de Cuota", WinPopup1)
        ElseIf CDec(TxtMoneda13.Text) = 0 Then
            Call Mensaje("Debe cargar importe de Cuota", WinPopup1)
        ElseIf Not IsDate(TextBox25.Text) Then
            Call Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
            TextBox25.Focus()
        Else
            ' The row is written, the style is reapplied and the grid rebound. The cursor goes to
            ' the last row before the totals are recomputed.
            MakeDataSetCobranza()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = detCobranza

            If detCobranza.Rows.Count > 0 Then
                Dim lastRow As Integer = detCobranza.Rows.Count - 1
                Dim cell As DataGridCell = New DataGridCell(lastRow, 0)
                DgCuotas.CurrentCell = cell
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
            MakeTotalesCobranza()

        End If
    End Sub
    ''' <summary>
    ''' Decides between cash and credit before saving. A disabled save button only shows Panel1. A
    ''' client found in VENTASCONFIG, or "80" in TextBox3, forces cash.
    ''' </summary>
    Private Sub VerificaContadoCredito()
        If cmdGrabar.Enabled = False Then
            DeshabilitarPaneles()
            Panel1.Visible = True
            Exit Sub
        End If

        Dim cta As Long
        cta = funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo)

        If cta > 0 Or TextBox3.Text = "80" Then
            RadioButton1.Checked = True
            cmdGrabar.Focus()
            Exit Sub
        End If
        If RadioButton2.Checked Then
            Dim result As MsgBoxResult
            result = MsgBox("¿Desea Grabar la venta Crédito?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta")
            If result = MsgBoxResult.Cancel Then
                TextBox9.Focus()
                Exit Sub
            End If

            If result = MsgBoxResult.Yes Then
                RadioButton2.Checked = True
                ' Existing installments keep their count and first due date, but GeneraCuotas
                ' rebuilds every amount from the total.
                If detCobranza.Rows.Count > 0 Then
                    NumericUpDown1.Value = detCobranza.Rows.Count
                    TextBox22.Text = detCobranza.Rows(0)("VENCIMIENTO")
                    MakeTotalesCobranza()
                Else
                    ' A new sale (no number in TextBox1) uses cantidadcuotas. Its first due date
                    ' falls frecuencia days after Fecha1. A loaded invoice starts from 0
                    ' installments.
                    If TextBox1.Text = "" Then
                        NumericUpDown1.Value = cantidadcuotas
                        TextBox22.Text = Fecha1.FechaDate.AddDays(Convert.ToDouble(frecuencia))
                    Else
                        NumericUpDown1.Value = 0
                        TextBox22.ResetText()
                    End If
                End If
                revertirDescuentoSedeco()
                GeneraCuotas()
                cmdGrabar.Focus()
                ' The payment-method table is emptied once the credit schedule has been generated.
                dtFormaPago.Clear()
            Else
                RadioButton1.Checked = True
                cmdGrabar.Focus()
                Exit Sub
            End If
        Else
            RadioButton1.Checked = True
            cmdGrabar.Focus()
        End If
    End Sub

End Class
End Namespace
