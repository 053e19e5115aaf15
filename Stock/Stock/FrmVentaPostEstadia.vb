' Sells products consumed after a room stay and posts them as a ticket or an invoice. The cashier
' picks a room and then a category; each category's stock branch is either the room's frigobar
' branch or one found by category type. Three in-memory tables back the grids: dtProductos mirrors
' the open category, dtDetalle holds the chosen lines keyed by product and branch, and dtCobros
' holds the payments. Every edit to these tables recomputes the totals and the pending balance.
' Load must secure a cash session, currency rates, the default client and a voucher, or it closes
' the form.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Namespace Stock
Partial Public Class FrmVentaPostEstadia

    ''' <summary>
    ''' Shared helper for single-value lookups, scalar SQL and the server date; the client, voucher,
    ''' printer and branch lookups all go through it.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion()
    ''' <summary>
    ''' Supplies product data through ProductoDatos for IVA and costs, and performs the final
    ''' InsertarVentaPostEstadia.
    ''' </summary>
    Private sentVentas As New SentVentas.Ventas()
    ''' <summary>
    ''' Used only by CargarCajaTrabajo to list the active cash openings of the current company and
    ''' branch.
    ''' </summary>
    Private sentCierreCaja As New SentCierreCaja.CierreCaja()

    ''' <summary>
    ''' Rooms bound to cmbHabitacion. At load the table gets an extra DESHABITACIONPOST column used
    ''' as display text.
    ''' </summary>
    Private dtHabitaciones As DataTable
    ''' <summary>
    ''' Products of the selected category. The table is rebuilt on every category or room change,
    ''' with Cantidad copied back from dtDetalle so earlier choices stay visible.
    ''' </summary>
    Private dtProductos As DataTable
    ''' <summary>
    ''' Chosen sale lines, keyed by CodProducto and CodSucursalStock. They are the single source for
    ''' totals, the pending balance and PrepararDetalleVenta.
    ''' </summary>
    Private dtDetalle As DataTable
    ''' <summary>
    ''' Payment lines keyed by Linea. Their Importe sum must match the sale total within 0.01 before
    ''' the sale can be posted.
    ''' </summary>
    Private dtCobros As DataTable

    ''' <summary>
    ''' Set from the selected room. Zero means no room is chosen, which blocks category browsing and
    ''' posting.
    ''' </summary>
    Private codHabitacionActual As Long = 0
    ''' <summary>
    ''' Stock branch of the room's frigobar, also used by the damaged category. Zero means the room
    ''' has none configured, so those categories cannot load products.
    ''' </summary>
    Private codSucursalFrigobarActual As Long = 0

    ''' <summary>
    ''' State of the last category opened: its family, its resolved type after the DAÑADOS override,
    ''' and the stock branch its products were read from.
    ''' </summary>
    Private codFamiliaActual As Long = 0
    Private tipoMotelActual As Integer = 0
    Private codSucursalStockActual As Long = 0

    ''' <summary>
    ''' Category types that ObtenerSucursalStockCategoria maps to a stock branch. Any other
    ''' TIPOMOTEL value yields branch 0, and the category is rejected with a warning.
    ''' </summary>
    Private Const TIPO_MOTEL_FRIGOBAR As Integer = 2
    Private Const TIPO_MOTEL_COCINA As Integer = 3
    Private Const TIPO_MOTEL_SEXSHOP As Integer = 4
    ''' <summary>
    ''' Never read from the category row: it is assigned when the family description is DAÑADOS, and
    ''' that category then uses the room's frigobar branch.
    ''' </summary>
    Private Const TIPO_MOTEL_DANADO As Integer = 5

    ''' <summary>
    ''' Client of the sale. It starts as the VENTASCONFIG default and is replaced only when
    ''' CargarCliente succeeds, together with codVendedor and codLista.
    ''' </summary>
    Private codClienteActual As Long = 0
    Private codVendedor As Long = 0
    Private codLista As Long = 0
    ''' <summary>
    ''' Default currency and its two sale rates, filled once at load. Every payment line copies
    ''' them, and so does every detail line whose product has no currency of its own.
    ''' </summary>
    Private codMoneda As Long = 0
    Private cotizacion1 As Decimal = 0
    Private cotizacion2 As Decimal = 0
    ''' <summary>
    ''' Voucher range (ticket or invoice) taken from VENTASCONFIG, plus the cash payment condition;
    ''' both must be positive before posting.
    ''' </summary>
    Private codComprobante As Long = 0
    Private codCondicion As Long = 0
    ''' <summary>
    ''' Passed unchanged to InsertarVentaPostEstadia; nothing in this form modifies it.
    ''' </summary>
    Private tipoPrecio As Long = 2

    ''' <summary>
    ''' Establishment and expedition point come from Principal; the timbrado number and its validity
    ''' start come from DETPC. Together they prefix invoice numbers and go to the insert and to
    ''' printing.
    ''' </summary>
    Private codigoEstablecimientoLocal As String = ""
    Private puntoExpedicion As String = ""
    Private nroTimbrado As String = ""
    Private inicioValidezTimbrado As String = ""

    ''' <summary>
    ''' Code returned by the insert; the print routines use it to find the stored sale.
    ''' </summary>
    Private codVentaGenerada As Long = 0
    ''' <summary>
    ''' True selects the ticket range. SeleccionarComprobante flips it and restores the old value if
    ''' the new choice fails validation.
    ''' </summary>
    Private esTicketSeleccionado As Boolean = True
    ''' <summary>
    ''' Printer read from DETPC for the current voucher range and machine IP; it is shown in the
    ''' header and used for printing.
    ''' </summary>
    Private nombreImpresoraActual As String = ""

    ''' <summary>
    ''' Raised during Load so that the SelectedIndexChanged and Validated handlers ignore the events
    ''' fired while controls are being bound.
    ''' </summary>
    Private cargando As Boolean = False

    Private Sub FrmVentaPostEstadia_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            cargando = True

            ' When all three session values are already positive, the existing cash session is
            ' reused; otherwise an opening is looked up or chosen.
            If SesionCajaMotel.CodAperturaMotel <= 0 OrElse SesionCajaMotel.NumCajaMotel <= 0 OrElse SesionCajaMotel.CodCobradorMotel <= 0 Then
                If Not CargarCajaTrabajo() Then
                    MessageBox.Show("Debe existir una apertura de caja activa para realizar una venta.", "Venta Posterior a Estadía", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.Close()
                    Exit Sub
                End If
            End If

            ' Resets header labels, totals and selection state to their empty values before
            ' anything is loaded.
            InicializarPantalla()

            ' The tables must exist before binding; from here on the handlers and total routines
            ' assume they are present.
            CrearTablaProductos()
            CrearTablaDetalle()
            CrearTablaCobros()

            ' Autogeneration is off, so binding adds no columns. The grids show only the columns
            ' defined on the form, and the click handlers find those columns by name.
            dgvProductos.AutoGenerateColumns = False
            dgvDetalle.AutoGenerateColumns = False
            dgvCobros.AutoGenerateColumns = False

            dgvProductos.DataSource = dtProductos
            dgvDetalle.DataSource = dtDetalle
            dgvCobros.DataSource = dtCobros

            ConfigurarGrillasSinSeleccionAzul()

            ' Order matters: first currency and rates, then the base configuration (client,
            ' condition, establishment and point), then the voucher, whose invoice number format
            ' uses the establishment and point just loaded. Each failure has already shown its own
            ' message, so Load only closes.
            If Not CargarMonedaYCotizacion() Then
                Me.Close()
                Exit Sub
            End If

            If Not CargarConfiguracionBase() Then
                Me.Close()
                Exit Sub
            End If

            If Not SeleccionarComprobante(True) Then
                Me.Close()
                Exit Sub
            End If

            ' The lists are bound while cargando is still True, so the SelectedIndexChanged events
            ' raised by binding do not trigger room or category handling.
            CargarHabitaciones()
            CargarCategorias()
            CargarFormasCobro()

            ' Shows zero totals and an empty payment amount, since no detail exists yet.
            ActualizarTotales()
            ActualizarSaldoCobro()

            AjustarDisenoPantalla()

            cargando = False

        Catch ex As Exception
            ' Any setup exception closes the form after showing its message; one example is
            ' CargarHabitaciones getting no rooms table.
            cargando = False
            MessageBox.Show("No se pudo preparar la pantalla de Venta Posterior a Estadía." & vbCrLf & vbCrLf & ex.Message, "Venta Posterior a Estadía", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Fills SesionCajaMotel from the active openings. No opening means failure, exactly one is
    ''' taken without asking, and several open FrmSeleccionAperturaCaja. Returns True only when a
    ''' session has been stored.
    ''' </summary>
    Private Function CargarCajaTrabajo() As Boolean
        Try
            ' Cleared first so a failed or cancelled pick never leaves values from an earlier
            ' session behind.
            SesionCajaMotel.LimpiarSesionCajaMotel()

            Dim dtAperturas As DataTable = sentCierreCaja.GetAperturasActivas(Principal.EmpCodigo, Principal.SucCodigo)

            If dtAperturas.Rows.Count = 0 Then
                MsgBox("No existe ninguna apertura de caja activa." & vbCrLf &
               "Debe realizar una apertura de caja antes de efectuar cobros.",
               MsgBoxStyle.Exclamation, "Motel")
                Return False
            End If

            If dtAperturas.Rows.Count = 1 Then
                SesionCajaMotel.CodAperturaMotel = CLng(dtAperturas.Rows(0)("CODAPERTURA"))
                SesionCajaMotel.NumCajaMotel = CLng(dtAperturas.Rows(0)("NUMCAJA"))
                SesionCajaMotel.CodCobradorMotel = CLng(dtAperturas.Rows(0)("CODCOBRADOR"))
                SesionCajaMotel.NumeroCajaMotel = dtAperturas.Rows(0)("NUMEROCAJA").ToString().Trim()
                SesionCajaMotel.DesCobradorMotel = dtAperturas.Rows(0)("DESCOBRADOR").ToString().Trim()
                Return True
            End If

            Dim selector As New FrmSeleccionAperturaCaja()
            selector.SetAperturas(dtAperturas)

            ' Cancelling the selector clears the session again and reports failure, which makes
            ' Load close the form.
            If selector.ShowDialog() <> DialogResult.OK Then
                selector.Dispose()
                SesionCajaMotel.LimpiarSesionCajaMotel()
                Return False
            End If

            SesionCajaMotel.CodAperturaMotel = selector.CodAperturaMotel
            SesionCajaMotel.NumCajaMotel = selector.NumCajaMotel
            SesionCajaMotel.CodCobradorMotel = selector.CodCobradorMotel
            SesionCajaMotel.NumeroCajaMotel = selector.NumeroCajaMotel
            SesionCajaMotel.DesCobradorMotel = selector.DesCobradorMotel
            selector.Dispose()
            Return True

        Catch ex As Exception
            ' Any lookup or conversion error also leaves the session empty.
            MsgBox("No se pudo determinar la caja de trabajo." & vbCrLf & ex.Message,
               MsgBoxStyle.Information, "Motel")
            SesionCajaMotel.LimpiarSesionCajaMotel()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' lblComprobante starts as TICKET to match esTicketSeleccionado's default;
    ''' SeleccionarComprobante sets the real label and number later in Load.
    ''' </summary>
    Private Sub InicializarPantalla()
        lblSucursalFrigobar.Text = "-"
        lblComprobante.Text = "TICKET"
        lblNumeroComprobante.Text = "-"
        lblImpresora.Text = "-"

        txtDocumento.Text = ""
        txtCliente.Text = ""

        txtImporteCobro.Text = ""

        lblTotalExenta.Text = "0"
        lblTotalGravada5.Text = "0"
        lblTotalIva5.Text = "0"
        lblTotalGravada10.Text = "0"
        lblTotalIva10.Text = "0"
        lblTotalIva.Text = "0"
        lblTotalGeneral.Text = "0"

        codHabitacionActual = 0
        codSucursalFrigobarActual = 0
        codFamiliaActual = 0
        tipoMotelActual = 0
        codSucursalStockActual = 0
        codClienteActual = 0
    End Sub
    ''' <summary>
    ''' Cantidad here is an Integer counter driven by the plus and minus buttons, while dtDetalle
    ''' stores the same quantity as Decimal.
    ''' </summary>
    Private Sub CrearTablaProductos()
        dtProductos = New DataTable("Productos")
        dtProductos.Columns.Add("CodProducto", GetType(Long))
        dtProductos.Columns.Add("Descripcion", GetType(String))
        dtProductos.Columns.Add("Stock", GetType(Decimal))
        dtProductos.Columns.Add("Precio", GetType(Decimal))
        dtProductos.Columns.Add("Cantidad", GetType(Integer))
        dtProductos.Columns.Add("CodSucursalStock", GetType(Long))
        dtProductos.Columns.Add("TipoMotel", GetType(Integer))
    End Sub

    Private Sub CrearTablaDetalle()
        dtDetalle = New DataTable("DetalleVentaPostEstadia")
        dtDetalle.Columns.Add("CodProducto", GetType(Long))
        dtDetalle.Columns.Add("Descripcion", GetType(String))
        dtDetalle.Columns.Add("Cantidad", GetType(Decimal))
        dtDetalle.Columns.Add("Precio", GetType(Decimal))
        dtDetalle.Columns.Add("PorIva", GetType(Decimal))
        dtDetalle.Columns.Add("Importe", GetType(Decimal))
        dtDetalle.Columns.Add("CodSucursalStock", GetType(Long))
        dtDetalle.Columns.Add("TipoMotel", GetType(Integer))
        ' The composite key lets BuscarDetalle use Rows.Find, and it makes the same product from
        ' two stock branches two separate lines. Adding a duplicate key would throw, so lines are
        ' always looked up before being added.
        dtDetalle.PrimaryKey = New DataColumn() {dtDetalle.Columns("CodProducto"), dtDetalle.Columns("CodSucursalStock")}
    End Sub

    Private Sub CrearTablaCobros()
        dtCobros = New DataTable("Cobros")
        dtCobros.Columns.Add("Linea", GetType(Integer))
        dtCobros.Columns.Add("CodFormaCobro", GetType(Long))
        dtCobros.Columns.Add("FormaCobro", GetType(String))
        dtCobros.Columns.Add("Importe", GetType(Decimal))
        dtCobros.Columns.Add("CodMoneda", GetType(Long))
        dtCobros.Columns.Add("Cotizacion1", GetType(Decimal))
        dtCobros.Columns.Add("Cotizacion2", GetType(Decimal))
        ' Linea is the key. btnAgregarCobro_Click numbers each new line as the current maximum
        ' plus one.
        dtCobros.PrimaryKey = New DataColumn() {dtCobros.Columns("Linea")}
    End Sub

    Private Sub ConfigurarGrillasSinSeleccionAzul()
        ConfigurarGrillaSinAzul(dgvProductos)
        ConfigurarGrillaSinAzul(dgvDetalle)
        ConfigurarGrillaSinAzul(dgvCobros)
    End Sub

    ''' <summary>
    ''' Makes selection invisible by giving selected cells the same white background and black text
    ''' as unselected ones. This is set on every style layer a grid can use, including the header
    ''' selection colors.
    ''' </summary>
    Private Sub ConfigurarGrillaSinAzul(ByVal grilla As DataGridView)
        ' Headers ignore the system visual style so their custom colors take effect.
        grilla.EnableHeadersVisualStyles = False

        grilla.BackgroundColor = Color.White
        grilla.GridColor = Color.Silver

        grilla.DefaultCellStyle.BackColor = Color.White
        grilla.DefaultCellStyle.ForeColor = Color.Black
        grilla.DefaultCellStyle.SelectionBackColor = Color.White
        grilla.DefaultCellStyle.SelectionForeColor = Color.Black

        grilla.RowsDefaultCellStyle.BackColor = Color.White
        grilla.RowsDefaultCellStyle.ForeColor = Color.Black
        grilla.RowsDefaultCellStyle.SelectionBackColor = Color.White
        grilla.RowsDefaultCellStyle.SelectionForeColor = Color.Black

        grilla.AlternatingRowsDefaultCellStyle.BackColor = Color.White
        grilla.AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
        grilla.AlternatingRowsDefaultCellStyle.SelectionBackColor = Color.White
        grilla.AlternatingRowsDefaultCellStyle.SelectionForeColor = Color.Black

        grilla.RowTemplate.DefaultCellStyle.BackColor = Color.White
        grilla.RowTemplate.DefaultCellStyle.ForeColor = Color.Black
        grilla.RowTemplate.DefaultCellStyle.SelectionBackColor = Color.White
        grilla.RowTemplate.DefaultCellStyle.SelectionForeColor = Color.Black

        grilla.ColumnHeadersDefaultCellStyle.SelectionBackColor = grilla.ColumnHeadersDefaultCellStyle.BackColor
        grilla.ColumnHeadersDefaultCellStyle.SelectionForeColor = grilla.ColumnHeadersDefaultCellStyle.ForeColor

        QuitarSeleccionGrilla(grilla)
    End Sub

    ''' <summary>
    ''' Removes any selection and the current cell so no row looks active. ClearSelection runs only
    ''' when rows exist; the current cell is cleared either way.
    ''' </summary>
    Private Sub QuitarSeleccionGrilla(ByVal grilla As DataGridView)
        If grilla Is Nothing Then Exit Sub

        If grilla.Rows.Count > 0 Then
            grilla.ClearSelection()
        End If

        grilla.CurrentCell = Nothing
    End Sub
    ''' <summary>
    ''' Rebinding normally leaves the first row selected; clearing it here keeps the grid unselected
    ''' after every reload.
    ''' </summary>
    Private Sub dgvProductos_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvProductos.DataBindingComplete
        QuitarSeleccionGrilla(dgvProductos)
    End Sub

    Private Sub dgvDetalle_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvDetalle.DataBindingComplete
        QuitarSeleccionGrilla(dgvDetalle)
    End Sub

    Private Sub dgvCobros_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvCobros.DataBindingComplete
        QuitarSeleccionGrilla(dgvCobros)
    End Sub

    Private Sub dgvProductos_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvProductos.CellMouseUp
        ' BeginInvoke defers the clearing until the grid has finished processing the click, so the
        ' grid's own selection change does not survive. The IsDisposed check covers the form
        ' closing before the queued call runs.
        Me.BeginInvoke(CType(Sub()
                                 If Not dgvProductos.IsDisposed Then
                                     QuitarSeleccionGrilla(dgvProductos)
                                 End If
                             End Sub, MethodInvoker))
    End Sub

    Private Sub dgvDetalle_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvDetalle.CellMouseUp
        Me.BeginInvoke(CType(Sub()
                                 If Not dgvDetalle.IsDisposed Then
                                     QuitarSeleccionGrilla(dgvDetalle)
                                 End If
                             End Sub, MethodInvoker))
    End Sub

    Private Sub dgvCobros_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvCobros.CellMouseUp
        Me.BeginInvoke(CType(Sub()
                                 If Not dgvCobros.IsDisposed Then
                                     QuitarSeleccionGrilla(dgvCobros)
                                 End If
                             End Sub, MethodInvoker))
    End Sub

    Private Sub CargarHabitaciones()
        Dim sentHabitacion As New SentHabitacion.Habitacion()
        dtHabitaciones = sentHabitacion.ObtenerHabitaciones(Principal.EmpCodigo, Principal.SucCodigo)

        ' A missing room table is fatal: the exception propagates to Load, which closes the form.
        If dtHabitaciones Is Nothing Then
            Throw New Exception("No se pudieron obtener las habitaciones.")
        End If

        ' Display text is built per row. Room 12 with type SUITE shows as 12 - SUITE; with no type
        ' column or an empty type it shows just 12.
        If Not dtHabitaciones.Columns.Contains("DESHABITACIONPOST") Then
            dtHabitaciones.Columns.Add("DESHABITACIONPOST", GetType(String))
        End If

        For Each row As DataRow In dtHabitaciones.Rows
            Dim numHabitacion As String = row("NUMHABITACION").ToString().Trim()
            Dim desTipoHabitacion As String = ""

            If dtHabitaciones.Columns.Contains("DESTIPOHABITACION") Then
                desTipoHabitacion = row("DESTIPOHABITACION").ToString().Trim()
            End If

            If desTipoHabitacion <> "" Then
                row("DESHABITACIONPOST") = numHabitacion & " - " & desTipoHabitacion
            Else
                row("DESHABITACIONPOST") = numHabitacion
            End If
        Next

        ' DataSource is cleared before the members are set so the combo rebinds with the new
        ' display and value columns. SelectedIndex -1 leaves no room chosen.
        cmbHabitacion.DataSource = Nothing
        cmbHabitacion.DisplayMember = "DESHABITACIONPOST"
        cmbHabitacion.ValueMember = "CODHABITACION"
        cmbHabitacion.DataSource = dtHabitaciones
        cmbHabitacion.SelectedIndex = -1
    End Sub

    Private Sub cmbHabitacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbHabitacion.SelectedIndexChanged
        If cargando Then Exit Sub

        ' Every room change discards products, detail and payments, because those lines are tied
        ' to the previous room's stock branch.
        codHabitacionActual = 0
        codSucursalFrigobarActual = 0
        lblSucursalFrigobar.Text = "-"

        LimpiarProductosYDetalle()

        If cmbHabitacion.SelectedIndex < 0 Then Exit Sub

        Dim drHabitacion As DataRowView = TryCast(cmbHabitacion.SelectedItem, DataRowView)
        If drHabitacion Is Nothing Then Exit Sub

        codHabitacionActual = CLng(drHabitacion("CODHABITACION"))

        ' The frigobar branch column is optional. If it is missing or null the code stays at 0,
        ' and the warning below stops the flow with the room still selected.
        If drHabitacion.Row.Table.Columns.Contains("CODSUCURSALFRIGOBAR") Then
            If Not IsDBNull(drHabitacion("CODSUCURSALFRIGOBAR")) Then
                codSucursalFrigobarActual = CLng(drHabitacion("CODSUCURSALFRIGOBAR"))
            End If
        End If

        If codSucursalFrigobarActual <= 0 Then
            MessageBox.Show("La habitación seleccionada no posee una sucursal de stock/frigobar configurada.", "Habitación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        MostrarSucursalStock(codSucursalFrigobarActual)

        ' If a category is already picked, its handler is called directly to reload products from
        ' the new room's branch.
        If lstCategorias.SelectedIndex >= 0 Then
            lstCategorias_SelectedIndexChanged(lstCategorias, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Shows a branch as number - description when both are found, otherwise only the number, which
    ''' may be blank. Lookup errors are swallowed and leave both parts empty.
    ''' </summary>
    Private Sub MostrarSucursalStock(ByVal codSucursal As Long)
        Dim desSucursal As String = ""
        Dim numSucursal As String = ""

        Try
            desSucursal = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), Principal.EmpCodigo).ToString().Trim()
            numSucursal = sentFuncion.Descripcion_Tabla("RTRIM(NUMSUCURSAL)", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), Principal.EmpCodigo).ToString().Trim()
        Catch
            desSucursal = ""
            numSucursal = ""
        End Try

        If desSucursal <> "" And numSucursal <> "" Then
            lblSucursalFrigobar.Text = numSucursal & " - " & desSucursal
        Else
            lblSucursalFrigobar.Text = numSucursal
        End If
    End Sub

    ''' <summary>
    ''' Clears all three tables, payments included, and recomputes the labels. The null checks allow
    ''' calls before the tables exist.
    ''' </summary>
    Private Sub LimpiarProductosYDetalle()
        If dtProductos IsNot Nothing Then
            dtProductos.Clear()
        End If

        If dtDetalle IsNot Nothing Then
            dtDetalle.Clear()
        End If

        If dtCobros IsNot Nothing Then
            dtCobros.Clear()
        End If

        ActualizarTotales()
        ActualizarSaldoCobro()
    End Sub

    ''' <summary>
    ''' A failure here only shows a message; Load continues with an empty category list.
    ''' </summary>
    Private Sub CargarCategorias()
        Try
            Dim sentHabitacion As New SentHabitacion.Habitacion()
            Dim dtCategorias As DataTable = sentHabitacion.ObtenerCategoriasPostEstadia(Principal.EmpCodigo)

            lstCategorias.DataSource = Nothing
            lstCategorias.DisplayMember = "DESFAMILIAMOSTRAR"
            lstCategorias.ValueMember = "CODFAMILIA"
            lstCategorias.DataSource = dtCategorias
            lstCategorias.SelectedIndex = -1
        Catch ex As Exception
            MessageBox.Show("No se pudieron cargar las categorías." & vbCrLf & ex.Message, "Productos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lstCategorias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCategorias.SelectedIndexChanged
        If cargando Then Exit Sub
        If lstCategorias.SelectedIndex < 0 Then Exit Sub

        ' Categories need a room first, because frigobar and damaged products come from the room's
        ' branch.
        If codHabitacionActual <= 0 Then
            MessageBox.Show("Primero debe seleccionar una habitación.", "Productos", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim drCategoria As DataRowView = TryCast(lstCategorias.SelectedItem, DataRowView)
        If drCategoria Is Nothing Then Exit Sub

        Try
            ' The category row must carry CODFAMILIA, TIPOMOTEL and DESFAMILIA. A missing column
            ' or failed conversion lands in the Catch below.
            codFamiliaActual = CLng(drCategoria("CODFAMILIA"))
            tipoMotelActual = CInt(drCategoria("TIPOMOTEL"))

            Dim desFamilia As String = drCategoria("DESFAMILIA").ToString().Trim().ToUpper()

            ' The description is trimmed and uppercased before comparing, so any casing of Dañados
            ' switches the type to damaged whatever TIPOMOTEL says.
            If desFamilia = "DAÑADOS" Then
                tipoMotelActual = TIPO_MOTEL_DANADO
            End If

            ' A zero branch, from an unknown type or a room without frigobar, stops here before
            ' the product list is touched, so the previous products remain on screen.
            codSucursalStockActual = ObtenerSucursalStockCategoria(tipoMotelActual)

            If codSucursalStockActual <= 0 Then
                MessageBox.Show("No existe una sucursal de stock válida para esta categoría.", "Productos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' From here the header label shows the category's branch instead of the room's
            ' frigobar branch.
            MostrarSucursalStock(codSucursalStockActual)
            CargarProductos(codFamiliaActual, codSucursalStockActual, tipoMotelActual)
        Catch ex As Exception
            MessageBox.Show("No se pudo cargar la categoría." & vbCrLf & ex.Message, "Productos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Frigobar and damaged categories reuse the room's frigobar branch. Kitchen and sexshop query
    ''' the branch configured for that type, and any other type returns 0.
    ''' </summary>
    Private Function ObtenerSucursalStockCategoria(ByVal tipoMotel As Integer) As Long
        Dim sentHabitacion As New SentHabitacion.Habitacion()

        Select Case tipoMotel
            Case TIPO_MOTEL_FRIGOBAR
                Return codSucursalFrigobarActual
            Case TIPO_MOTEL_DANADO
                Return codSucursalFrigobarActual
            Case TIPO_MOTEL_COCINA
                Return sentHabitacion.ObtenerSucursalMotelPorTipo(Principal.EmpCodigo, TIPO_MOTEL_COCINA)
            Case TIPO_MOTEL_SEXSHOP
                Return sentHabitacion.ObtenerSucursalMotelPorTipo(Principal.EmpCodigo, TIPO_MOTEL_SEXSHOP)
            Case Else
                Return 0
        End Select
    End Function

    Private Sub CargarProductos(ByVal codFamilia As Long, ByVal codSucursalStock As Long, ByVal tipoMotel As Integer)
        Try
            ' Cleared before the query, so a failure leaves an empty list rather than the previous
            ' category's rows.
            dtProductos.Clear()

            Dim sentHabitacion As New SentHabitacion.Habitacion()
            Dim dtDatos As DataTable = sentHabitacion.ObtenerProductosPorFamilia(codFamilia, Principal.SucCodigo, codSucursalStock)

            For Each rowProducto As DataRow In dtDatos.Rows
                Dim codProducto As Long = CLng(rowProducto("CODPRODUCTO"))
                Dim cantidadSeleccionada As Integer = 0

                ' Quantities chosen earlier for this product and branch reappear, so moving
                ' between categories never loses the selection.
                Dim rowDetalle As DataRow = BuscarDetalle(codProducto, codSucursalStock)
                If rowDetalle IsNot Nothing Then
                    ' CInt converts the Decimal detail quantity back to the Integer column;
                    ' quantities stay whole because they only change by one.
                    cantidadSeleccionada = CInt(rowDetalle("Cantidad"))
                End If

                Dim row As DataRow = dtProductos.NewRow()
                row("CodProducto") = codProducto
                row("Descripcion") = rowProducto("DESPRODUCTO").ToString().Trim()
                ' Stock is shown rounded to 2 decimals; for example 4.567 becomes 4.57.
                row("Stock") = Math.Round(CDec(rowProducto("STOCK")), 2)
                row("Precio") = CDec(rowProducto("PRECIOVENTA"))
                row("Cantidad") = cantidadSeleccionada
                ' Each row carries its branch and type, so the plus and minus handler builds the
                ' detail line from the row itself and not from the form's category fields.
                row("CodSucursalStock") = codSucursalStock
                row("TipoMotel") = tipoMotel
                dtProductos.Rows.Add(row)
            Next

            QuitarSeleccionGrilla(dgvProductos)
        Catch ex As Exception
            MessageBox.Show("No se pudieron cargar los productos." & vbCrLf & ex.Message, "Productos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub dgvProductos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProductos.CellContentClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub

        Dim columnName As String = dgvProductos.Columns(e.ColumnIndex).Name
        ' Only the plus and minus button columns react; clicks on any other cell are ignored.
        If columnName <> "colProductoMas" AndAlso columnName <> "colProductoMenos" Then Exit Sub

        Dim drv As DataRowView = TryCast(dgvProductos.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If drv Is Nothing Then Exit Sub

        Dim row As DataRow = drv.Row
        Dim codProducto As Long = CLng(row("CodProducto"))
        Dim desProducto As String = row("Descripcion").ToString().Trim()
        Dim stock As Decimal = CDec(row("Stock"))
        Dim precio As Decimal = CDec(row("Precio"))
        Dim nuevaCantidad As Integer = CInt(row("Cantidad"))
        Dim codSucursalStock As Long = CLng(row("CodSucursalStock"))
        Dim tipoMotel As Integer = CInt(row("TipoMotel"))

        ' Plus adds one unit: a quantity of 2 becomes 3, and the detail line is created or updated
        ' to 3 times the price.
        If columnName = "colProductoMas" Then
            nuevaCantidad += 1
            AgregarOActualizarDetalle(codProducto, desProducto, nuevaCantidad, precio, codSucursalStock, tipoMotel)
        Else
            ' Minus on zero does nothing. Reaching zero removes the detail line rather than
            ' keeping a zero-quantity row.
            If nuevaCantidad <= 0 Then Exit Sub

            nuevaCantidad -= 1

            If nuevaCantidad <= 0 Then
                Dim rowDetalle As DataRow = BuscarDetalle(codProducto, codSucursalStock)
                If rowDetalle IsNot Nothing Then
                    dtDetalle.Rows.Remove(rowDetalle)
                End If
            Else
                AgregarOActualizarDetalle(codProducto, desProducto, nuevaCantidad, precio, codSucursalStock, tipoMotel)
            End If
        End If

        ' The product row is updated after the detail, so an error in the IVA lookup leaves both
        ' tables unchanged.
        row("Cantidad") = nuevaCantidad

        ActualizarTotales()
        ActualizarSaldoCobro()
        QuitarSeleccionGrilla(dgvProductos)
    End Sub

    ''' <summary>
    ''' Importe is quantity times price with no rounding; for example 3 × 7500 gives 22500. The IVA
    ''' rate is read again from the product on every change. An existing line keeps its key columns
    ''' and gets the new quantity, price, rate and type.
    ''' </summary>
    Private Sub AgregarOActualizarDetalle(ByVal codProducto As Long, ByVal descripcion As String, ByVal cantidad As Decimal, ByVal precio As Decimal, ByVal codSucursalStock As Long, ByVal tipoMotel As Integer)
        Dim row As DataRow = BuscarDetalle(codProducto, codSucursalStock)
        Dim porIva As Decimal = ObtenerPorcentajeIvaProducto(codProducto)

        If row Is Nothing Then
            row = dtDetalle.NewRow()
            row("CodProducto") = codProducto
            row("Descripcion") = descripcion
            row("Cantidad") = cantidad
            row("Precio") = precio
            row("PorIva") = porIva
            row("Importe") = cantidad * precio
            row("CodSucursalStock") = codSucursalStock
            row("TipoMotel") = tipoMotel
            dtDetalle.Rows.Add(row)
        Else
            row("Cantidad") = cantidad
            row("Precio") = precio
            row("PorIva") = porIva
            row("Importe") = cantidad * precio
            row("TipoMotel") = tipoMotel
        End If
    End Sub

    ''' <summary>
    ''' Find takes values in primary key order, CodProducto then CodSucursalStock. It returns
    ''' Nothing when the line is absent or the table does not exist yet.
    ''' </summary>
    Private Function BuscarDetalle(ByVal codProducto As Long, ByVal codSucursalStock As Long) As DataRow
        If dtDetalle Is Nothing Then Return Nothing
        Return dtDetalle.Rows.Find(New Object() {codProducto, codSucursalStock})
    End Function

    Private Sub dgvDetalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalle.CellContentClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If dgvDetalle.Columns(e.ColumnIndex).Name <> "colDetalleEliminar" Then Exit Sub

        Dim drv As DataRowView = TryCast(dgvDetalle.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If drv Is Nothing Then Exit Sub

        Dim codProducto As Long = CLng(drv("CodProducto"))
        Dim codSucursalStock As Long = CLng(drv("CodSucursalStock"))

        ' Deleting from the detail grid drops the whole quantity at once.
        dtDetalle.Rows.Remove(drv.Row)

        ' Only the product list on screen is reset. If the product belongs to another category,
        ' its row shows 0 the next time that category loads, because the detail line is gone.
        For Each rowProducto As DataRow In dtProductos.Rows
            If CLng(rowProducto("CodProducto")) = codProducto AndAlso CLng(rowProducto("CodSucursalStock")) = codSucursalStock Then
                rowProducto("Cantidad") = 0
                Exit For
            End If
        Next

        ActualizarTotales()
        ActualizarSaldoCobro()
        QuitarSeleccionGrilla(dgvDetalle)
    End Sub
    ''' <summary>
    ''' A product with no data throws, which aborts the add. A missing or null PORCENTAJEIVA returns
    ''' 0, so the line counts as exempt in the totals.
    ''' </summary>
    Private Function ObtenerPorcentajeIvaProducto(ByVal codProducto As Long) As Decimal
        Dim dtProducto As DataTable = sentVentas.ProductoDatos(codProducto)

        If dtProducto Is Nothing OrElse dtProducto.Rows.Count = 0 Then
            Throw New Exception("No se pudieron obtener los datos del producto " & codProducto.ToString() & ".")
        End If

        If dtProducto.Columns.Contains("PORCENTAJEIVA") AndAlso Not IsDBNull(dtProducto.Rows(0)("PORCENTAJEIVA")) Then
            Return CDec(dtProducto.Rows(0)("PORCENTAJEIVA"))
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Recomputes every total from dtDetalle. Prices include IVA, so the taxed base is found by
    ''' dividing by 1.05 or 1.1 and rounding to whole units; the tax is the remainder.
    ''' </summary>
    Private Sub ActualizarTotales()
        Dim totalExenta As Decimal = 0
        Dim totalGravada5 As Decimal = 0
        Dim totalIva5 As Decimal = 0
        Dim totalGravada10 As Decimal = 0
        Dim totalIva10 As Decimal = 0
        Dim iva As Decimal = 0
        Dim importeTotal As Decimal = 0

        If dtDetalle IsNot Nothing Then
            For Each rowDetalle As DataRow In dtDetalle.Rows
                Dim importe As Decimal = CDec(rowDetalle("Importe"))
                Dim porIva As Decimal = CDec(rowDetalle("PorIva"))

                importeTotal += importe

                ' Rates other than 0, 5 and 10 add to the grand total but to none of the breakdown
                ' totals.
                If porIva = 0 Then
                    totalExenta += importe
                ElseIf porIva = 5 Then
                    ' Example: 10500 at 5% gives a base of 10000 and IVA of 500. Math.Round rounds
                    ' exact halves to the even neighbour.
                    Dim ivaGravada5 As Decimal = Math.Round(importe / 1.05D, 0)
                    totalGravada5 += ivaGravada5
                    totalIva5 += importe - ivaGravada5
                ElseIf porIva = 10 Then
                    ' Example: 5000 at 10% gives 5000 / 1.1 = 4545.45, so the base is 4545 and IVA
                    ' is 455. Rounding is per line, so the summed bases can differ slightly from
                    ' rounding the total once.
                    Dim ivaGravada10 As Decimal = Math.Round(importe / 1.1D, 0)
                    totalGravada10 += ivaGravada10
                    totalIva10 += importe - ivaGravada10
                End If
            Next
        End If

        iva = totalIva5 + totalIva10

        lblTotalExenta.Text = FormatearImporte(totalExenta)
        lblTotalGravada5.Text = FormatearImporte(totalGravada5)
        lblTotalIva5.Text = FormatearImporte(totalIva5)

        lblTotalGravada10.Text = FormatearImporte(totalGravada10)
        lblTotalIva10.Text = FormatearImporte(totalIva10)

        lblTotalIva.Text = FormatearImporte(iva)
        lblTotalGeneral.Text = FormatearImporte(importeTotal)
    End Sub

    ''' <summary>
    ''' Same sum as the grand total label; it feeds the payment checks and posting. An empty detail
    ''' gives 0.
    ''' </summary>
    Private Function ObtenerTotalVenta() As Decimal
        Dim total As Decimal = 0

        If dtDetalle IsNot Nothing Then
            For Each rowDetalle As DataRow In dtDetalle.Rows
                total += CDec(rowDetalle("Importe"))
            Next
        End If

        Return total
    End Function
    ''' <summary>
    ''' The first payment form is preselected, so the prefilled balance can be added with a single
    ''' click.
    ''' </summary>
    Private Sub CargarFormasCobro()
        Try
            Dim sentHabitacion As New SentHabitacion.Habitacion()
            Dim dtFormas As DataTable = sentHabitacion.ObtenerFormasCobro()

            cmbFormaCobro.DataSource = Nothing
            cmbFormaCobro.DisplayMember = "DESFORCOBRO"
            cmbFormaCobro.ValueMember = "CODFORCOBRO"
            cmbFormaCobro.DataSource = dtFormas

            If dtFormas.Rows.Count > 0 Then
                cmbFormaCobro.SelectedIndex = 0
            Else
                cmbFormaCobro.SelectedIndex = -1
            End If
        Catch ex As Exception
            MessageBox.Show("No se pudieron cargar las formas de cobro." & vbCrLf & ex.Message, "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAgregarCobro_Click(sender As Object, e As EventArgs) Handles btnAgregarCobro.Click
        Try
            If cmbFormaCobro.SelectedValue Is Nothing Then
                MessageBox.Show("Debe seleccionar una forma de cobro.", "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim importe As Decimal = 0

            ' The box usually holds the balance written by ActualizarSaldoCobro, including group
            ' separators. Decimal.TryParse's default number style accepts those for the current
            ' culture.
            If Not Decimal.TryParse(txtImporteCobro.Text.Trim(), importe) Then
                MessageBox.Show("Debe ingresar un importe válido.", "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtImporteCobro.Focus()
                Exit Sub
            End If

            If importe <= 0 Then
                MessageBox.Show("El importe debe ser mayor a cero.", "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim totalVenta As Decimal = ObtenerTotalVenta()
            Dim totalCobrado As Decimal = ObtenerTotalCobrado()

            ' Payments can never exceed the sale. With a total of 20000 and 15000 collected,
            ' adding 6000 is refused and the message shows the 5000 balance.
            If totalCobrado + importe > totalVenta Then
                MessageBox.Show("El importe supera el saldo pendiente." & vbCrLf & "Saldo: " & FormatearImporte(totalVenta - totalCobrado) & " Gs.", "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim linea As Integer = 1

            If dtCobros.Rows.Count > 0 Then
                linea = CInt(dtCobros.Compute("MAX(Linea)", "")) + 1
            End If

            Dim row As DataRow = dtCobros.NewRow()
            row("Linea") = linea
            row("CodFormaCobro") = CLng(cmbFormaCobro.SelectedValue)
            row("FormaCobro") = cmbFormaCobro.Text.Trim()
            row("Importe") = importe
            ' Every payment records the default currency and the rates loaded at startup.
            row("CodMoneda") = codMoneda
            row("Cotizacion1") = cotizacion1
            row("Cotizacion2") = cotizacion2
            dtCobros.Rows.Add(row)

            ' Refreshing the balance refills the box with what remains, or empties it once the
            ' sale is fully paid.
            ActualizarSaldoCobro()
            QuitarSeleccionGrilla(dgvCobros)
        Catch ex As Exception
            MessageBox.Show("No se pudo agregar la forma de cobro." & vbCrLf & ex.Message, "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deleting a payment returns its amount to the balance shown in the input box.
    ''' </summary>
    Private Sub dgvCobros_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCobros.CellContentClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If dgvCobros.Columns(e.ColumnIndex).Name <> "colCobroEliminar" Then Exit Sub

        Dim drv As DataRowView = TryCast(dgvCobros.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If drv Is Nothing Then Exit Sub

        dtCobros.Rows.Remove(drv.Row)
        ActualizarSaldoCobro()
        QuitarSeleccionGrilla(dgvCobros)
    End Sub

    Private Function ObtenerTotalCobrado() As Decimal
        Dim total As Decimal = 0

        If dtCobros IsNot Nothing Then
            For Each row As DataRow In dtCobros.Rows
                total += CDec(row("Importe"))
            Next
        End If

        Return total
    End Function

    Private Sub ActualizarSaldoCobro()
        ' Guards against calls before the controls exist.
        If txtImporteCobro Is Nothing Then Exit Sub

        Dim saldo As Decimal = ObtenerTotalVenta() - ObtenerTotalCobrado()
        ' A negative balance is shown as an empty box rather than a negative number. That case
        ' arises when detail lines are removed after payments were added, and posting still
        ' rejects the mismatch.
        If saldo < 0 Then saldo = 0

        If saldo > 0 Then
            txtImporteCobro.Text = saldo.ToString("#,##0")
        Else
            txtImporteCobro.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads a client only if it has a name, a vendor and a price list. On any failure it returns
    ''' False and leaves the current client, vendor and list untouched. A code of 0 or less returns
    ''' False with no message.
    ''' </summary>
    Private Function CargarCliente(ByVal codCliente As Long) As Boolean
        If codCliente <= 0 Then Return False

        ' The name is surname plus first name, built and trimmed in the SQL expression passed to
        ' Descripcion_Tabla.
        Dim desCliente As String = sentFuncion.Descripcion_Tabla("LTRIM(ISNULL(RTRIM(APELLIDO),'') + ' ' + ISNULL(RTRIM(NOMBRE),''))", "CLIENTES", "CODCLIENTE", CStr(codCliente), Principal.EmpCodigo).ToString().Trim()
        Dim ruc As String = sentFuncion.Descripcion_Tabla("RTRIM(ISNULL(RUC,''))", "CLIENTES", "CODCLIENTE", CStr(codCliente), Principal.EmpCodigo).ToString().Trim()
        Dim cedula As String = sentFuncion.Descripcion_Tabla("RTRIM(ISNULL(NUMCEDULA,''))", "CLIENTES", "CODCLIENTE", CStr(codCliente), Principal.EmpCodigo).ToString().Trim()

        If desCliente = "" Then
            MessageBox.Show("El cliente no posee nombre o razón social.", "Cliente", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Dim vendedor As Long = sentFuncion.Validar_Tabla("ISNULL(CODVENDEDOR,0)", "CLIENTES", "CODCLIENTE", CStr(codCliente), CStr(Principal.EmpCodigo))
        Dim lista As Long = sentFuncion.Validar_Tabla("ISNULL(CODLISTA,0)", "CLIENTES", "CODCLIENTE", CStr(codCliente), CStr(Principal.EmpCodigo))

        If vendedor <= 0 Then
            MessageBox.Show("El cliente no posee vendedor asignado.", "Cliente", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        If lista <= 0 Then
            MessageBox.Show("El cliente no posee lista de precios asignada.", "Cliente", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        codClienteActual = codCliente
        codVendedor = vendedor
        codLista = lista
        txtCliente.Text = desCliente

        ' The document box shows the RUC when one exists, otherwise the cédula.
        If ruc <> "" Then
            txtDocumento.Text = ruc
        Else
            txtDocumento.Text = cedula
        End If

        Return True
    End Function
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs)
        BuscarClienteDocumento(True)
    End Sub

    ''' <summary>
    ''' Enter runs the lookup with messages and suppresses the key so it never reaches the box.
    ''' </summary>
    Private Sub txtDocumento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDocumento.KeyDown
        If e.KeyCode = Keys.Enter Then
            BuscarClienteDocumento(True)
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Function BuscarClienteDocumento(ByVal mostrarMensaje As Boolean) As Boolean
        Dim numeroDocumento As String = txtDocumento.Text.Trim()

        If numeroDocumento = "" Then
            Return False
        End If

        ' Single quotes are doubled so the entered text stays inside the SQL string literals.
        numeroDocumento = numeroDocumento.Replace("'", "''")

        Dim sql As String = ""
        ' MAX returns the highest client code when several clients share the document, and ISNULL
        ' turns no match into 0.
        sql = "SELECT ISNULL(MAX(CODCLIENTE),0) " &
          "FROM CLIENTES " &
          "WHERE CODEMPRESA = " & Principal.EmpCodigo & " " &
          "AND (RTRIM(ISNULL(RUC,'')) = '" & numeroDocumento & "' " &
          "OR RTRIM(ISNULL(NUMCEDULA,'')) = '" & numeroDocumento & "')"

        Dim resultado As Object = sentFuncion.ExecuteScalar(sql)
        Dim codCliente As Long = 0

        If resultado IsNot Nothing AndAlso Not IsDBNull(resultado) Then
            Long.TryParse(resultado.ToString(), codCliente)
        End If

        If codCliente <= 0 Then
            If mostrarMensaje Then
                MessageBox.Show("No se encontró un cliente con el RUC o CI ingresado.", "Cliente", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Return False
        End If

        ' The client is adopted only if CargarCliente's name, vendor and list checks pass.
        Return CargarCliente(codCliente)
    End Function

    Private Function CargarMonedaYCotizacion() As Boolean
        Try
            ' Only the first row of the default currency result is used.
            Dim ds As DataSet = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("No existe una moneda predeterminada.", "Moneda", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            codMoneda = CLng(ds.Tables(0).Rows(0)("CODMONEDA"))

            ' The rate is fetched for the server's date, not the local clock.
            Dim fechaServidor As String = sentFuncion.FunFechaServidor()
            Dim dsCotizacion As DataSet = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, codMoneda, fechaServidor)

            If dsCotizacion Is Nothing OrElse dsCotizacion.Tables.Count = 0 OrElse dsCotizacion.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("No existe cotización para la moneda predeterminada.", "Cotización", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            Dim drCot As DataRow = dsCotizacion.Tables(0).Rows(0)
            cotizacion1 = CDec(drCot("Cotizacion1Venta"))
            cotizacion2 = CDec(drCot("Cotizacion2Venta"))

            ' Succeeds only when the currency and both rates are positive. Zero rates return False
            ' with no message of their own, and Load then closes the form.
            Return codMoneda > 0 AndAlso
                   cotizacion1 > 0 AndAlso
                   cotizacion2 > 0
        Catch ex As Exception
            MessageBox.Show("No se pudo cargar moneda/cotización." & vbCrLf & ex.Message, "Moneda", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Function CargarConfiguracionBase() As Boolean
        Try
            ' The default client comes from config row 1 of VENTASCONFIG; the sale uses it until
            ' another client is loaded.
            codClienteActual = sentFuncion.Validar_Tabla("ISNULL(CLIENTE,0)", "VENTASCONFIG", "CODCONFIG", "1", CStr(Principal.EmpCodigo))
            If codClienteActual <= 0 Then
                MessageBox.Show("No existe cliente predeterminado en VENTASCONFIG.", "Venta Posterior a Estadía", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            codCondicion = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", "CON", CStr(Principal.EmpCodigo))
            ' The cash condition is looked up by number CON first, then by description CONTADO.
            If codCondicion <= 0 Then codCondicion = sentFuncion.Buscar_Contado("CODCONDICION", "CONDICIONPAGO", "DESCONDICION", "CONTADO", CStr(Principal.EmpCodigo))
            If codCondicion <= 0 Then
                MessageBox.Show("No se encontró la condición CONTADO.", "Venta Posterior a Estadía", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' Both values come from Principal and are required, because they build the invoice
            ' number that is shown and sent with the sale.
            codigoEstablecimientoLocal = Principal.CodigoEstablecimiento.Trim()
            puntoExpedicion = Principal.PuntoExpedicion2.Trim()

            If codigoEstablecimientoLocal = "" OrElse puntoExpedicion = "" Then
                MessageBox.Show("No se pudo determinar establecimiento/punto de expedición.", "Venta Posterior a Estadía", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' The default client must itself pass CargarCliente's checks; that call also sets the
            ' vendor and price list.
            If Not CargarCliente(codClienteActual) Then Return False

            Return True
        Catch ex As Exception
            MessageBox.Show("No se pudo cargar la configuración de venta." & vbCrLf & vbCrLf & ex.Message, "Venta Posterior a Estadía", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Switches between the ticket and invoice ranges. It requires DETPC to hold a configuration,
    ''' timbrado, validity start and printer for this branch, range and machine IP. Previous values
    ''' are saved first and restored in Finally unless every check passed, so a failed switch keeps
    ''' the earlier voucher.
    ''' </summary>
    Private Function SeleccionarComprobante(ByVal seleccionarTicket As Boolean) As Boolean
        Dim esTicketAnterior As Boolean = esTicketSeleccionado
        Dim codComprobanteAnterior As Long = codComprobante
        Dim nroTimbradoAnterior As String = nroTimbrado
        Dim inicioValidezAnterior As String = inicioValidezTimbrado
        Dim impresoraAnterior As String = nombreImpresoraActual
        Dim seleccionOk As Boolean = False
        Try
            esTicketSeleccionado = seleccionarTicket

            If esTicketSeleccionado Then
                ' Both ranges live in VENTASCONFIG row 1; a value of 0 means the range is not
                ' configured.
                codComprobante = sentFuncion.Validar_Tabla("ISNULL(RANGOTICKET,0)", "VENTASCONFIG", "CODCONFIG", "1", CStr(Principal.EmpCodigo))
            Else
                codComprobante = sentFuncion.Validar_Tabla("ISNULL(RANGOCOMPROBANTE,0)", "VENTASCONFIG", "CODCONFIG", "1", CStr(Principal.EmpCodigo))
            End If

            If codComprobante <= 0 Then
                Dim comprobienteTexto As String = If(esTicketSeleccionado, "ticket", "factura")
                MessageBox.Show("No existe un comprobante de " & comprobienteTexto & " configurado en VENTASCONFIG.", "Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' Counts the DETPC rows for this company, branch, range and IP; the IP is
            ' quote-escaped.
            Dim sqlConfig As String = "SELECT COUNT(*) FROM DETPC " &
                                      "WHERE CODEMPRESA = " & Principal.EmpCodigo & " " &
                                      "AND CODSUCURSAL = " & Principal.SucCodigo & " " &
                                      "AND CODCOMPROBANTE = " & codComprobante & " " &
                                      "AND IP = '" & Principal.IpMaquina.Replace("'", "''") & "'"

            Dim existeConfig As Object = sentFuncion.ExecuteScalar(sqlConfig)
            Dim cantConfig As Integer = 0
            If existeConfig IsNot Nothing AndAlso Not IsDBNull(existeConfig) Then
                Integer.TryParse(existeConfig.ToString(), cantConfig)
            End If

            If cantConfig <= 0 Then
                MessageBox.Show("El comprobante seleccionado no posee configuración en DETPC." & vbCrLf & vbCrLf &
                "Sucursal: " & Principal.SucCodigo & vbCrLf &
                "Comprobante: " & codComprobante & vbCrLf &
                "IP: " & Principal.IpMaquina,
                "Configuración de Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' The field-name argument carries the branch and range conditions and ends with IP,
            ' and the machine IP is passed as the value to match. The validity, printer and
            ' last-number lookups use the same pattern.
            nroTimbrado = sentFuncion.Descripcion_Tabla("ISNULL(NROTIMBRADO,'')", "DETPC", "CODSUCURSAL = " & Principal.SucCodigo & " AND CODCOMPROBANTE = " & codComprobante & " AND IP", Principal.IpMaquina, Principal.EmpCodigo).ToString().Trim()
            If nroTimbrado = "" Then
                MessageBox.Show("El comprobante seleccionado no posee timbrado configurado.", "Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            inicioValidezTimbrado = sentFuncion.Descripcion_Tabla("ISNULL(INICIOVALIDEZTIMBRADO,'')", "DETPC", "CODSUCURSAL = " & Principal.SucCodigo & " AND CODCOMPROBANTE = " & codComprobante & " AND IP", Principal.IpMaquina, Principal.EmpCodigo).ToString().Trim()
            If inicioValidezTimbrado = "" Then
                MessageBox.Show("El comprobante seleccionado no posee inicio de validez del timbrado.", "Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            nombreImpresoraActual = sentFuncion.Descripcion_Tabla("ISNULL(IMPRESORA,'')", "DETPC", "CODSUCURSAL = " & Principal.SucCodigo & " AND CODCOMPROBANTE = " & codComprobante & " AND IP", Principal.IpMaquina, Principal.EmpCodigo).ToString().Trim()
            If nombreImpresoraActual = "" Then
                MessageBox.Show("El comprobante seleccionado no posee impresora configurada.", "Impresora", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' Labels and buttons change only after every check has passed, so a failed switch
            ' leaves the screen as it was.
            lblImpresora.Text = nombreImpresoraActual

            If esTicketSeleccionado Then
                lblComprobante.Text = "TICKET"
                lblComprobante.ForeColor = Color.FromArgb(12, 138, 65)
                btnTicket.Text = "GENERAR TICKET"
            Else
                lblComprobante.Text = "FACTURA"
                lblComprobante.ForeColor = Color.FromArgb(16, 76, 181)
                btnTicket.Text = "GENERAR FACTURA"
            End If

            ' The preview number and the button colors now follow the new choice.
            CargarNumeroComprobantePrevio()
            ActualizarBotonesTipoComprobante()

            seleccionOk = True
            Return True
        Catch ex As Exception
            MessageBox.Show("No se pudo seleccionar el comprobante." & vbCrLf & vbCrLf & ex.Message, "Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Runs on every exit, including the Return False branches inside Try, and restores all
            ' five fields together.
            If Not seleccionOk Then
                esTicketSeleccionado = esTicketAnterior
                codComprobante = codComprobanteAnterior
                nroTimbrado = nroTimbradoAnterior
                inicioValidezTimbrado = inicioValidezAnterior
                nombreImpresoraActual = impresoraAnterior
            End If
        End Try
    End Function

    ''' <summary>
    ''' Previews the next number as ULTIMO + 1. With ULTIMO 41, a ticket shows 42 and an invoice
    ''' shows establishment, point and 0000042, padded to seven digits. A non-numeric value parses
    ''' as 0 and shows 1, and a lookup error shows A GENERAR.
    ''' </summary>
    Private Sub CargarNumeroComprobantePrevio()
        Try
            Dim ultimoStr As String = sentFuncion.Descripcion_Tabla("ISNULL(ULTIMO,0)", "DETPC", "CODSUCURSAL = " & Principal.SucCodigo & " AND CODCOMPROBANTE = " & codComprobante & " AND IP", Principal.IpMaquina, Principal.EmpCodigo).ToString().Trim()
            Dim ultimo As Long = 0
            Long.TryParse(ultimoStr, ultimo)

            Dim proximo As Long = ultimo + 1

            If esTicketSeleccionado Then
                lblNumeroComprobante.Text = proximo.ToString()
            Else
                lblNumeroComprobante.Text = codigoEstablecimientoLocal & puntoExpedicion & proximo.ToString().PadLeft(7, "0"c)
            End If
        Catch
            lblNumeroComprobante.Text = "A GENERAR"
        End Try
    End Sub
    Private Sub btnTipoTicket_Click(sender As Object, e As EventArgs) Handles btnTipoTicket.Click
        SeleccionarComprobante(True)
    End Sub

    Private Sub btnTipoFactura_Click(sender As Object, e As EventArgs) Handles btnTipoFactura.Click
        SeleccionarComprobante(False)
    End Sub

    ''' <summary>
    ''' Highlights the active type by filling its button with color and giving the other button a
    ''' white background.
    ''' </summary>
    Private Sub ActualizarBotonesTipoComprobante()
        If esTicketSeleccionado Then
            btnTipoTicket.BackColor = Color.FromArgb(12, 138, 65)
            btnTipoTicket.ForeColor = Color.White
            btnTipoFactura.BackColor = Color.White
            btnTipoFactura.ForeColor = Color.FromArgb(16, 76, 181)
        Else
            btnTipoTicket.BackColor = Color.White
            btnTipoTicket.ForeColor = Color.FromArgb(12, 138, 65)
            btnTipoFactura.BackColor = Color.FromArgb(16, 76, 181)
            btnTipoFactura.ForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Builds the table that InsertarVentaPostEstadia receives: one row per detail line with
    ''' quantity above 0, enriched from ProductoDatos with currency, costs, IVA and net price.
    ''' </summary>
    Private Function PrepararDetalleVenta() As DataTable
        Dim dtDetalleVenta As New DataTable("DetallesVenta")
        dtDetalleVenta.Columns.Add("CodProducto", GetType(Long))
        dtDetalleVenta.Columns.Add("CodMoneda", GetType(Long))
        dtDetalleVenta.Columns.Add("Cantidad", GetType(Decimal))
        dtDetalleVenta.Columns.Add("PrecioVentaBruto", GetType(Decimal))
        dtDetalleVenta.Columns.Add("PrecioVentaNeto", GetType(Decimal))
        dtDetalleVenta.Columns.Add("PrecioVentaLista", GetType(Decimal))
        dtDetalleVenta.Columns.Add("CostoPromedio", GetType(Decimal))
        dtDetalleVenta.Columns.Add("UltimoCosto", GetType(Decimal))
        dtDetalleVenta.Columns.Add("PorIva", GetType(Decimal))
        dtDetalleVenta.Columns.Add("PorDesc", GetType(Decimal))
        dtDetalleVenta.Columns.Add("PorcenComi", GetType(Decimal))
        dtDetalleVenta.Columns.Add("Descripcion", GetType(String))
        dtDetalleVenta.Columns.Add("TipoMotel", GetType(Integer))
        dtDetalleVenta.Columns.Add("CodSucursalStock", GetType(Long))

        For Each rowSel As DataRow In dtDetalle.Rows
            Dim codProducto As Long = CLng(rowSel("CodProducto"))
            Dim cantidad As Decimal = CDec(rowSel("Cantidad"))
            Dim precio As Decimal = CDec(rowSel("Precio"))
            Dim descripcion As String = rowSel("Descripcion").ToString().Trim()
            Dim tipoMotel As Integer = CInt(rowSel("TipoMotel"))
            Dim codSucursalStock As Long = CLng(rowSel("CodSucursalStock"))

            If cantidad <= 0 Then Continue For

            ' Each line queries the product again; a product without data aborts the whole
            ' preparation, with its description in the message.
            Dim dtProducto As DataTable = sentVentas.ProductoDatos(codProducto)

            If dtProducto Is Nothing OrElse dtProducto.Rows.Count = 0 Then
                Throw New Exception("No se pudieron recuperar los datos del producto " & descripcion & ".")
            End If

            Dim drProducto As DataRow = dtProducto.Rows(0)

            ' The product's own currency is used when that column exists and is not null;
            ' otherwise the default currency is used.
            Dim codMonedaProducto As Long = codMoneda

            If drProducto.Table.Columns.Contains("CODMONEDA") Then
                If Not IsDBNull(drProducto("CODMONEDA")) Then
                    codMonedaProducto = CLng(drProducto("CODMONEDA"))
                End If
            End If
            Dim costoPromedio As Decimal = 0

            ' COSTOPP, ULTIMOCOSTO, PORCENTAJEIVA and COHEFICIENTE are read without checking that
            ' the columns exist, so ProductoDatos must return them. Null values become 0.
            If Not IsDBNull(drProducto("COSTOPP")) Then
                costoPromedio = CDec(drProducto("COSTOPP"))
            End If
            Dim ultimoCosto As Decimal = 0

            If Not IsDBNull(drProducto("ULTIMOCOSTO")) Then
                ultimoCosto = CDec(drProducto("ULTIMOCOSTO"))
            End If
            Dim porIva As Decimal = 0

            If Not IsDBNull(drProducto("PORCENTAJEIVA")) Then
                porIva = CDec(drProducto("PORCENTAJEIVA"))
            End If
            Dim coeficiente As Decimal = 0

            If Not IsDBNull(drProducto("COHEFICIENTE")) Then
                coeficiente = CDec(drProducto("COHEFICIENTE"))
            End If
            Dim precioBruto As Decimal = precio
            Dim precioNeto As Decimal

            ' The net price strips IVA from the gross price. For 11000 at 10% with no coefficient,
            ' 1 + 10/100 = 1.10 gives 10000.00, while a stored positive coefficient is used as is.
            ' Exempt products keep net equal to gross.
            If porIva <= 0 Then
                precioNeto = precioBruto
            Else
                If coeficiente <= 0 Then
                    coeficiente = 1 + (porIva / 100)
                End If

                precioNeto = Math.Round(precioBruto / coeficiente, 2)
            End If

            Dim rowDet As DataRow = dtDetalleVenta.NewRow()
            rowDet("CodProducto") = codProducto
            rowDet("CodMoneda") = codMonedaProducto
            rowDet("Cantidad") = cantidad
            rowDet("PrecioVentaBruto") = precioBruto
            rowDet("PrecioVentaNeto") = precioNeto
            ' The list price equals the sold price, and discount and commission are always 0 from
            ' this screen.
            rowDet("PrecioVentaLista") = precioBruto
            rowDet("CostoPromedio") = costoPromedio
            rowDet("UltimoCosto") = ultimoCosto
            rowDet("PorIva") = porIva
            rowDet("PorDesc") = 0
            rowDet("PorcenComi") = 0
            rowDet("Descripcion") = descripcion
            rowDet("TipoMotel") = tipoMotel
            rowDet("CodSucursalStock") = codSucursalStock

            dtDetalleVenta.Rows.Add(rowDet)
        Next

        Return dtDetalleVenta
    End Function


    Private Sub btnTicket_Click(sender As Object, e As EventArgs) Handles btnTicket.Click
        Try
            ' Disabled at once so a second click cannot post twice. Every early exit and the Catch
            ' re-enable it, while success closes the form.
            btnTicket.Enabled = False

            If codHabitacionActual <= 0 Then
                MessageBox.Show("Debe seleccionar una habitación.", "Venta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnTicket.Enabled = True
                Exit Sub
            End If

            ' An empty detail or a zero total blocks posting.
            If dtDetalle Is Nothing OrElse dtDetalle.Rows.Count = 0 Then
                MessageBox.Show("Debe agregar por lo menos un producto.", "Venta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnTicket.Enabled = True
                Exit Sub
            End If

            Dim totalVenta As Decimal = ObtenerTotalVenta()

            If totalVenta <= 0 Then
                MessageBox.Show("El total debe ser mayor a cero.", "Venta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnTicket.Enabled = True
                Exit Sub
            End If

            If codClienteActual <= 0 Then
                MessageBox.Show("Debe seleccionar un cliente.", "Venta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnTicket.Enabled = True
                Exit Sub
            End If

            If codComprobante <= 0 Then
                MessageBox.Show("No existe un comprobante seleccionado.", "Venta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnTicket.Enabled = True
                Exit Sub
            End If

            Dim totalCobrado As Decimal = ObtenerTotalCobrado()

            ' Payments must equal the total within 0.01. For example, a 20000 total with 19000
            ' collected shows a 1000 balance and stops.
            If Math.Abs(totalCobrado - totalVenta) > 0.01D Then
                MessageBox.Show("Las formas de cobro no coinciden con el total." & vbCrLf &
                "Total venta: " & FormatearImporte(totalVenta) & " Gs." & vbCrLf &
                "Total cobrado: " & FormatearImporte(totalCobrado) & " Gs." & vbCrLf &
                "Saldo: " & FormatearImporte(totalVenta - totalCobrado) & " Gs.",
                "Cobro", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnTicket.Enabled = True
                Exit Sub
            End If

            ' The cash session values are checked again here because they are sent with the sale.
            Dim numCaja As Long = SesionCajaMotel.NumCajaMotel
            Dim codApertura As Long = SesionCajaMotel.CodAperturaMotel
            Dim codCobrador As Long = SesionCajaMotel.CodCobradorMotel

            If numCaja <= 0 Then
                MessageBox.Show("No existe una caja de trabajo válida.", "Caja", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnTicket.Enabled = True
                Exit Sub
            End If

            If codApertura <= 0 Then
                MessageBox.Show("No existe una apertura activa.", "Caja", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnTicket.Enabled = True
                Exit Sub
            End If

            If codCobrador <= 0 Then
                MessageBox.Show("No se pudo determinar el cobrador de la apertura.", "Caja", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnTicket.Enabled = True
                Exit Sub
            End If

            ' Built before the confirmation, so a product lookup failure appears before the
            ' question is asked.
            Dim dtDetalleVenta As DataTable = PrepararDetalleVenta()

            Dim tipoComprobante As String = If(esTicketSeleccionado, "el ticket", "la factura")
            ' The confirmation defaults to No, so pressing Enter by accident does not post.
            Dim respuesta As DialogResult = MessageBox.Show("¿Desea generar " & tipoComprobante & " por " & FormatearImporte(totalVenta) & " Gs.?" & vbCrLf & vbCrLf &
                                                        "Habitación: " & cmbHabitacion.Text & vbCrLf &
                                                        "Próximo N°: " & lblNumeroComprobante.Text & vbCrLf &
                                                        "Impresora: " & nombreImpresoraActual,
                                                        "Confirmar Venta", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If respuesta <> DialogResult.Yes Then
                btnTicket.Enabled = True
                Exit Sub
            End If

            ' Arguments are positional, so their order must match the InsertarVentaPostEstadia
            ' signature. The sale date is the server date converted with CDate.
            codVentaGenerada = sentVentas.InsertarVentaPostEstadia(
            codMoneda,
            Principal.UsuCodigo,
            Principal.EmpCodigo,
            Principal.SucCodigo,
            codClienteActual,
            codComprobante,
            CDate(sentFuncion.FunFechaServidor()),
            cotizacion1,
            cotizacion2,
            codVendedor,
            Principal.IpMaquina,
            tipoPrecio,
            codCondicion,
            codLista,
            codigoEstablecimientoLocal,
            puntoExpedicion,
            nroTimbrado,
            numCaja,
            codApertura,
            dtDetalleVenta,
            dtCobros,
            esTicketSeleccionado,
            codCobrador,
            inicioValidezTimbrado,
            codHabitacionActual
        )


            ' A non-positive code counts as a failed insert and is reported through the Catch.
            If codVentaGenerada <= 0 Then
                Throw New Exception("No se pudo generar la venta.")
            End If

            ' The stored sale number replaces the preview label.
            Dim nroVenta As String = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", CStr(codVentaGenerada), Principal.EmpCodigo).ToString().Trim()

            If nroVenta <> "" Then
                lblNumeroComprobante.Text = nroVenta
            End If

            Dim textoComprobante As String = If(esTicketSeleccionado, "Ticket", "Factura")
            Dim respuestaImpresion As DialogResult = MessageBox.Show("Venta generada correctamente." & vbCrLf &
                                                                 textoComprobante & " N° " & nroVenta & vbCrLf & vbCrLf &
                                                                 "¿Desea imprimir el comprobante?",
                                                                 "Venta Generada", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

            ' Printing errors are caught inside the print routines, so the form still closes with
            ' OK once the sale exists.
            If respuestaImpresion = DialogResult.Yes Then
                If esTicketSeleccionado Then
                    ImprimirTicketPostEstadia(codVentaGenerada, codCobrador, totalVenta)
                Else
                    ImprimirFacturaPostEstadia(codVentaGenerada)
                End If
            End If


            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            btnTicket.Enabled = True
            MessageBox.Show("No se pudo generar la venta." & vbCrLf & vbCrLf & ex.Message, "Venta Posterior a Estadía", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub ImprimirTicketPostEstadia(ByVal codVenta As Long, ByVal codigoCobrador As Long, ByVal totalVenta As Decimal)
        Try
            If codVenta <= 0 Then Exit Sub

            Dim nombreImpresoraLocal As String = nombreImpresoraActual

            ' Falls back to a fresh DETPC lookup when no printer name is held in memory.
            If nombreImpresoraLocal = "" Then
                nombreImpresoraLocal = sentFuncion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Principal.SucCodigo & " AND CODCOMPROBANTE = " & codComprobante & " AND IP", Principal.IpMaquina, Principal.EmpCodigo).ToString().Trim()
            End If

            If nombreImpresoraLocal = "" Then
                MessageBox.Show("No existe una impresora configurada para este ticket.", "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The PrintDocument only checks that the printer name is valid and is then disposed;
            ' the ticket itself is printed by Principal.informe.
            Dim pd As New System.Drawing.Printing.PrintDocument()
            pd.PrinterSettings.PrinterName = nombreImpresoraLocal

            If Not pd.PrinterSettings.IsValid Then
                pd.Dispose()
                MessageBox.Show("La impresora configurada no es válida." & vbCrLf & nombreImpresoraLocal, "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            pd.Dispose()

            ' The cashier description for the ticket is looked up from the opening's cobrador
            ' code.
            Dim desCobrador As String = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", CStr(codigoCobrador), Principal.EmpCodigo).ToString().Trim()

            Dim totalVentaStr As String = "0"
            Dim totalGravadoStr As String = totalVenta.ToString()

            Principal.informe.ImprimirTicket_NO_CONTABLE_POSTESTADIA(
            nombreImpresoraLocal,
            codVenta,
            Principal.SucCodigo,
            desCobrador,
            0,
            Principal.EmpCodigo,
            totalVentaStr,
            totalGravadoStr,
            nroTimbrado,
            inicioValidezTimbrado,
            ""
        )

        Catch ex As Exception
            ' The sale is already stored, so a failure here only reports and never undoes it.
            MessageBox.Show("La venta fue guardada, pero no se pudo imprimir el ticket." & vbCrLf & vbCrLf & ex.Message, "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves and validates the printer the same way as the ticket routine, then prints through
    ''' the Crystal report. Unlike the ticket, a missing sale code shows a message.
    ''' </summary>
    Private Sub ImprimirFacturaPostEstadia(ByVal codVenta As Long)
        Try
            If codVenta <= 0 Then
                MessageBox.Show("No existe una venta generada para imprimir.", "Impresión de Factura", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim nombreImpresoraLocal As String = nombreImpresoraActual

            If nombreImpresoraLocal = "" Then
                nombreImpresoraLocal = sentFuncion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Principal.SucCodigo & " AND CODCOMPROBANTE = " & codComprobante & " AND IP", Principal.IpMaquina, Principal.EmpCodigo).ToString().Trim()
            End If

            If nombreImpresoraLocal = "" Then
                MessageBox.Show("No existe una impresora configurada para esta factura.", "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim pd As New System.Drawing.Printing.PrintDocument()
            pd.PrinterSettings.PrinterName = nombreImpresoraLocal

            If Not pd.PrinterSettings.IsValid Then
                pd.Dispose()
                MessageBox.Show("La impresora configurada no es válida." & vbCrLf & nombreImpresoraLocal, "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            pd.Dispose()

            ImpfacturaPostEstadia(nombreImpresoraLocal, codVenta)

        Catch ex As Exception
            MessageBox.Show("La venta fue guardada, pero no se pudo imprimir la factura." & vbCrLf & vbCrLf & ex.Message, "Impresión de Factura", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ImpfacturaPostEstadia(ByVal nomImpresora As String, ByVal codVenta As Long)

        Dim objsistema As New Funcion.Sistema()
        Dim objInforme As New SentInformes.Informes()
        Dim appPath As String
        Dim rutaReporte As String
        Dim rptDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing

        Try
            appPath = objsistema.AppPath(False)
            ' Both the report and DsInforme.xsd must sit in the folder returned by AppPath; if
            ' either is missing, the searched path is shown and printing stops.
            rutaReporte = appPath & "\impFacturaAut.rpt"

            If Not File.Exists(rutaReporte) Then
                MessageBox.Show("No se encontró el reporte de factura." & vbCrLf & vbCrLf & "Ruta buscada:" & vbCrLf & rutaReporte,
                            "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            rptDoc = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
            rptDoc.Load(rutaReporte)

            Dim rutaXsd As String = appPath & "\DsInforme.xsd"

            If Not File.Exists(rutaXsd) Then
                MessageBox.Show("No se encontró DsInforme.xsd." & vbCrLf & vbCrLf & "Ruta buscada:" & vbCrLf & rutaXsd,
                            "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim esContado As Integer = 9

            ' The data set is built from the schema file for this sale, voucher range and machine
            ' IP, with esContado passed as given.
            Dim dsFactura As DataSet = objInforme.impFacturaAutoimpreso(
            rutaXsd,
            Principal.EmpCodigo,
            Principal.SucCodigo,
            codVenta,
            0,
            esContado,
            codComprobante,
            Principal.IpMaquina
        )

            ' The report is fed data only when the first table has rows; otherwise nothing prints.
            If dsFactura Is Nothing Then
                MessageBox.Show("La consulta de la factura no devolvió datos.", "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If dsFactura.Tables.Count = 0 Then
                MessageBox.Show("La consulta de la factura no devolvió ninguna tabla.", "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If dsFactura.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("No se encontraron datos para la venta Nº " & codVenta.ToString() & ".", "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            rptDoc.SetDataSource(dsFactura)
            rptDoc.PrintOptions.PrinterName = nomImpresora
            ' Prints one uncollated copy of all pages to the configured printer.
            rptDoc.PrintToPrinter(1, False, 0, 0)

        Catch ex As Exception
            MessageBox.Show("Error al imprimir la factura." & vbCrLf & vbCrLf & ex.Message,
                        "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Runs even after the early exits that follow loading the report. Close and Dispose
            ' are tried separately, so a failing Close still lets Dispose run.
            If rptDoc IsNot Nothing Then
                Try
                    rptDoc.Close()
                Catch
                End Try

                Try
                    rptDoc.Dispose()
                Catch
                End Try
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Cancel tells the caller that no sale was made.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shows whole units with group separators; for example 1234567.6 shows as 1,234,568 under a
    ''' culture that groups with commas.
    ''' </summary>
    Private Function FormatearImporte(ByVal valor As Decimal) As String
        Return valor.ToString("#,##0")
    End Function

    Private Sub txtDocumento_TextChanged(sender As Object, e As EventArgs) Handles txtDocumento.TextChanged

    End Sub

    ''' <summary>
    ''' Leaving the document box looks up the client without messages; the lookup is skipped during
    ''' Load.
    ''' </summary>
    Private Sub txtDocumento_Validated(sender As Object, e As EventArgs) Handles txtDocumento.Validated
        If cargando Then Exit Sub
        BuscarClientePorDocumento(False)
    End Sub

    Private Function BuscarClientePorDocumento(ByVal mostrarMensaje As Boolean) As Boolean
        Dim numeroDocumento As String = txtDocumento.Text.Trim()

        ' An empty box keeps the current client and reports whether one is loaded; the client code
        ' is not reset.
        If numeroDocumento = "" Then
            Return codClienteActual > 0
        End If

        numeroDocumento = numeroDocumento.Replace("'", "''")

        Dim sql As String = "SELECT ISNULL(MAX(CODCLIENTE),0) FROM CLIENTES WHERE CODEMPRESA = " & Principal.EmpCodigo &
                        " AND (RTRIM(ISNULL(RUC,'')) = '" & numeroDocumento & "'" &
                        " OR RTRIM(ISNULL(NUMCEDULA,'')) = '" & numeroDocumento & "')"

        Dim resultado As Object = sentFuncion.ExecuteScalar(sql)
        Dim codCliente As Long = 0

        If resultado IsNot Nothing AndAlso Not IsDBNull(resultado) Then
            Long.TryParse(resultado.ToString(), codCliente)
        End If

        If codCliente <= 0 Then
            ' With messages on, focus returns to the box with its text selected for retyping.
            If mostrarMensaje Then
                MessageBox.Show("No se encontró un cliente con el RUC o Cédula ingresado.", "Cliente", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtDocumento.Focus()
                txtDocumento.SelectAll()
            End If
            Return False
        End If

        Return CargarCliente(codCliente)
    End Function

    Private Sub txtDocumento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDocumento.KeyPress
        Dim car As Short = Asc(e.KeyChar)

        ' Characters absent from Principal.StringCadena are blocked by zeroing car, which marks
        ' the key as handled at the end.
        If (InStr(Principal.StringCadena, Chr(car)) = 0) Then
            car = 0
        Else
            'cliente por ruc
            If (car = 43) And txtDocumento.ReadOnly = False Then
                ' Opens the ClienteMostrador dialog seeded with the typed document. Zeroing car
                ' keeps the triggering character out of the box.
                CargarClienteRuc()

                car = 0
            End If

            ' '*' opens the client search. A picked client is loaded through CargarCliente.
            ' codClienteActual changes only through CargarCliente.
            If (car = 42) And txtDocumento.ReadOnly = False Then
                MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(ISNULL(RTRIM(APELLIDO),'')+' '+ISNULL(RTRIM(NOMBRE),''))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "")
                ' A zero key means nothing was picked, so the box, its tag and the client name are
                ' cleared.
                If MdBuscador.Campo_clave_tablas = 0 Then
                    txtDocumento.Tag = 0
                    txtDocumento.Text = ""
                    txtCliente.Text = ""
                Else
                    ' The picked key is stored in Tag. If CargarCliente rejects that client, the
                    ' previous client stays in effect.
                    txtDocumento.Tag = MdBuscador.Campo_clave_tablas
                    CargarCliente(CLng(MdBuscador.Campo_clave_tablas))
                End If
                e.Handled = True
            End If
        End If
        If car = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Resets MdBuscador.Campo_clave_tablas and shows ClienteMostrador with the current document.
    ''' On OK, the dialog's document is copied back and the silent lookup runs through
    ''' txtDocumento_Validated; otherwise focus returns to the box. The dialog is disposed in both
    ''' cases.
    ''' </summary>
    Sub CargarClienteRuc()
        Dim obj As New ClienteMostrador
        Dim funcion As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        obj.TextBox2.Text = txtDocumento.Text
        obj.TextBox4.Focus()
        obj.ShowDialog()
        If obj.DialogResult = Windows.Forms.DialogResult.OK Then
            txtDocumento.Text = obj.TextBox2.Text.Trim
            txtDocumento_Validated(Me, Nothing)
        Else
            txtDocumento.Focus()
        End If
        obj.Dispose()
    End Sub
    Private Sub AjustarDisenoPantalla()
        ' Minimized or zero-size windows skip layout, which avoids computing negative widths.
        If WindowState = FormWindowState.Minimized Then Exit Sub
        If ClientSize.Width <= 0 OrElse ClientSize.Height <= 0 Then Exit Sub

        ' Layout is suspended while many bounds change and resumed in Finally, even if a step
        ' throws.
        Me.SuspendLayout()

        Try
            Dim margen As Integer = 12
            Dim separador As Integer = 8

            Dim anchoUtil As Integer = ClientSize.Width - margen * 2
            Dim alturaUtil As Integer = ClientSize.Height


            pnlCabecera.Left = margen
            pnlCabecera.Top = 4
            pnlCabecera.Width = anchoUtil
            pnlCabecera.Height = 82

            ' The type buttons are right-aligned 28 px from the panel edge, and the voucher and
            ' printer labels are placed 355 px left of the ticket button.
            btnTipoFactura.Left = pnlCabecera.ClientSize.Width - btnTipoFactura.Width - 28

            btnTipoTicket.Left = btnTipoFactura.Left - btnTipoTicket.Width - 8


            Dim comprobanteLeft As Integer = btnTipoTicket.Left - 355

            lblComprobanteTexto.Left = comprobanteLeft
            lblComprobante.Left = lblComprobanteTexto.Right + 6
            lblNumeroTexto.Left = lblComprobante.Left + 125
            lblNumeroComprobante.Left = lblNumeroTexto.Right + 5

            lblImpresoraTexto.Left = comprobanteLeft + 70
            lblImpresora.Left = lblImpresoraTexto.Right + 7

            Dim anchoClienteMax As Integer = lblImpresoraTexto.Left - 25
            Dim anchoClienteCalculado As Integer = anchoClienteMax - txtCliente.Left

            ' The client box widens only when at least 250 px fit; otherwise it keeps its designer
            ' width.
            If anchoClienteCalculado >= 250 Then
                txtCliente.Width = anchoClienteCalculado
            End If

            Dim topInferior As Integer = 94
            Dim totalesHeight As Integer = 125
            ' The grids share the height left after 94 px at the top and 125 px for totals, with a
            ' minimum of 420. Example: a height of 700 leaves 481.
            Dim zonaAlturaDisponible As Integer = alturaUtil - topInferior - totalesHeight
            If zonaAlturaDisponible < 420 Then zonaAlturaDisponible = 420

            ' Products take 45% of the width. A width of 1200 gives 1176 usable, CInt(1168 × 0.45)
            ' = 526 for products, and 642 for the right side.
            Dim anchoProductos As Integer = CInt((anchoUtil - separador) * 0.45D)
            Dim anchoDerecha As Integer = anchoUtil - anchoProductos - separador

            grpProductos.Left = margen
            grpProductos.Top = topInferior
            grpProductos.Width = anchoProductos
            grpProductos.Height = zonaAlturaDisponible

            Dim anchoCategoria As Integer = CInt(grpProductos.ClientSize.Width * 0.28D)
            If anchoCategoria < 150 Then anchoCategoria = 150

            lstCategorias.Left = 12
            lstCategorias.Top = 28
            lstCategorias.Width = anchoCategoria
            lstCategorias.Height = grpProductos.ClientSize.Height - 38

            dgvProductos.Left = lstCategorias.Right + 10
            dgvProductos.Top = 28
            dgvProductos.Width = grpProductos.ClientSize.Width - dgvProductos.Left - 10
            dgvProductos.Height = grpProductos.ClientSize.Height - 38

            Dim derechaLeft As Integer = grpProductos.Right + separador

            ' The right side splits the height: 47% goes to the detail, so (481 − 8) × 0.47 gives
            ' 222, and the remaining 251 goes to payments.
            Dim detalleHeight As Integer = CInt((zonaAlturaDisponible - separador) * 0.47D)

            grpDetalle.Left = derechaLeft
            grpDetalle.Top = topInferior
            grpDetalle.Width = anchoDerecha
            grpDetalle.Height = detalleHeight

            dgvDetalle.Left = 10
            dgvDetalle.Top = 26
            dgvDetalle.Width = grpDetalle.ClientSize.Width - 20
            dgvDetalle.Height = grpDetalle.ClientSize.Height - 36

            grpCobro.Left = derechaLeft
            grpCobro.Top = grpDetalle.Bottom + separador
            grpCobro.Width = anchoDerecha
            grpCobro.Height = zonaAlturaDisponible - detalleHeight - separador

            dgvCobros.Left = 12
            dgvCobros.Top = 70
            dgvCobros.Width = grpCobro.ClientSize.Width - 24
            dgvCobros.Height = grpCobro.ClientSize.Height - 82

            btnAgregarCobro.Left = txtImporteCobro.Right + 15

            Dim topInferiorControles As Integer = grpProductos.Bottom + 8

            ' Totals take 78% of the usable width, 917 of 1176. The buttons center in the zone
            ' that remains: a 241 px zone gives 200 px buttons at an offset of 20.
            Dim anchoTotales As Integer = CInt(anchoUtil * 0.78D)
            grpTotales.Left = margen
            grpTotales.Top = topInferiorControles
            grpTotales.Width = anchoTotales
            grpTotales.Height = 108

            lblTotalTexto.Left = grpTotales.ClientSize.Width - 290
            lblTotalGeneral.Left = grpTotales.ClientSize.Width - 290

            Dim botonesLeft As Integer = grpTotales.Right + 18
            Dim anchoBotonesZona As Integer = ClientSize.Width - botonesLeft - margen

            Dim anchoBotones As Integer = 180
            If anchoBotonesZona > 220 Then anchoBotones = 200

            btnTicket.Width = anchoBotones
            btnCerrar.Width = anchoBotones

            btnTicket.Left = botonesLeft + Math.Max(0, (anchoBotonesZona - anchoBotones) \ 2)
            btnCerrar.Left = btnTicket.Left

            btnTicket.Top = topInferiorControles + 8
            btnCerrar.Top = btnTicket.Bottom + 10

            ' Description columns fill the remaining width, while the other columns keep fixed
            ' widths.
            dgvProductos.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            colProductoDescripcion.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            colProductoStock.Width = 70
            colProductoPrecio.Width = 95
            colProductoMenos.Width = 42
            colProductoMas.Width = 42
            colProductoCantidad.Width = 75

            dgvDetalle.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            colDetalleDescripcion.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            colDetalleCantidad.Width = 80
            colDetallePrecio.Width = 110
            colDetalleImporte.Width = 120
            colDetalleEliminar.Width = 60

            dgvCobros.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            colCobroForma.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            colCobroImporte.Width = 150
            colCobroEliminar.Width = 90

        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Every resize recomputes the whole layout.
    ''' </summary>
    Private Sub FrmVentaPostEstadia_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        AjustarDisenoPantalla()
    End Sub
End Class
End Namespace
