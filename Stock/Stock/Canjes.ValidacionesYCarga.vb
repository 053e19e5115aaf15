' Handles field validation and data loading for a stock exchange (canje) form. Confirming the
' voucher type looks up this machine's printer and next voucher number in DETPC, keyed by branch,
' voucher code and machine IP. Entering a product barcode fills in its description, currency and
' costs, converting them when the product's currency differs from the document's. CargarDetalle
' and CargarNC rebuild detCanje and detOrdenCompra one row at a time: each stored row is loaded
' into the entry controls, and MakeDataSet or MakeDataSetOrdenCompra then copies it from those
' controls. MakeTable must have created detCanje before MakeDataSet runs.
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class Canjes
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The helper receives the save button, the code box, the description label and the table
        ' and column names, and its message is shown in the popup; the rest of this handler
        ' depends on the value it leaves in TextBox3.Tag.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo), Me.WinPopup1)
        ' Runs only while saving is enabled and the code box is editable, so a read-only voucher
        ' keeps its printer and number as they were.
        If Me.cmdGrabar.Enabled = True And Me.TextBox3.ReadOnly = False Then
            ' A Tag of zero means no valid voucher code, and the Else branch then clears the
            ' printer and the number.
            If Me.TextBox3.Tag <> 0 Then

                ' Cleared first, so that if the lookup throws, no printer name from an earlier
                ' voucher is left behind.
                Principal.nomImpresora = ""
                Try

                    ' The where text ends in "AND IP", and the helper's key argument, the machine
                    ' IP, completes it; the other DETPC lookups below are built the same way.
                    Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Principal.SucCodigo & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    ' The next number is worked out only in new-record mode, when the button
                    ' caption is "&Grabar".
                    If Me.cmdGrabar.Text = "&Grabar" Then
                        If Principal.funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & Principal.SucCodigo & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) Then
                            Me.TextBox4.Text = Principal.funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                        Else
                            Me.TextBox4.Text = ""
                        End If
                        ' For example, a stored ULTIMO of 150 gives 151; if RANGO2 is 150, then
                        ' 151 is out of range, the box is cleared, and the Finally block reports
                        ' that no range is assigned.
                        If Me.TextBox4.Text <> "" Then
                            Me.TextBox4.Text = Val(Me.TextBox4.Text) + 1
                            If Val(Me.TextBox4.Text) > Principal.funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & Principal.SucCodigo & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) Then
                                Me.TextBox4.Text = ""
                            End If
                        End If
                    End If
                Catch
                    ' Resets the code, label and number so the user has to enter the voucher type
                    ' again.
                    Principal.Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", Me.WinPopup1)
                    Principal.nomImpresora = ""
                    Me.TextBox3.Tag = 0
                    Me.TextBox3.Text = ""
                    Me.Label5.Text = ""
                    Me.TextBox4.Text = ""
                Finally
                    ' Finally runs after both success and the Catch, so an empty number, whether
                    ' from a missing ULTIMO, an exceeded range or the Catch reset, rejects the
                    ' voucher and sends focus back to the code.
                    If Me.TextBox4.Text = "" Then
                        Principal.Mensaje("Este comprobante no tiene un rango de número asignado", Me.WinPopup1)
                        Principal.nomImpresora = ""
                        Me.TextBox3.Tag = 0
                        Me.TextBox3.Text = ""
                        Me.Label5.Text = ""
                        Me.TextBox4.Text = ""
                        Me.TextBox3.Focus()
                    Else

                        ' A printer name that is empty or "0" is treated as not configured.
                        If Principal.nomImpresora = "" Or Principal.nomImpresora = "0" Then
                            Principal.Mensaje("Esta maquina no tiene definida una impresora válida", Me.WinPopup1)
                        Else
                            ' A PrintDocument is created only to check that the printer name
                            ' resolves to an installed printer; an invalid name clears
                            ' nomImpresora, the same state as no printer configured.
                            Dim Imprimir As New PrintDocument()
                            Imprimir.PrinterSettings.PrinterName = Principal.nomImpresora
                            If Not Imprimir.PrinterSettings.IsValid Then
                                Principal.Mensaje("La impresora especificada no es válida", Me.WinPopup1)
                                Principal.nomImpresora = ""
                            End If
                            Imprimir.Dispose()
                        End If
                    End If

                End Try

            Else
                Principal.nomImpresora = ""
                Me.TextBox4.Text = ""
            End If

        End If
    End Sub


    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date control builds its own validation message, which is only relayed to the popup
        ' here.
        Principal.Mensaje(Me.Fecha1.Mensaje, Me.WinPopup1)
    End Sub


    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox5, Me.Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo), Me.WinPopup1)
        ' An empty currency code falls back to MonedaPredeterminada; otherwise MonedaCotizacion is
        ' called for the chosen currency.
        If Me.cmdGrabar.Enabled = True Then
            If Me.TextBox5.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub


    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Me.TextBox6.Text <> "" Then
            ' The product is found by barcode among active products; the active-product condition
            ' is appended to the company code argument. A Tag of 0 means no match.
            Me.TextBox6.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, Principal.EmpCodigo & " AND PRODUCTOACTIVO = 1")
            ' manejavenc controls whether the expiry date can be edited, and in
            ' TxtMoneda3_Validated it decides whether stock is checked by lot and expiry.
            manejavenc = Principal.funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, Principal.EmpCodigo & " AND PRODUCTOACTIVO = 1")
            If Val(Me.TextBox6.Tag) <> 0 Then
                If manejavenc = 0 Then
                    Me.Fecha3.ReadOnly = True
                Else
                    Me.Fecha3.ReadOnly = False
                End If

                ' Row 0 is read without a count check, which relies on ProductoDatos returning a
                ' row for a code the barcode lookup has just found.
                dtDatos = Me.SentCanjes.ProductoDatos(Val(Me.TextBox6.Tag))
                Me.TextBox7.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                Me.TextBox7.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                ' These set the decimals and exchange rate for the product's currency
                ' (TextBox7.Tag), which the conversion below reads from TxtMoneda1.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                Me.TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                Me.TxtMoneda8.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                ' TextoSQL is applied to the text just assigned, so the box holds the form the
                ' control produces from it.
                Me.TxtMoneda18.TextoSQL(Me.TxtMoneda18.Text)
                Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)

                Dim PreCosto As Decimal = CDec(Me.TxtMoneda18.Text)
                Dim PreCostoPp As Decimal = CDec(Me.TxtMoneda8.Text)
                ' Conversion is cost × document rate ÷ product rate; for example, a cost of 10
                ' with TxtMoneda15 = 7000 and TxtMoneda1 = 1 gives 70000.
                If Me.TextBox7.Tag <> Me.TextBox5.Tag Then
                    Dim dCotizacion As Decimal = CDec(Me.TxtMoneda15.Text)
                    Dim dCotizacionProd As Decimal = CDec(Me.TxtMoneda1.Text)
                    PreCosto = (PreCosto * dCotizacion) / dCotizacionProd
                    PreCostoPp = (PreCostoPp * dCotizacion) / dCotizacionProd
                End If

                ' The converted last cost goes to the editable cost box TxtMoneda4, TxtMoneda18
                ' keeps the unconverted last cost, and TxtMoneda8 is overwritten with the
                ' converted average cost.
                Me.TxtMoneda4.TextoSQL(PreCosto)
                Me.TxtMoneda8.TextoSQL(PreCostoPp)
            Else
                ' For an unknown barcode the entry fields are cleared and focus returns so the
                ' code can be typed again.
                Principal.Mensaje("El codigo de producto no existe", Me.WinPopup1)
                LimpiarDetalle()
                Me.TextBox6.Focus()
            End If
        Else
            ' An empty product code is taken as the end of line entry, so focus moves to the save
            ' button.
            LimpiarDetalle()
            Me.cmdGrabar.Focus()
        End If
    End Sub


    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' Nothing happens until both quantity and cost hold text.
        If Me.TxtMoneda3.Text = "" Or Me.TxtMoneda4.Text = "" Then
        Else
            Dim cantidad As Decimal = CDec(Me.TxtMoneda3.Text)
            If Me.cmdGrabar.Enabled = True Then
                Dim CantInventario As Decimal
                Dim iAnho, iMes, DiasEnMes As Integer
                Dim FechaDesde, FechaVen As String
                ' For products that track expiry, the date is turned into the last day of its
                ' month as day/month/year text; a date in April gives "30/4/" followed by the
                ' year. That text and the lot are passed to the stock query.
                If manejavenc = 1 Then
                    FechaVen = Me.Fecha3.Text
                    iMes = CDate(FechaVen).Month
                    iAnho = CDate(FechaVen).Year
                    DiasEnMes = System.DateTime.DaysInMonth(iAnho, iMes)
                    FechaDesde = CStr(DiasEnMes & "/" & iMes & "/" & iAnho)
                    CantInventario = Me.SentCanjes.ProductoSucursalVencimiento(Val(Me.TextBox6.Tag), Me.TextBox1.Tag, Me.TextBox36.Text, FechaDesde)
                Else
                    CantInventario = Me.SentCanjes.ProductoSucursal(Val(Me.TextBox6.Tag), Me.TextBox1.Tag)
                End If
                Dim i As Long
                ' Adds the quantities of lines already in detCanje for the same product (and, when
                ' expiry is tracked, the same expiry and lot) to the typed quantity, giving the
                ' total requested across all lines.
                For i = 0 To Me.detCanje.Rows.Count - 1
                    If manejavenc = 1 Then
                        If Me.detCanje.Rows(i).Item("CODPRODUCTO") = Me.TextBox6.Tag And Me.detCanje.Rows(i).Item("VENCIMIENTO") = Me.Fecha3.FechaCadena And Me.detCanje.Rows(i).Item("LOTE") = Me.TextBox36.Text Then
                            cantidad += Me.detCanje.Rows(i).Item("CANTIDAD")
                        End If
                    Else
                        If Me.detCanje.Rows(i).Item("CODPRODUCTO") = Me.TextBox6.Tag Then
                            cantidad += Me.detCanje.Rows(i).Item("CANTIDAD")
                        End If
                    End If
                Next
                Dim PreCosto As Decimal = CDec(Me.TxtMoneda4.Text)
            End If
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.TxtMoneda3.Text = "" Or Me.TxtMoneda4.Text = "" Then
            Exit Sub
        End If
        Dim PreCosto As Decimal = CDec(Me.TxtMoneda4.Text)
        Dim cantidad As Decimal = CDec(Me.TxtMoneda3.Text)
        ' Line total is quantity × cost, rounded with Decimal.Round's default to-even rule; with
        ' Candecimales = 0, 3 × 12.5 = 37.5 becomes 38.
        Me.TxtMoneda5.TextoSQL(Decimal.Round(cantidad * PreCosto, Candecimales))
    End Sub

    Private Sub ImprimirComprobante()
        ' The credit-note report is chosen only when the credit-note grid has rows, so CargarNC
        ' must already have run for this document; TextBox8 supplies the document number.
        If Me.detOrdenCompra.Rows.Count > 0 Then
            Principal.reporte = New Reportes.impCanjeNC
            Principal.reporte.SetDataSource(Principal.informe.ImpCanjeNC(Val(Me.TextBox8.Text), Candecimales))
        Else
            Principal.reporte = New Reportes.impCanje
            Principal.reporte.SetDataSource(Principal.informe.ImpCanje(Val(Me.TextBox8.Text), Candecimales))
        End If

        ' A new viewer is created on each call and kept in Principal.Ver, replacing the earlier
        ' reference.
        Principal.Ver = New VerInformes
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub

    Public Sub CargarDetalle()
        ' The grid table is emptied before reloading, and the entry controls are cleared so no
        ' leftover values reach the first row.
        Me.detCanje.Rows.Clear()
        Dim dtDetalle As DataTable = Me.SentCanjes.DsRecorrerDetalle(Val(Me.TextBox8.Text), Me.TextBox2.Tag)
        LimpiarDetalle()
        Dim i As Integer
        Dim celda As DataGridCell
        Dim ultimaFila As Integer
        Try
            For i = 0 To dtDetalle.Rows.Count - 1
                ' Each stored row is written into the entry controls and then appended by
                ' MakeDataSet, which reads those controls; this only appends while EstadoDetalle
                ' is not 2, since otherwise the row at Linea-1 would be overwritten.
                Me.TextBox6.Tag = dtDetalle.Rows(i).Item("CODPRODUCTO")
                Me.TextBox6.Text = dtDetalle.Rows(i).Item("CODIGO")
                Me.TextBox7.Text = dtDetalle.Rows(i).Item("DESCRIPCION")
                Me.TextBox7.Tag = dtDetalle.Rows(i).Item("CODMONEDA")
                Me.Fecha3.Text = dtDetalle.Rows(i).Item("VENCIMIENTO")
                Me.TextBox36.Text = dtDetalle.Rows(i).Item("LOTE")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                Me.TxtMoneda3.Text = CDec(dtDetalle.Rows(i).Item("CANTIDAD"))
                Me.TxtMoneda4.Text = CDec(dtDetalle.Rows(i).Item("COSTOULTIMO"))
                Me.TxtMoneda18.Text = CDec(dtDetalle.Rows(i).Item("COSTOULTIMO"))
                Me.TxtMoneda8.Text = CDec(dtDetalle.Rows(i).Item("COSTOPROMEDIO"))
                ' The total is computed again from the stored quantity and last cost, using the
                ' same rounding as TxtMoneda4_Validated.
                Me.TxtMoneda5.Text = Decimal.Round(CDec(dtDetalle.Rows(i).Item("CANTIDAD")) * CDec(dtDetalle.Rows(i).Item("COSTOULTIMO")), Candecimales)
                Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
                Me.TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
                Me.TxtMoneda18.TextoSQL(Me.TxtMoneda18.Text)
                Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
                Me.TxtMoneda5.TextoSQL(Me.TxtMoneda5.Text)
                MakeDataSet()
                LimpiarDetalle()
            Next
        Finally
            ' Finally rebinds the grid even if a row fails partway; with rows present the last one
            ' is selected, and with none the styles and binding are removed.
            MakeDataStyle()
            Me.dgDetalle.DataSource = Me.detCanje
            If Me.detCanje.Rows.Count <> 0 Then
                ultimaFila = Me.detCanje.Rows.Count - 1
                celda = New DataGridCell(ultimaFila, 0)
                Me.dgDetalle.CurrentCell = celda
            Else
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
            End If
        End Try
        Me.cmdNuevo.Focus()
    End Sub

    Public Sub CargarNC()
        ' Follows the same load-through-controls pattern as CargarDetalle, for credit notes tied
        ' to this document.
        Me.detOrdenCompra.Rows.Clear()
        Dim dtNC As DataTable = Me.SentCanjes.DsRecorrerNC(Val(Me.TextBox8.Text), Me.TextBox2.Tag)
        LimpiarDetalleNC()
        Dim i As Integer
        Dim celda As DataGridCell
        Dim ultimaFila As Integer
        Try
            For i = 0 To dtNC.Rows.Count - 1
                Me.TextBox14.Tag = dtNC.Rows(i).Item("CODCOMPROBANTE")
                Me.TextBox14.Text = dtNC.Rows(i).Item("NUMTIPOCOMPRO")
                Me.TextBox15.Text = dtNC.Rows(i).Item("NUMNOTACREDITO")
                Me.TextBox16.Text = dtNC.Rows(i).Item("OBSERVACION")
                Me.TextBox17.Tag = dtNC.Rows(i).Item("CODCOMPRA")
                Me.TextBox17.Text = dtNC.Rows(i).Item("NUMCOMPRA")
                Me.TxtMoneda7.Text = CDec(dtNC.Rows(i).Item("IMPORTE"))
                Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
                MakeDataSetOrdenCompra()
                LimpiarDetalleNC()
            Next
        Finally
            MakeDataStyleOrdenCompra()
            Me.dgOrdenCompra.DataSource = Me.detOrdenCompra
            If Me.detOrdenCompra.Rows.Count <> 0 Then
                ultimaFila = Me.detOrdenCompra.Rows.Count - 1
                celda = New DataGridCell(ultimaFila, 0)
                Me.dgOrdenCompra.CurrentCell = celda
                ' The label marks documents with credit notes, matching the report choice in
                ' ImprimirComprobante.
                Me.Label29.Text = "ESTE CANJE TIENE NOTA DE CREDITO"
            Else
                Me.dgOrdenCompra.TableStyles.Clear()
                Me.dgOrdenCompra.DataSource = Nothing
                Me.Label29.Text = ""
            End If
        End Try
        Me.cmdNuevo.Focus()
    End Sub

    Private Sub MakeTable()
        ' Cantidad, the costs and Total are String columns, so they store the formatted text from
        ' the controls rather than numbers.
        Me.detCanje = New DataTable("detCanje")
        Dim colCantidad, colCodigo, colCodProducto, colCostoPromedio, colCostoUltimo, colDescripcion As DataColumn
        Dim colLin As New DataColumn("Lin", GetType(Long))
        colCodigo = New DataColumn("Codigo", GetType(String))
        colCodProducto = New DataColumn("CodProducto", GetType(Long))
        colDescripcion = New DataColumn("Descripcion", GetType(String))
        colCantidad = New DataColumn("Cantidad", GetType(String))
        colCostoUltimo = New DataColumn("CostoUltimo", GetType(String))
        colCostoPromedio = New DataColumn("CostoPromedio", GetType(String))
        Dim colLote As DataColumn
        Dim colTotal As New DataColumn("Total", GetType(String))
        Dim colVencimiento As New DataColumn("vencimiento", GetType(String))
        colLote = New DataColumn("Lote", GetType(String))
        Me.detCanje.Columns.Add(colLin)
        Me.detCanje.Columns.Add(colDescripcion)
        Me.detCanje.Columns.Add(colCodProducto)
        Me.detCanje.Columns.Add(colCodigo)
        Me.detCanje.Columns.Add(colCantidad)
        Me.detCanje.Columns.Add(colCostoUltimo)
        Me.detCanje.Columns.Add(colCostoPromedio)
        Me.detCanje.Columns.Add(colTotal)
        Me.detCanje.Columns.Add(colVencimiento)
        Me.detCanje.Columns.Add(colLote)
    End Sub

    Private Sub MakeDataSet()
        ' EstadoDetalle = 2 means an existing line is being edited, and Linea is its 1-based
        ' number; both are reset to 0 afterwards so the next call appends.
        If EstadoDetalle = 2 Then
            Me.detCanje.Rows(Me.Linea - 1).Item("Codigo") = Me.TextBox6.Text
            Me.detCanje.Rows(Me.Linea - 1).Item("Descripcion") = Me.TextBox7.Text
            Me.detCanje.Rows(Me.Linea - 1).Item("Cantidad") = Me.TxtMoneda3.Text
            Me.detCanje.Rows(Me.Linea - 1).Item("CostoUltimo") = Me.TxtMoneda4.Text
            Me.detCanje.Rows(Me.Linea - 1).Item("CostoPromedio") = Me.TxtMoneda8.Text
            Me.detCanje.Rows(Me.Linea - 1).Item("Total") = Me.TxtMoneda5.Text
            Me.detCanje.Rows(Me.Linea - 1).Item("CodProducto") = Me.TextBox6.Tag
            Me.detCanje.Rows(Me.Linea - 1).Item("Lote") = Me.TextBox36.Text
            Me.detCanje.Rows(Me.Linea - 1).Item("vencimiento") = Me.Fecha3.Text
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin is the row count plus one, and the new row is added at the end, so its index is
            ' nuevaLinea - 1; for example, with 4 rows the new row has Lin 5 at index 4.
            Dim nuevaLinea As Integer = Me.detCanje.Rows.Count + 1
            Dim fila As DataRow = Me.detCanje.NewRow()
            fila("Lin") = nuevaLinea
            Me.detCanje.Rows.Add(fila)
            Me.detCanje.Rows(nuevaLinea - 1).Item("Codigo") = Me.TextBox6.Text
            Me.detCanje.Rows(nuevaLinea - 1).Item("Descripcion") = Me.TextBox7.Text
            Me.detCanje.Rows(nuevaLinea - 1).Item("Cantidad") = Me.TxtMoneda3.Text
            Me.detCanje.Rows(nuevaLinea - 1).Item("CostoUltimo") = Me.TxtMoneda4.Text
            Me.detCanje.Rows(nuevaLinea - 1).Item("CostoPromedio") = Me.TxtMoneda8.Text
            Me.detCanje.Rows(nuevaLinea - 1).Item("Total") = Me.TxtMoneda5.Text
            Me.detCanje.Rows(nuevaLinea - 1).Item("CodProducto") = Me.TextBox6.Tag
            Me.detCanje.Rows(nuevaLinea - 1).Item("Lote") = Me.TextBox36.Text
            Me.detCanje.Rows(nuevaLinea - 1).Item("vencimiento") = Me.Fecha3.Text
        End If
        ' Totals are recalculated after every add or update, including each row loaded by
        ' CargarDetalle.
        MakeTotales()
    End Sub
End Class
End Namespace
