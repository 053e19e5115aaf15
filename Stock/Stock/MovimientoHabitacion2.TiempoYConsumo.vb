' Tracks an active room stay on a Windows Forms screen: elapsed time, room charges, product
' consumption and the hand-off to billing. A timer tick calls ActualizarTiempoHabitacion. That
' method updates the shared charge fields of the class (totalHabitacion,
' cantidadAdicionalesActual, importeAdicionalesActual). ActualizarResumen then derives
' totalGeneral as totalHabitacion plus totalConsumo and writes every total label. Stay data and
' product quantities are saved through SentHabitacion.Habitacion, and each save is followed by a
' reload of the consumption detail and the product grid. The ticket and invoice buttons refresh
' the charges, require the recorded payments to match totalGeneral, and open
' FrmFacturacionHabitacion; this form closes once a sale is generated.
Imports Funcion
Imports BD
Imports System.Data
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class MovimientoHabitacion2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves people count, vehicle and price for the active stay, then copies them onto
    ''' _detalleHabitacion and recomputes the time-based total. It returns at once while
    ''' cargandoControles is set, so filling controls from code does not write to the database. It
    ''' also returns when there is no stay code above zero.
    ''' </summary>
    Private Sub GuardarDatosEstadia()
        If cargandoControles Then Return
        If _detalleHabitacion Is Nothing OrElse
           _detalleHabitacion.CodEstadia <= 0 Then
            Return
        End If
        Try
            Dim cantidadPersonas As Integer = ObtenerCantidadPersonas()
            ' A value of 0 means no vehicle, and it stays 0 when nothing is selected or
            ' SelectedValue is Nothing.
            Dim codVehiculoCaja As Long = 0
            If cmbVehiculo.SelectedIndex >= 0 AndAlso cmbVehiculo.SelectedValue IsNot Nothing Then
                codVehiculoCaja = CLng(cmbVehiculo.SelectedValue)
            End If
            ' The price is derived from the people count before saving, so the stored price and
            ' precioAplicado come from the same calculation.
            Dim precioNuevo As Decimal = CalcularPrecioPorPersonas(cantidadPersonas)
            Dim hab As New SentHabitacion.Habitacion()
            hab.ActualizarDatosEstadia(Principal.EmpCodigo, Principal.SucCodigo, _detalleHabitacion.CodEstadia, cantidadPersonas, codVehiculoCaja, precioNuevo)
            ' Local state changes only after ActualizarDatosEstadia returns; if it throws, the
            ' catch shows the error and precioAplicado and _detalleHabitacion keep their earlier
            ' values.
            precioAplicado = precioNuevo
            _detalleHabitacion.CantidadPersonas = cantidadPersonas
            _detalleHabitacion.CodVehiculoCaja = codVehiculoCaja
            _detalleHabitacion.PrecioHabitacion = precioAplicado
            If cmbVehiculo.SelectedIndex >= 0 Then
                ' CargarVehiculos binds a DataTable, so each item is a DataRowView and the
                ' description is read from its DESVEHICULOCAJA column.
                Dim drv As DataRowView = CType(cmbVehiculo.SelectedItem, DataRowView)
                _detalleHabitacion.Vehiculo = drv("DESVEHICULOCAJA").ToString().Trim()
            Else
                _detalleHabitacion.Vehiculo = ""
            End If
            ' The new precioAplicado feeds the room total straight away instead of waiting for the
            ' next timer tick.
            RecalcularTotalHabitacionPorTiempo()
        Catch ex As Exception
            MessageBox.Show("No se pudieron actualizar los datos de la estadía." & vbCrLf & ex.Message,
                            "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub tmrMovimiento_Tick(sender As Object, e As EventArgs) Handles tmrMovimiento.Tick
        ' Each tick refreshes the clock, recomputes charges from the elapsed time, then refreshes
        ' the dormida state with False.
        lblHoraActual.Text = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        ActualizarTiempoHabitacion()
        ActualizarEstadoDormida(False)
    End Sub
    ''' <summary>
    ''' Recomputes totalHabitacion from the time since check-in and refreshes the summary on every
    ''' exit path.
    ''' </summary>
    Private Sub ActualizarTiempoHabitacion()
        If _detalleHabitacion Is Nothing Then Return
        ' With no check-in time there is nothing to charge, so the room total is zero and the
        ' label shows a dash.
        If Not _detalleHabitacion.FechaHoraIngreso.HasValue Then
            lblTiempoTranscurrido.Text = "-"
            totalHabitacion = 0
            ActualizarResumen()
            Return
        End If
        Dim fechaActual As DateTime = DateTime.Now
        Dim tiempoTranscurrido As TimeSpan = fechaActual.Subtract(_detalleHabitacion.FechaHoraIngreso.Value)
        ' A check-in time later than the local clock gives a negative span; the room is treated as
        ' just entered and charges zero.
        If tiempoTranscurrido.TotalSeconds < 0 Then
            lblTiempoTranscurrido.Text = "00h 00m"
            totalHabitacion = 0
            ActualizarResumen()
            Return
        End If
        ' Hours come from Floor(TotalHours) so stays past a day keep counting instead of wrapping;
        ' minutes come from the Minutes component. Example: 1 day 2 h 5 min gives TotalHours
        ' 26.08, shown as "26h 05m".
        Dim horas As Integer = CInt(Math.Floor(tiempoTranscurrido.TotalHours))
        lblTiempoTranscurrido.Text = horas.ToString("00") & "h " & tiempoTranscurrido.Minutes.ToString("00") & "m"
        ' Dormida stays get their total from RecalcularTotalDormida and skip both the grace check
        ' and the additional-period calculation.
        If _detalleHabitacion.Dormida Then
            RecalcularTotalDormida(fechaActual)
            ActualizarResumen()
            Return
        End If
        ' The grace controls are refreshed before the charge decision, so they follow the same
        ' elapsed time as the totals.
        ActualizarControlesPeriodoGracia(tiempoTranscurrido)
        ' Inside the grace period nothing is charged. After it, the base price is added to the
        ' additional periods. Example: precioAplicado 100000 with 2 additionals at precioAdicional
        ' 30000 gives 160000.
        If EstaEnPeriodoGracia(tiempoTranscurrido) Then
            cantidadAdicionalesActual = 0
            importeAdicionalesActual = 0
            totalHabitacion = 0
        Else
            cantidadAdicionalesActual = CalcularCantidadAdicionales(tiempoTranscurrido)
            importeAdicionalesActual = cantidadAdicionalesActual * precioAdicional
            totalHabitacion = precioAplicado + importeAdicionalesActual
        End If
        ActualizarResumen()
    End Sub
    ''' <summary>
    ''' Releases the room at no charge, but only while the grace period lasts. The elapsed time is
    ''' checked locally first so the user is not asked to confirm a release that cannot apply.
    ''' </summary>
    Private Sub btnDesocuparGracia_Click(sender As Object, e As EventArgs)
        If _detalleHabitacion Is Nothing OrElse Not _detalleHabitacion.FechaHoraIngreso.HasValue Then Return
        Dim fechaActual As DateTime = DateTime.Now
        Dim tiempoTranscurrido As TimeSpan =
            fechaActual.Subtract(_detalleHabitacion.FechaHoraIngreso.Value)
        If Not EstaEnPeriodoGracia(tiempoTranscurrido) Then
            MessageBox.Show(
                "El período de gracia ya finalizó. La tarifa base ya fue aplicada.",
                "Período de Gracia",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information
            )
            ' Refreshes the charges so the screen shows the base rate that now applies.
            ActualizarTiempoHabitacion()
            Return
        End If
        ' The default button is No, so pressing Enter does not release the room by accident.
        Dim resultadoDesocupar As DialogResult =
            MessageBox.Show(
                "¿Desea desocupar la habitación " &
                _detalleHabitacion.NumeroHabitacion &
                " sin cargo?",
                "Desocupar Habitación",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question,
                MessageBoxDefaultButton.Button2
            )
        If resultadoDesocupar <> DialogResult.Yes Then Return
        Try
            Dim hab As New SentHabitacion.Habitacion()
            ' The server also receives MINUTOS_GRACIA. It can return False if grace ran out
            ' between the local check and the confirmation, which the Else branch reports.
            Dim resultado As Boolean =
                hab.DesocuparEstadiaEnGracia(
                    Principal.EmpCodigo,
                    Principal.SucCodigo,
                    _detalleHabitacion.CodEstadia,
                    _detalleHabitacion.CodHabitacion,
                    MINUTOS_GRACIA,
                    Principal.UsuCodigo
                )
            If resultado Then
                MessageBox.Show(
                    "La habitación fue desocupada sin cargo.",
                    "Habitaciones",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information
                )
                Me.Close()
            Else
                MessageBox.Show(
                    "El período de gracia ya finalizó. La habitación ya posee tarifa aplicada.",
                    "Período de Gracia",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning
                )
                ActualizarTiempoHabitacion()
            End If
        Catch ex As Exception
            MessageBox.Show(
                "No se pudo desocupar la habitación." & vbCrLf & ex.Message,
                "Habitaciones",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error
            )
        End Try
    End Sub
    ''' <summary>
    ''' Splits the totals for display; the shown split can differ from totalHabitacion. For a
    ''' dormida stay, ImportePrevioDormida is split into a base part capped at precioAplicado, with
    ''' the remainder shown as additionals. Example: previo 150000 and precioAplicado 100000 show
    ''' 100000 room and 50000 additionals. A previo of 80000 shows 80000 room and 0 additionals.
    ''' </summary>
    Private Sub ActualizarResumen()
        Dim totalHabitacionMostrar As Decimal = 0
        Dim totalAdicionalesMostrar As Decimal = 0
        Dim totalDormidaMostrar As Decimal = 0
        If _detalleHabitacion IsNot Nothing Then
            If _detalleHabitacion.Dormida Then
                Dim importePrevioDormida As Decimal =
     _detalleHabitacion.ImportePrevioDormida
                If importePrevioDormida > 0 Then
                    totalHabitacionMostrar = precioAplicado
                    If totalHabitacionMostrar > importePrevioDormida Then
                        totalHabitacionMostrar = importePrevioDormida
                    End If
                    totalAdicionalesMostrar =
        importePrevioDormida - totalHabitacionMostrar
                End If
                ' A positive applied dormida price takes priority over the default precioDormida.
                If _detalleHabitacion.PrecioDormidaAplicado > 0 Then
                    totalDormidaMostrar = _detalleHabitacion.PrecioDormidaAplicado
                Else
                    totalDormidaMostrar = precioDormida
                End If
                ' Additionals that accrued in the current period are added on top of those carried
                ' over from before the dormida.
                totalAdicionalesMostrar =
    totalAdicionalesMostrar + importeAdicionalesActual
            Else
                ' Outside dormida, room and additionals stay at zero while totalHabitacion is
                ' zero, for example during the grace period.
                If totalHabitacion > 0 Then
                    totalHabitacionMostrar = precioAplicado
                    totalAdicionalesMostrar = importeAdicionalesActual
                End If
            End If
        End If
        ' totalGeneral is built from totalHabitacion, not from the display split, and it is the
        ' figure that billing compares against the payments.
        totalGeneral = totalHabitacion + totalConsumo
        lblTotalHabitacion.Text = FormatearImporte(totalHabitacionMostrar)
        lblTotalAdicionales.Text = FormatearImporte(totalAdicionalesMostrar)
        lblTotalDormida.Text = FormatearImporte(totalDormidaMostrar)
        lblTotalConsumo.Text = FormatearImporte(totalConsumo)
        lblTotalGeneral.Text = FormatearImporte(totalGeneral)
        lblTotalCobrar.Text = FormatearImporte(totalGeneral) & " Gs."
        lblTotalConsumoDetalle.Text = FormatearImporte(totalConsumo) & " Gs."
        ActualizarImporteCobro(False)
    End Sub
    ''' <summary>
    ''' Formats with group separators and no decimals under the current culture, so 1234567.6
    ''' becomes "1,234,568" in a comma-grouping culture.
    ''' </summary>
    Private Function FormatearImporte(importe As Decimal) As String
        Return importe.ToString("#,##0")
    End Function
    ''' <summary>
    ''' Inserts a placeholder row with code 0 at the top, so selecting it yields codVehiculoCaja 0
    ''' in GuardarDatosEstadia. NUMVEHICULOCAJA is filled only when the returned table has that
    ''' column.
    ''' </summary>
    Private Sub CargarVehiculos()
        Try
            Dim hab As New SentHabitacion.Habitacion()
            Dim dt As DataTable = hab.ObtenerVehiculosCaja(Principal.EmpCodigo)
            Dim filaSeleccione As DataRow = dt.NewRow()
            filaSeleccione("CODVEHICULOCAJA") = 0
            If dt.Columns.Contains("NUMVEHICULOCAJA") Then
                filaSeleccione("NUMVEHICULOCAJA") = 0
            End If
            filaSeleccione("DESVEHICULOCAJA") = "SELECCIONE VEHÍCULO"
            dt.Rows.InsertAt(filaSeleccione, 0)
            ' The source is cleared first so DisplayMember and ValueMember are set before the new
            ' table is bound, and the placeholder is then chosen by its value 0.
            cmbVehiculo.DataSource = Nothing
            cmbVehiculo.DisplayMember = "DESVEHICULOCAJA"
            cmbVehiculo.ValueMember = "CODVEHICULOCAJA"
            cmbVehiculo.DataSource = dt
            cmbVehiculo.SelectedValue = 0
        Catch ex As Exception
            MessageBox.Show("No se pudieron cargar los tipos de vehículo." & vbCrLf & ex.Message,
                            "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub MovimientoHabitacion2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Stopping and disposing the timer on close keeps Tick from running against a closed form.
        tmrMovimiento.Stop()
        tmrMovimiento.Dispose()
    End Sub
    ''' <summary>
    ''' Returns False with no message when there is no stay detail. It warns and returns False when
    ''' the stay code is not above zero. Otherwise it returns whatever the server reports for ending
    ''' the stay and starting cleaning.
    ''' </summary>
    Private Function FinalizarHabitacion() As Boolean
        If _detalleHabitacion Is Nothing Then Return False
        If _detalleHabitacion.CodEstadia <= 0 Then
            MessageBox.Show("No se encontró la estadía activa.", "Habitación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Dim hab As New SentHabitacion.Habitacion()
        Return hab.FinalizarEstadiaYLimpieza(Principal.EmpCodigo, Principal.SucCodigo, _detalleHabitacion.CodEstadia, _detalleHabitacion.CodHabitacion, Principal.UsuCodigo)
    End Function
    ''' <summary>
    ''' Issues a ticket. ActualizarTiempoHabitacion runs first so totalGeneral reflects the current
    ''' moment, the recorded payments must match it, and a ticket range must exist before the
    ''' billing dialog opens.
    ''' </summary>
    Private Sub btnTicket_Click(sender As Object, e As EventArgs) Handles btnTicket.Click
        If Not ValidarCajaParaFacturar() Then Return
        Dim totalCobrado As Decimal
        Dim codRango As Long
        Dim frmFacturacion As FrmFacturacionHabitacion
        Dim resultado As DialogResult
        Try
            If _detalleHabitacion Is Nothing Then Return
            If _detalleHabitacion.CodEstadia <= 0 Then
                MessageBox.Show("No se encontró una estadía activa.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ActualizarTiempoHabitacion()
            ' A zero total, for example during grace, has nothing to invoice.
            If totalGeneral <= 0 Then
                MessageBox.Show("La cuenta no posee un importe para facturar.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            totalCobrado = 0
            If dtCobros IsNot Nothing Then
                ' Rows whose Importe is DBNull are skipped instead of counted as zero errors.
                For Each fila As DataRow In dtCobros.Rows
                    If Not IsDBNull(fila("Importe")) Then totalCobrado += CDec(fila("Importe"))
                Next
            End If
            ' Payments must match the total within 0.01. Example: total 160000 and collected
            ' 150000 leave a saldo of 10000, and the dialog is not opened.
            If Math.Abs(totalCobrado - totalGeneral) > 0.01D Then
                Dim saldo As Decimal = totalGeneral - totalCobrado
                MessageBox.Show("Debe completar las formas de cobro antes de facturar." & vbCrLf &
                                "Total cuenta: " & FormatearImporte(totalGeneral) & " Gs." & vbCrLf &
                                "Total cobrado: " & FormatearImporte(totalCobrado) & " Gs." & vbCrLf &
                                "Saldo: " & FormatearImporte(saldo) & " Gs.",
                                "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ' The ticket range comes from RANGOTICKET in VENTASCONFIG; ISNULL maps a missing value
            ' to 0, which the next check rejects.
            codRango = sentFuncion.Validar_Tabla("ISNULL(RANGOTICKET,0)", "VENTASCONFIG", "CODCONFIG", "1", CStr(Principal.EmpCodigo))
            If codRango <= 0 Then
                MessageBox.Show("No existe un comprobante de TICKET configurado en VENTASCONFIG.", "Ticket", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            frmFacturacion = New FrmFacturacionHabitacion()
            frmFacturacion.SetDatosFacturacion(_detalleHabitacion.CodEstadia, _detalleHabitacion.CodHabitacion, totalHabitacion, totalConsumo, totalGeneral, dtDetalleConsumo, dtCobros, codMonedaPredeterminada, cotizacion1Predeterminada, cotizacion2Predeterminada, codRango, True)
            frmFacturacion.SetDatosCaja(SesionCajaMotel.NumCajaMotel, SesionCajaMotel.CodAperturaMotel, SesionCajaMotel.CodCobradorMotel)
            ' The billing form can call back for a fresh room total, because time keeps running
            ' while it is open.
            frmFacturacion.ObtenerTotalHabitacionActual = Function()
                                                              ActualizarTiempoHabitacion()
                                                              Return totalHabitacion
                                                          End Function
            resultado = frmFacturacion.ShowDialog(Me)
            ' This form closes only when the dialog returns OK and reports a positive sale code.
            ' Otherwise the dialog is disposed and the charges are refreshed, since time has
            ' passed.
            If resultado = DialogResult.OK AndAlso frmFacturacion.CodVentaGenerada > 0 Then
                frmFacturacion.Dispose()
                Me.Close()
                Return
            End If
            frmFacturacion.Dispose()
            ActualizarTiempoHabitacion()
        Catch ex As Exception
            MessageBox.Show("No se pudo abrir la facturación." & vbCrLf & ex.Message, "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the ticket, except the range comes from RANGOCOMPROBANTE and
    ''' SetDatosFacturacion receives False as its last argument.
    ''' </summary>
    Private Sub btnFactura_Click(sender As Object, e As EventArgs) Handles btnFactura.Click
        If Not ValidarCajaParaFacturar() Then Return
        Dim totalCobrado As Decimal
        Dim codRango As Long
        Dim frmFacturacion As FrmFacturacionHabitacion
        Dim resultado As DialogResult
        Try
            If _detalleHabitacion Is Nothing Then Return
            If _detalleHabitacion.CodEstadia <= 0 Then
                MessageBox.Show("No se encontró una estadía activa.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ActualizarTiempoHabitacion()
            If totalGeneral <= 0 Then
                MessageBox.Show("La cuenta no posee un importe para facturar.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            totalCobrado = 0
            If dtCobros IsNot Nothing Then
                For Each fila As DataRow In dtCobros.Rows
                    If Not IsDBNull(fila("Importe")) Then totalCobrado += CDec(fila("Importe"))
                Next
            End If
            If Math.Abs(totalCobrado - totalGeneral) > 0.01D Then
                Dim saldo As Decimal = totalGeneral - totalCobrado
                MessageBox.Show("Debe completar las formas de cobro antes de facturar." & vbCrLf &
                                "Total cuenta: " & FormatearImporte(totalGeneral) & " Gs." & vbCrLf &
                                "Total cobrado: " & FormatearImporte(totalCobrado) & " Gs." & vbCrLf &
                                "Saldo: " & FormatearImporte(saldo) & " Gs.",
                                "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            codRango = sentFuncion.Validar_Tabla("ISNULL(RANGOCOMPROBANTE,0)", "VENTASCONFIG", "CODCONFIG", "1", CStr(Principal.EmpCodigo))
            If codRango <= 0 Then
                MessageBox.Show("No existe un comprobante de FACTURA configurado en VENTASCONFIG.", "Factura", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            frmFacturacion = New FrmFacturacionHabitacion()
            frmFacturacion.SetDatosFacturacion(_detalleHabitacion.CodEstadia, _detalleHabitacion.CodHabitacion, totalHabitacion, totalConsumo, totalGeneral, dtDetalleConsumo, dtCobros, codMonedaPredeterminada, cotizacion1Predeterminada, cotizacion2Predeterminada, codRango, False)
            frmFacturacion.SetDatosCaja(SesionCajaMotel.NumCajaMotel, SesionCajaMotel.CodAperturaMotel, SesionCajaMotel.CodCobradorMotel)
            frmFacturacion.ObtenerTotalHabitacionActual = Function()
                                                              ActualizarTiempoHabitacion()
                                                              Return totalHabitacion
                                                          End Function
            resultado = frmFacturacion.ShowDialog(Me)
            If resultado = DialogResult.OK AndAlso frmFacturacion.CodVentaGenerada > 0 Then
                frmFacturacion.Dispose()
                Me.Close()
                Return
            End If
            frmFacturacion.Dispose()
            ActualizarTiempoHabitacion()
        Catch ex As Exception
            MessageBox.Show("No se pudo abrir la facturación." & vbCrLf & ex.Message, "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub CargarCategorias()
        Try
            Dim hab As New SentHabitacion.Habitacion()
            Dim dtCategorias As DataTable = hab.ObtenerCategorias(Principal.EmpCodigo)
            lstCategorias.DataSource = Nothing
            lstCategorias.DisplayMember = "DESFAMILIAMOSTRAR"
            lstCategorias.ValueMember = "CODFAMILIA"
            lstCategorias.DataSource = dtCategorias
            ' Starts with no category selected, so no product list is loaded until the user picks
            ' one.
            lstCategorias.SelectedIndex = -1
        Catch ex As Exception
            MessageBox.Show("No se pudieron cargar las categorías." & vbCrLf & ex.Message, "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the stock branch from the category's TIPOMOTEL. Type 2 uses the room's frigobar
    ''' branch, types 3 and 4 ask the server for the branch of that type, and any other value is
    ''' rejected.
    ''' </summary>
    Private Sub lstCategorias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCategorias.SelectedIndexChanged
        If cargandoControles Then Return
        If lstCategorias.SelectedIndex < 0 Then Return

        Dim drv As DataRowView = TryCast(lstCategorias.SelectedItem, DataRowView)
        If drv Is Nothing Then Return

        Try
            ' These fields are kept so GuardarYActualizarProductoConsumo can reload the same
            ' category and branch after a save.
            codFamiliaActual = CLng(drv("CODFAMILIA"))
            tipoMotelActual = CInt(drv("TIPOMOTEL"))
            codSucursalStockActual = 0
            Dim hab As New SentHabitacion.Habitacion()

            Select Case tipoMotelActual
                Case 2
                    codSucursalStockActual = _detalleHabitacion.CodSucursalFrigobar
                    If codSucursalStockActual <= 0 Then
                        MessageBox.Show("La habitación no posee una sucursal de frigobar configurada.", "Productos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                Case 3
                    codSucursalStockActual = hab.ObtenerSucursalMotelPorTipo(Principal.EmpCodigo, 3)
                Case 4
                    codSucursalStockActual = hab.ObtenerSucursalMotelPorTipo(Principal.EmpCodigo, 4)
                Case Else
                    MessageBox.Show("La categoría no posee un tipo Motel válido.", "Productos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
            End Select

            ' Catches types 3 and 4 when the server returns no branch; type 2 was already checked
            ' above with its own message.
            If codSucursalStockActual <= 0 Then
                MessageBox.Show("No existe una sucursal configurada para esta categoría.", "Productos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            CargarProductos(codFamiliaActual, codSucursalStockActual, tipoMotelActual)
        Catch ex As Exception
            MessageBox.Show("No se pudo determinar la sucursal de stock." & vbCrLf & ex.Message, "Productos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the product grid table, merging in quantities already saved for this stay. The
    ''' table is cleared before the other guards, so an early return or an error leaves the grid
    ''' empty.
    ''' </summary>
    Private Sub CargarProductos(codFamilia As Long, codSucursalStock As Long, tipoMotel As Integer)
        Try
            If dtProductosHabitacion Is Nothing Then Return
            dtProductosHabitacion.Clear()
            If _detalleHabitacion Is Nothing Then Return
            If codSucursalStock <= 0 Then Return
            Dim hab As New SentHabitacion.Habitacion()
            Dim dtProductos As DataTable = hab.ObtenerProductosPorFamilia(codFamilia, Principal.SucCodigo, codSucursalStock)
            For Each fila As DataRow In dtProductos.Rows
                Dim codProducto As Long = CLng(fila("CODPRODUCTO"))
                Dim cantidad As Integer = 0
                Dim precio As Decimal = CDec(fila("PRECIOVENTA"))

                ' When the product is already consumed in the same branch, its saved quantity and
                ' price replace the list price. Otherwise the quantity stays 0.
                Dim filaConsumo As DataRow = BuscarDetalleConsumo(codProducto, codSucursalStock)
                If filaConsumo IsNot Nothing Then
                    cantidad = CInt(filaConsumo("Cantidad"))
                    precio = CDec(filaConsumo("Precio"))
                End If
                Dim nuevaFila As DataRow = dtProductosHabitacion.NewRow()
                nuevaFila("CodProducto") = codProducto
                nuevaFila("CodigoBarra") = fila("CODIGOBARRA").ToString().Trim()
                nuevaFila("Descripcion") = fila("DESPRODUCTO").ToString().Trim()
                nuevaFila("Stock") = CDec(fila("STOCK"))
                nuevaFila("Precio") = precio
                nuevaFila("Cantidad") = cantidad
                nuevaFila("CodSucursalStock") = codSucursalStock
                nuevaFila("TipoMotel") = tipoMotel
                ' CodProducto is the primary key, so a product repeated in the server result makes
                ' Rows.Add throw, and the catch below reports it.
                dtProductosHabitacion.Rows.Add(nuevaFila)
            Next
            ' Clearing the selection keeps a highlighted row from pointing at a product the user
            ' did not choose.
            dgvProductos.ClearSelection()
            dgvProductos.CurrentCell = Nothing
        Catch ex As Exception
            MessageBox.Show("No se pudieron cargar los productos." & vbCrLf & ex.Message, "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Reacts only to the colMas and colMenos buttons. Plus is refused when stock is zero or below,
    ''' but only for types 3 and 4; frigobar products are not stock-checked. Minus stops at 0.
    ''' </summary>
    Private Sub dgvProductos_CellContentClick(
    sender As Object,
    e As DataGridViewCellEventArgs) _
    Handles dgvProductos.CellContentClick
        If e.RowIndex < 0 Then Return
        If e.ColumnIndex < 0 Then Return
        Dim nombreColumna As String = dgvProductos.Columns(e.ColumnIndex).Name
        If nombreColumna <> "colMas" AndAlso
       nombreColumna <> "colMenos" Then
            Return
        End If
        Dim drv As DataRowView = TryCast(dgvProductos.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If drv Is Nothing Then Return
        Dim fila As DataRow = drv.Row
        Dim codProducto As Long = CLng(fila("CodProducto"))
        Dim cantidadActual As Integer = CInt(fila("Cantidad"))
        Dim nuevaCantidad As Integer = cantidadActual
        Dim stock As Decimal = CDec(fila("Stock"))
        Dim precio As Decimal = CDec(fila("Precio"))
        Dim codSucursalStock As Long = CLng(fila("CodSucursalStock"))
        Dim tipoMotel As Integer = CInt(fila("TipoMotel"))
        If nombreColumna = "colMas" Then
            If tipoMotel = 3 OrElse tipoMotel = 4 Then
                If stock <= 0 Then
                    MessageBox.Show("No existe stock disponible de este producto.", "Stock", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If
            nuevaCantidad = cantidadActual + 1
        ElseIf nombreColumna = "colMenos" Then
            If cantidadActual <= 0 Then
                Return
            End If
            nuevaCantidad = cantidadActual - 1
        End If
        ' Sends the absolute new quantity, not a difference, together with the row's price, which
        ' may be the price already saved.
        GuardarYActualizarProductoConsumo(
        codProducto,
        nuevaCantidad,
        codSucursalStock,
        precio
   )
    End Sub
    ''' <summary>
    ''' Saves one product's quantity for the stay, then reloads the consumption detail and rebuilds
    ''' the product grid from the remembered category fields. This keeps both grids consistent with
    ''' the server.
    ''' </summary>
    Private Sub GuardarYActualizarProductoConsumo(
    codProducto As Long,
    cantidad As Integer,
    codSucursalStock As Long,
    precio As Decimal)
        Try
            Dim hab As New SentHabitacion.Habitacion()
            hab.GuardarProductoConsumoEstadia(Principal.EmpCodigo, Principal.SucCodigo, _detalleHabitacion.CodEstadia, _detalleHabitacion.CodHabitacion, codSucursalStock, codProducto, cantidad, precio, Principal.UsuCodigo)
            ' Reloading the detail comes before rebuilding the products, because CargarProductos
            ' reads saved quantities from it through BuscarDetalleConsumo.
            CargarDetalleConsumoGuardado()
            CargarProductos(codFamiliaActual, codSucursalStockActual, tipoMotelActual)
            dgvProductos.ClearSelection()
            dgvProductos.CurrentCell = Nothing
            dgvDetalleConsumo.ClearSelection()
            dgvDetalleConsumo.CurrentCell = Nothing
        Catch ex As Exception
            MessageBox.Show("No se pudo guardar la consumición." & vbCrLf & ex.Message, "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sums the Importe of the consumption rows, skipping DBNull; an empty or absent table gives 0.
    ''' The summary is then refreshed so totalGeneral includes it.
    ''' </summary>
    Private Sub RecalcularTotalConsumo()
        totalConsumo = 0
        If dtDetalleConsumo IsNot Nothing Then
            For Each fila As DataRow In dtDetalleConsumo.Rows
                If Not IsDBNull(fila("Importe")) Then totalConsumo += CDec(fila("Importe"))
            Next
        End If
        ActualizarResumen()
    End Sub
    ''' <summary>
    ''' Builds the product grid schema. CodProducto is the primary key, so each product appears at
    ''' most once per loaded category.
    ''' </summary>
    Private Sub MakeTableProductos()
        dtProductosHabitacion = New DataTable("ProductosHabitacion")
        Dim dcCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim dcCodigoBarra As New DataColumn("CodigoBarra", GetType(String))
        Dim dcDescripcion As New DataColumn("Descripcion", GetType(String))
        Dim dcStock As New DataColumn("Stock", GetType(Decimal))
        Dim dcPrecio As New DataColumn("Precio", GetType(Decimal))
        Dim dcCantidad As New DataColumn("Cantidad", GetType(Integer))
        Dim dcCodSucursalStock As New DataColumn("CodSucursalStock", GetType(Long))
        Dim dcTipoMotel As New DataColumn("TipoMotel", GetType(Integer))
        dtProductosHabitacion.Columns.Add(dcCodProducto)
        dtProductosHabitacion.Columns.Add(dcCodigoBarra)
        dtProductosHabitacion.Columns.Add(dcDescripcion)
        dtProductosHabitacion.Columns.Add(dcStock)
        dtProductosHabitacion.Columns.Add(dcPrecio)
        dtProductosHabitacion.Columns.Add(dcCantidad)
        dtProductosHabitacion.Columns.Add(dcCodSucursalStock)
        dtProductosHabitacion.Columns.Add(dcTipoMotel)
        dtProductosHabitacion.PrimaryKey = New DataColumn() {dtProductosHabitacion.Columns("CodProducto")}
    End Sub
End Class
End Namespace
