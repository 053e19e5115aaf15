' Maintains the purchase form's markup percentages per client type and uses them to compute
' suggested selling prices for each purchased item. The percentages live in the in-memory table
' detPorcentajePrecio: MakeTablePorcentajePrecio creates it, AgregarPorcentaje validates the entry
' fields and passes them to MakeDataSetPorcentajePrecio, which either appends a row or overwrites
' the row picked in dgPorcentajePrecio, and EliminarPorcentajePrecio removes rows. Linea_5 (the
' 1-based selected line, 0 for none) and EstadoDetalle5 (2 while a line is being edited) carry
' state between these routines and the grid's MouseUp handler. Cargarprecio combines that table
' with stored list prices to fill the price columns of detCompra. MostrarDataGrid and the other
' MouseUp handlers rebind the form's other grids and load the clicked line.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports MetroFramework
Imports System.Drawing.Printing
Imports FacturacionElectronica

Namespace Stock
Partial Public Class CompraCOPIAconretencion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For every row of detCompra, computes a wholesale and a retail list price and a suggested
    ''' price for each, then refreshes the grid once through MakeDataStyle. The suggested price is
    ''' whichever is larger: the stored list price or the cost raised by the percentage for that
    ''' client type.
    ''' </summary>
    Private Sub Cargarprecio()
        Dim i As Integer
        Dim j As Integer
        Dim porcentaje As Decimal
        Dim Contado As Decimal
        Dim CostoBruto As Decimal
        Dim costobruto2 As Decimal
        Dim SugeMeyorL1 As Decimal
        Dim SugeMeyorL2 As Decimal
        Dim Monto As Decimal
        Dim PVenta As Decimal
        Dim PVenta2 As Decimal
        Dim Lcodiva As Long
        Dim IVA1 As Decimal

        ' Contado is the divisor in every currency conversion below, so an empty or zero amount in
        ' TxtMoneda1 makes the division fail.
        Contado = TxtMoneda1.Text
        For i = 0 To detCompra.Rows.Count - 1
            Lcodiva = Funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", detCompra.Rows(i).Item("CODPRODUCTO"), EmpCodigo)
            IVA1 = Funcion.Descripcion_Tabla("1), (COHEFICIENTE", "IVA", "CODIVA", Lcodiva, EmpCodigo)
            PVenta = Funcion.Descripcion_Tabla("1), (PRECIOVENTA", "PRECIO WHERE CODTIPOCLIENTE = (SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE NUMTIPOCLIENTE = '1') AND CODSUCURSAL = " & SucCodigo & " AND CODPRODUCTO = " & detCompra.Rows(i).Item("CODPRODUCTO") & " " & "AND CODMONEDA = " & TextBox10.Tag & " AND CODEMPRESA = " & EmpCodigo & " " & "--", "", "", EmpCodigo)
            Call CotizacionMonedaPrecio(TextBox10.Tag)
            ' TxtMoneda24 is read as the rate right after CotizacionMonedaPrecio. The same control
            ' is reused further down to format prices, so its text holds the rate only at this
            ' point, which is why the call comes before each read.
            Monto = TxtMoneda24.Text
            ' Converts the price, then applies the tax coefficient and rounds to candecimales.
            ' Example: price 100, Monto 7, Contado 1 gives 700, and a coefficient of 1.1 gives
            ' 770.
            PVenta = PVenta * Monto / Contado
            PVenta = Math.Round(PVenta * IVA1, candecimales)
            PVenta2 = Funcion.Descripcion_Tabla("1), (PRECIOVENTA", "PRECIO WHERE CODTIPOCLIENTE = (SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE NUMTIPOCLIENTE = '2') AND CODSUCURSAL = " & SucCodigo & " AND CODPRODUCTO = " & detCompra.Rows(i).Item("CODPRODUCTO") & " " & "AND CODMONEDA = " & TextBox10.Tag & " AND CODEMPRESA = " & EmpCodigo & " " & "--", "", "", EmpCodigo)
            Call CotizacionMonedaPrecio(TextBox10.Tag)
            Monto = TxtMoneda24.Text
            PVenta2 = PVenta2 * Monto / Contado
            PVenta2 = Math.Round(PVenta2 * IVA1, candecimales)

            TxtMoneda24.TxtMonedaDecimales = candecimales
            TxtMoneda24.TextoSQL(PVenta)

            detCompra.Rows(i)("mayorista") = TxtMoneda24.Text

            TxtMoneda24.TextoSQL(PVenta2)

            detCompra.Rows(i)("detalle") = TxtMoneda24.Text
            ' The Tag of TxtMoneda24 is stored as the row's rate.
            detCompra.Rows(i)("cotizacion") = CDec(TxtMoneda24.Tag)

            Call DecimalCotizacion()
            ' Rows with a percentage of 0 or less produce 0, which cannot beat a positive list
            ' price. SugeMeyorL1 and SugeMeyorL2 are declared outside the product loop, so a
            ' client type with no percentage row keeps the value from the previous product.
            For j = 0 To detPorcentajePrecio.Rows.Count - 1
                ' COSTOBRUTO and CODTIPOCLIENTE match the mixed-case column names because
                ' DataTable column lookup falls back to a case-insensitive match.
                CostoBruto = detCompra.Rows(i)("COSTOBRUTO")
                porcentaje = detPorcentajePrecio.Rows(j)("PORCENTAJE")
                costobruto2 = 0
                If porcentaje > 0 Then
                    ' Markup on cost, rounded to 5 decimals. Example: cost 200 at 15 percent gives
                    ' 200 + 30 = 230.
                    costobruto2 = CostoBruto + Math.Round((CostoBruto * porcentaje) / 100, 5)
                End If
                If detPorcentajePrecio.Rows(j).Item("CODTIPOCLIENTE") = 1 Then
                    SugeMeyorL1 = costobruto2
                End If
                If detPorcentajePrecio.Rows(j).Item("CODTIPOCLIENTE") = 2 Then
                    SugeMeyorL2 = costobruto2
                End If
            Next
            ' Keeps the larger value. Example: list price 770 against markup 230 keeps 770, and a
            ' markup of 900 would replace it.
            If SugeMeyorL1 > PVenta Then
                TxtMoneda24.TextoSQL(SugeMeyorL1)
            Else
                TxtMoneda24.TextoSQL(PVenta)
            End If
            detCompra.Rows(i)("sugemayo") = TxtMoneda24.Text
            If SugeMeyorL2 > PVenta2 Then
                TxtMoneda24.TextoSQL(SugeMeyorL2)
            Else
                TxtMoneda24.TextoSQL(PVenta2)
            End If
            detCompra.Rows(i)("sugedeta") = TxtMoneda24.Text
        Next
        Call MakeDataStyle()
    End Sub

    ''' <summary>
    ''' Creates an empty detPorcentajePrecio. Its table name must equal the MappingName set in
    ''' MakeDataStylePorcentajePrecio, or the grid ignores the style.
    ''' </summary>
    Private Sub MakeTablePorcentajePrecio()
        'Crear tabla temporal
        detPorcentajePrecio = New DataTable("detPorcentajePrecio")
        'Crear Columnas dela Tabla
        Dim mCodigoo As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim mCodigo As DataColumn = New DataColumn("CodTipoCliente", GetType(Long))
        Dim mCodigoPrecio As DataColumn = New DataColumn("TipoCliente", GetType(String))
        Dim mdescripcion As DataColumn = New DataColumn("DesTipoCliente", GetType(String))
        ' Porcentaje is stored as text. Cargarprecio and CargarLineaPorcentajePrecio convert it
        ' back to Decimal, so it must hold a numeric string.
        Dim mdPorcentaje As DataColumn = New DataColumn("Porcentaje", GetType(String))
        'Cargar tabla temporal
        detPorcentajePrecio.Columns.Add(mCodigoo)
        detPorcentajePrecio.Columns.Add(mCodigo)
        detPorcentajePrecio.Columns.Add(mCodigoPrecio)
        detPorcentajePrecio.Columns.Add(mdescripcion)
        detPorcentajePrecio.Columns.Add(mdPorcentaje)
    End Sub
    ''' <summary>
    ''' With EstadoDetalle5 = 2, overwrites line Linea_5, a 1-based value and hence index Linea_5 -
    ''' 1, and then clears both flags. Otherwise it appends a row whose Lin is the next position,
    ''' e.g. 3 when two rows exist.
    ''' </summary>
    Private Sub MakeDataSetPorcentajePrecio()
        Dim Dr As DataRow
        Dim nitem As Integer
        If EstadoDetalle5 = 2 Then
            detPorcentajePrecio.Rows(Linea_5 - 1)("CodTipoCliente") = TextBox18.Tag
            detPorcentajePrecio.Rows(Linea_5 - 1)("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(Linea_5 - 1)("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(Linea_5 - 1)("Porcentaje") = TxtMoneda22.Text
            Linea_5 = 0
            EstadoDetalle5 = 0
        Else
            nitem = detPorcentajePrecio.Rows.Count + 1
            Dr = detPorcentajePrecio.NewRow()
            Dr("Lin") = nitem
            ' The row is added first and its fields are filled through Rows(nitem - 1), which
            ' relies on Lin always equalling the row's position.
            detPorcentajePrecio.Rows.Add(Dr)
            detPorcentajePrecio.Rows(nitem - 1)("CodTipoCliente") = TextBox18.Tag
            detPorcentajePrecio.Rows(nitem - 1)("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(nitem - 1)("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(nitem - 1)("Porcentaje") = TxtMoneda22.Text
        End If
    End Sub
    ''' <summary>
    ''' Builds the grid style for detPorcentajePrecio. Only Lin, DesTipoCliente and Porcentaje are
    ''' mapped, so the code columns stay invisible.
    ''' </summary>
    Private Sub MakeDataStylePorcentajePrecio()
        'Creando Estilos de tablas
        Dim PoststyleNit As New DataGridTableStyle
        PoststyleNit.MappingName = "detPorcentajePrecio"
        PoststyleNit.AlternatingBackColor = System.Drawing.Color.LightGray
        PoststyleNit.AllowSorting = False

        'Creando columnas para la tabla
        Dim cs0 As New DataGridTextBoxColumn

        cs0.MappingName = "Lin"
        cs0.HeaderText = "Nº"
        ' A width of 0 hides Lin but keeps it as grid column 0, which dgPorcentajePrecio_MouseUp
        ' reads to learn the clicked line.
        cs0.Width = 0
        PoststyleNit.GridColumnStyles.Add(cs0)

        cs0 = New DataGridTextBoxColumn


        cs0.MappingName = "DesTipoCliente"
        cs0.HeaderText = "Tipo de Cliente"
        cs0.Width = 300
        PoststyleNit.GridColumnStyles.Add(cs0)

        cs0 = New DataGridTextBoxColumn


        cs0.MappingName = "Porcentaje"
        cs0.HeaderText = "Porcentaje"
        cs0.Width = 100
        cs0.Alignment = HorizontalAlignment.Right
        PoststyleNit.GridColumnStyles.Add(cs0)

        PoststyleNit.SelectionBackColor = System.Drawing.Color.PaleGreen

        dgPorcentajePrecio.ReadOnly = True
        ' Clearing first matters because this runs on every add, and the styles collection refuses
        ' a second style with the same mapping name.
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.TableStyles.Add(PoststyleNit)


    End Sub
    ''' <summary>
    ''' Empties the entry fields and returns focus so the next percentage can be typed.
    ''' </summary>
    Sub AgregarNuevoPorcentaje()
        TextBox18.Text = ""
        TxtMoneda22.Text = ""
        Label48.Text = ""

        TextBox18.Focus()
    End Sub
    ''' <summary>
    ''' Validates in this order: client type present, percentage present, percentage not zero. Val
    ''' turns non-numeric text such as "abc" into 0, so that text is rejected as zero. On success it
    ''' stores the line, rebinds the grid and selects the last row.
    ''' </summary>
    Sub AgregarPorcentaje()
        If TextBox18.Text = "" Then
            Call Mensaje("Ingrese un Tipo de Cliente", WinPopup1)
            TextBox18.Focus()
        Else
            If TxtMoneda22.Text = "" Then
                Call Mensaje("Ingrese un porcentaje", WinPopup1)
                TxtMoneda22.Focus()
            Else
                If Val(TxtMoneda22.Text) = 0 Then
                    Call Mensaje("El porcentaje no puede ser 0", WinPopup1)
                    TxtMoneda22.Focus()
                Else
                    ' The duplicate check runs only when adding, because an edited line still
                    ' holds its own client type. Duplicates are matched on the TipoCliente text.
                    If Not EstadoDetalle5 = 2 Then
                        Dim i As Integer
                        For i = 0 To detPorcentajePrecio.Rows.Count - 1
                            If detPorcentajePrecio.Rows.Item(i).Item("TIPOCLIENTE") = TextBox18.Text Then
                                Call Mensaje("Este Tipo de Cliente ya ha sido ingresado", WinPopup1)
                                Call AgregarNuevoPorcentaje()
                                Exit Sub
                            End If
                        Next
                    End If


                    MakeDataSetPorcentajePrecio()
                    MakeDataStylePorcentajePrecio()
                    dgPorcentajePrecio.DataSource = detPorcentajePrecio

                    If detPorcentajePrecio.Rows.Count > 0 Then

                        Dim nrofila As Integer
                        nrofila = (detPorcentajePrecio.Rows.Count - 1)
                        Dim xCell As New DataGridCell(nrofila, 0)
                        dgPorcentajePrecio.CurrentCell = xCell
                    Else
                        dgPorcentajePrecio.TableStyles.Clear()
                        dgPorcentajePrecio.DataSource = Nothing
                    End If
                    Call AgregarNuevoPorcentaje()
                End If
            End If
        End If
    End Sub
    Private Sub EliminarPorcentajePrecio()
        Dim resp As MsgBoxResult
        Dim i As Integer
        Dim Lin As Integer
        Dim dsDetalle As New DataSet
        If Not Linea_5 = 0 Then
            resp = MsgBox("¿Desea eliminar este Gasto?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Compra")
            If resp = MsgBoxResult.Yes Then
                ' Linea_5 is cleared before the delete, so a failed delete still leaves no line
                ' selected.
                Lin = Linea_5 - 1
                Linea_5 = 0
                Try

                    detPorcentajePrecio.Rows(Lin).Delete()

                Catch ex As System.Exception
                    Call Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                For i = 0 To detPorcentajePrecio.Rows.Count - 1
                    detPorcentajePrecio.Rows(i)("Lin") = i + 1
                Next
                ' Leaves edit mode, so the next AgregarPorcentaje appends instead of overwriting.
                EstadoDetalle5 = 0
            Else
                dgPorcentajePrecio.UnSelect(dgPorcentajePrecio.CurrentRowIndex)
            End If
        End If
        ' Runs whether or not anything was deleted, rebinding the grid and moving to its last row,
        ' or clearing the grid when the table is empty.
        If detPorcentajePrecio.Rows.Count <> 0 Then
            dgPorcentajePrecio.DataSource = detPorcentajePrecio
            Dim nrofila As Integer
            nrofila = (detPorcentajePrecio.Rows.Count - 1)
            Dim xCell As New DataGridCell(nrofila, 0)
            dgPorcentajePrecio.CurrentCell = xCell
        Else
            dgPorcentajePrecio.TableStyles.Clear()
            dgPorcentajePrecio.DataSource = Nothing
        End If
        Call AgregarNuevoPorcentaje()
    End Sub
    ''' <summary>
    ''' Copies line Linea_5 into the entry fields and sets EstadoDetalle5 = 2, so the next
    ''' AgregarPorcentaje overwrites this line and skips the duplicate check.
    ''' </summary>
    Private Sub CargarLineaPorcentajePrecio()
        Dim porcentaje As Decimal

        TextBox18.Tag = detPorcentajePrecio.Rows(Linea_5 - 1).Item("CodTipoCliente")
        TextBox18.Text = detPorcentajePrecio.Rows(Linea_5 - 1).Item("TipoCliente")
        Label48.Text = detPorcentajePrecio.Rows(Linea_5 - 1).Item("DesTipoCliente")
        porcentaje = detPorcentajePrecio.Rows(Linea_5 - 1).Item("Porcentaje")
        TxtMoneda22.TextoSQL(porcentaje)

        TextBox18.Focus()

        EstadoDetalle5 = 2
    End Sub
    ''' <summary>
    ''' When cmdGrabar is disabled, clicks only move focus to cmdNuevo. Otherwise it reads Lin from
    ''' hidden column 0 of the clicked row into Linea and loads that line.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim grd As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grd.HitTest(e.X, e.Y)

            ' A click outside the rows gives a row of -1, so this read throws, the empty Catch
            ' swallows it, and Linea keeps its previous value.
            Linea = CInt(dgDetalle.Item(hti.Row, 0))

            dgDetalle.Select(hti.Row)
            Call CargarLinea()

        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the instalments grid: Lin from column 0 goes into Linea_2, then
    ''' CargarLinea2 loads it. Errors are ignored.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim grd As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grd.HitTest(e.X, e.Y)

            Linea_2 = CInt(DgCuotas.Item(hti.Row, 0))

            DgCuotas.Select(hti.Row)
            Call CargarLinea2()

        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for purchase orders, but any error, including a click outside the rows, is
    ''' shown in a message box.
    ''' </summary>
    Private Sub dgOrdenCompra_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim grd As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grd.HitTest(e.X, e.Y)

            Linea_3 = CInt(dgOrdenCompra.Item(hti.Row, 0))

            dgOrdenCompra.Select(hti.Row)
            Call CargarLineaOrdenCompra()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for expenses, using Linea_4 and CargarLineaGastoCompra. Errors are ignored.
    ''' </summary>
    Private Sub dgGastoCompra_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim grd As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grd.HitTest(e.X, e.Y)

            Linea_4 = CInt(dgGastoCompra.Item(hti.Row, 0))

            dgGastoCompra.Select(hti.Row)
            Call CargarLineaGastoCompra()

        Catch ex As Exception

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Selecting a row here sets edit mode through CargarLineaPorcentajePrecio, so a later add
    ''' updates this line.
    ''' </summary>
    Private Sub dgPorcentajePrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim grd As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grd.HitTest(e.X, e.Y)

            Linea_5 = CInt(dgPorcentajePrecio.Item(hti.Row, 0)) 'Detalle de la Tabla

            dgPorcentajePrecio.Select(hti.Row)
            Call CargarLineaPorcentajePrecio()

        Catch ex As Exception

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' tipo selects the grid to refresh: 0 instalments, 1 purchase orders, 2 expenses, 3 price
    ''' percentages, 4 payment forms. Any exception stops the refresh and its message is shown
    ''' to the user.
    ''' </summary>
    Private Sub MostrarDataGrid(Optional ByVal tipo As Integer = 0)
        Try
            If tipo = 0 Then
                ' Each branch unbinds before rebinding, so the grid reads the table again. When
                ' rows exist, it selects the last one.
                DgCuotas.DataSource = Nothing
                If detPaganza.Rows.Count > 0 Then
                    ' The instalment count and the first due date are taken from detPaganza
                    ' itself.
                    NumericUpDown1.Value = detPaganza.Rows.Count
                    Fecha2.Text = detPaganza.Rows(0)("VENCIMIENTO")
                    MakeTotalesPaganzas()
                    DgCuotas.DataSource = detPaganza
                    Dim nrofila As Integer
                    nrofila = (detPaganza.Rows.Count - 1)
                    Dim xCell As New DataGridCell(nrofila, 0)
                    DgCuotas.CurrentCell = xCell
                Else
                    ' With TextBox1 empty and no instalments, it proposes a due date: the 15th in
                    ' the first half of the month, otherwise the last day. The division is not
                    ' integer division, so in a 31-day month day 15 (at most 15.5) gives 15, and
                    ' day 16 gives 31.
                    If TextBox1.Text = "" Then
                        NumericUpDown1.Value = 0
                        Dim x As Integer
                        x = Date.DaysInMonth(Now.Year, Now.Month)
                        If Now.Day <= x / 2 Then
                            Fecha2.Text = "15" & "/" & Now.Month & "/" & Now.Year
                        Else
                            Fecha2.Text = x.ToString & "/" & Now.Month & "/" & Now.Year
                        End If

                    End If
                    DgCuotas.TableStyles.Clear()
                    DgCuotas.DataSource = Nothing
                End If
                ' TextBox1 being empty decides whether cancelling is allowed and where focus goes,
                ' and the order and expense branches apply the same rule.
                If TextBox1.Text = "" Then
                    btCancelar.Enabled = True
                    Fecha2.Focus()
                Else
                    btCancelar.Enabled = False
                    btAceptar.Focus()
                End If
            End If
            If tipo = 1 Then
                dgOrdenCompra.DataSource = Nothing
                If detOrdenCompra.Rows.Count <> 0 Then
                    dgOrdenCompra.DataSource = detOrdenCompra
                    Dim nrofila As Integer
                    nrofila = (detOrdenCompra.Rows.Count - 1)
                    Dim xCell As New DataGridCell(nrofila, 0)
                    dgOrdenCompra.CurrentCell = xCell
                Else
                    dgOrdenCompra.TableStyles.Clear()
                    dgOrdenCompra.DataSource = Nothing
                End If
                If TextBox1.Text = "" Then
                    cmdCancelarOrden.Enabled = True
                    TextBox14.Focus()
                Else
                    cmdCancelarOrden.Enabled = False
                    cmdAceptarOrden.Focus()
                End If
            End If

            If tipo = 2 Then
                dgGastoCompra.DataSource = Nothing
                If detGastoCompra.Rows.Count <> 0 Then
                    dgGastoCompra.DataSource = detGastoCompra
                    Dim nrofila As Integer
                    nrofila = (detGastoCompra.Rows.Count - 1)
                    Dim xCell As New DataGridCell(nrofila, 0)
                    dgGastoCompra.CurrentCell = xCell
                Else
                    dgGastoCompra.TableStyles.Clear()
                    dgGastoCompra.DataSource = Nothing
                End If
                If TextBox1.Text = "" Then
                    cmdCancelarGasto.Enabled = True
                    TextBox16.Focus()
                Else
                    cmdCancelarGasto.Enabled = False
                    cmdAceptarGasto.Focus()
                End If
            End If
            ' The percentage branch only rebinds and does not move focus.
            If tipo = 3 Then
                dgPorcentajePrecio.DataSource = Nothing
                If detPorcentajePrecio.Rows.Count <> 0 Then
                    dgPorcentajePrecio.DataSource = detPorcentajePrecio
                    Dim nrofila As Integer
                    nrofila = (detPorcentajePrecio.Rows.Count - 1)
                    Dim xCell As New DataGridCell(nrofila, 0)
                    dgPorcentajePrecio.CurrentCell = xCell
                Else
                    dgPorcentajePrecio.TableStyles.Clear()
                    dgPorcentajePrecio.DataSource = Nothing
                End If

            End If
            If tipo = 4 Then
                dgFormaPago.DataSource = Nothing
                If detFormaPago.Rows.Count <> 0 Then
                    dgFormaPago.DataSource = detFormaPago
                    Dim nrofila As Integer
                    nrofila = (detFormaPago.Rows.Count - 1)
                    Dim xCell As New DataGridCell(nrofila, 0)
                    dgFormaPago.CurrentCell = xCell
                Else
                    dgFormaPago.TableStyles.Clear()
                    dgFormaPago.DataSource = Nothing
                End If
                TextBox5.Focus()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try

    End Sub


End Class
End Namespace
