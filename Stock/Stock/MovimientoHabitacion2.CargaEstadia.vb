' Loads a room's active stay into the movement form, shows it, and prices the room by elapsed time
' with grace windows. On load it requires a room from SetDetalleHabitacion, builds tables and grid
' styles, fills the combos and reads the active stay. That stay is copied into
' `_detalleHabitacion` and into form-level fields such as precioBase, tiempoBase and
' MINUTOS_GRACIA, which every later calculation reads. RecalcularTotalHabitacionPorTiempo turns
' elapsed time into totals using ObtenerPeriodoGraciaActual and CalcularCantidadAdicionales, which
' share one block layout: grace, base time, grace, then repeating cycles of additional time plus
' grace. The `cargandoControles` flag keeps the combo handlers from saving while values are being
' set in code.
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

Namespace Stock
Partial Public Class MovimientoHabitacion2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be called before the form is shown, because the Load handler closes the form when no
    ''' room has been set.
    ''' </summary>
    Public Sub SetDetalleHabitacion(detalle As DetalleHabitacion)
        _detalleHabitacion = detalle
    End Sub

    Private Sub MovimientoHabitacion2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If _detalleHabitacion Is Nothing Then
            MessageBox.Show("No se recibió la habitación.", "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Return
        End If

        ' While this flag is True, the person and vehicle combo handlers return without saving, so
        ' the selections made in code below do not cause partial saves.
        cargandoControles = True

        ' The order matters: the combos must be filled before CargarDatosEstadiaEnPantalla selects
        ' items in them. CargarEstadiaActiva must also run before it, because it sets the prices
        ' and times shown on screen.
        InicializarPantalla()
        MakeTableProductos()
        MakeTableDetalleConsumo()
        MakeTableCobros()
        MakeDataStyleProductos()
        MakeDataStyleDetalleConsumo()
        MakeDataStyleCobros()
        CrearControlesPeriodoGracia()
        CargarDatosHabitacion()
        CargarVehiculos()
        CargarCategorias()
        CargarFormasCobro()
        If Not CargarMonedaYCotizacionPredeterminada() Then
            ' The flag is cleared before closing so no handler is left blocked if events fire
            ' during shutdown.
            cargandoControles = False
            Me.Close()
            Exit Sub
        End If

        If Not CargarEstadiaActiva() Then
            cargandoControles = False
            MessageBox.Show("No se encontró una estadía activa para la habitación.", "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Exit Sub
        End If

        CargarDetalleConsumoGuardado()
        CargarCobrosGuardados()
        CargarDatosEstadiaEnPantalla()
        ' The stay is saved once, after all controls hold their loaded values, instead of once per
        ' programmatic combo change.
        cargandoControles = False
        GuardarDatosEstadia()

        ' The timer ticks once per second, which matches the mm:ss countdown in the grace panel.
        tmrMovimiento.Interval = 1000
        tmrMovimiento.Start()
        QuitarSeleccionDataGridView()
    End Sub

#Region "Inicialización de objetos"

    ''' <summary>
    ''' Builds the grace banner in code and places it in column 2, row 0 of tlpBotones. It starts
    ''' hidden, and ActualizarControlesPeriodoGracia decides when it is shown.
    ''' </summary>
    Private Sub CrearControlesPeriodoGracia()

        pnlGracia = New Panel()
        tlpGracia = New TableLayoutPanel()
        lblGracia = New Label()
        lblGraciaDetalle = New Label()
        btnDesocuparGracia = New Button()

        pnlGracia.Dock = DockStyle.Fill
        pnlGracia.BackColor = Color.FromArgb(255, 249, 230)
        pnlGracia.BorderStyle = BorderStyle.FixedSingle
        pnlGracia.Margin = New Padding(6, 4, 4, 4)
        pnlGracia.Padding = New Padding(10, 5, 10, 5)
        pnlGracia.Visible = False

        tlpGracia.Dock = DockStyle.Fill
        tlpGracia.BackColor = Color.Transparent
        tlpGracia.ColumnCount = 2
        tlpGracia.RowCount = 2
        tlpGracia.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 62.0F))
        tlpGracia.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 38.0F))
        tlpGracia.RowStyles.Add(New RowStyle(SizeType.Percent, 48.0F))
        tlpGracia.RowStyles.Add(New RowStyle(SizeType.Percent, 52.0F))

        lblGracia.Dock = DockStyle.Fill
        lblGracia.Font = New Font("Segoe UI", 9.0F, FontStyle.Bold)
        lblGracia.ForeColor = Color.FromArgb(170, 96, 0)
        lblGracia.TextAlign = ContentAlignment.BottomLeft
        lblGracia.Text = "PERÍODO DE GRACIA"

        lblGraciaDetalle.Dock = DockStyle.Fill
        lblGraciaDetalle.Font = New Font("Segoe UI", 8.0F, FontStyle.Regular)
        lblGraciaDetalle.ForeColor = Color.FromArgb(115, 90, 45)
        lblGraciaDetalle.TextAlign = ContentAlignment.TopLeft
        lblGraciaDetalle.Text = "Puede desocupar sin cargo durante este período."

        btnDesocuparGracia.Dock = DockStyle.Fill
        btnDesocuparGracia.Margin = New Padding(8, 6, 0, 6)
        btnDesocuparGracia.BackColor = Color.FromArgb(214, 51, 60)
        btnDesocuparGracia.ForeColor = Color.White
        btnDesocuparGracia.FlatStyle = FlatStyle.Flat
        btnDesocuparGracia.FlatAppearance.BorderSize = 0
        btnDesocuparGracia.Font = New Font("Segoe UI", 8.5F, FontStyle.Bold)
        btnDesocuparGracia.Text = "DESOCUPAR"
        AddHandler btnDesocuparGracia.Click, AddressOf btnDesocuparGracia_Click

        tlpGracia.Controls.Add(lblGracia, 0, 0)
        tlpGracia.Controls.Add(lblGraciaDetalle, 0, 1)
        tlpGracia.Controls.Add(btnDesocuparGracia, 1, 0)
        ' The button fills the right column across both label rows; during the post-base grace it
        ' is hidden and the labels widen to span both columns.
        tlpGracia.SetRowSpan(btnDesocuparGracia, 2)

        pnlGracia.Controls.Add(tlpGracia)
        tlpBotones.Controls.Add(pnlGracia, 2, 0)
    End Sub

    ''' <summary>
    ''' Resets every price, time and total to zero and disables dormida, ticket and invoice, so the
    ''' summary shows zeros until the stay has been loaded.
    ''' </summary>
    Private Sub InicializarPantalla()
        lblNumeroHabitacion.Text = "-"
        lblHoraEntrada.Text = "-"
        lblHoraActual.Text = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        lblTiempoTranscurrido.Text = "00h 00m"
        lblTarifaBase.Text = "-"
        lblTiempoBase.Text = "-"
        lblPrecioAdicional.Text = "-"
        btnDormida.Enabled = False
        EstablecerEstadoBotonTicket(False)
        EstablecerEstadoBotonFactura(False)
        precioBase = 0D
        precioAplicado = 0D
        tiempoBase = 0
        tiempoAdicional = 0
        precioAdicional = 0D
        precioDormida = 0D
        cantidadAdicionalesActual = 0
        importeAdicionalesActual = 0D
        totalHabitacion = 0D
        totalConsumo = 0D
        totalGeneral = 0D
        txtImporteCobro.Text = "0"
        ActualizarResumen()
    End Sub

    Private Sub EstablecerEstadoBotonTicket(habilitado As Boolean)
        ' Visual styles are turned off so the custom BackColor is actually painted.
        btnTicket.UseVisualStyleBackColor = False
        btnTicket.Enabled = habilitado

        If habilitado Then
            btnTicket.BackColor = COLOR_TICKET
            btnTicket.ForeColor = Color.White
        Else
            btnTicket.BackColor = COLOR_BOTON_DESHABILITADO
            ' When disabled, the ticket button uses light-gray text, while the invoice button
            ' keeps white text.
            btnTicket.ForeColor = Color.LightGray
        End If
    End Sub

    Private Sub EstablecerEstadoBotonFactura(habilitado As Boolean)
        btnFactura.UseVisualStyleBackColor = False
        btnFactura.Enabled = habilitado

        If habilitado Then
            btnFactura.BackColor = COLOR_FACTURA
            btnFactura.ForeColor = Color.White
        Else
            btnFactura.BackColor = COLOR_BOTON_DESHABILITADO
            btnFactura.ForeColor = Color.White
        End If
    End Sub

    Private Sub CargarDatosHabitacion()
        lblNumeroHabitacion.Text = _detalleHabitacion.NumeroHabitacion & " [" & _detalleHabitacion.DesTipoHabitacion & "]"
        Me.Text = "Movimiento Habitación " & _detalleHabitacion.NumeroHabitacion & " - " & _detalleHabitacion.DesTipoHabitacion
    End Sub

    ''' <summary>
    ''' Reads the first row of the active-stay query into `_detalleHabitacion`, then copies pricing
    ''' and timing into the form fields. It returns False when there are no rows or on any error. A
    ''' required column holding DBNull makes its cast throw, which lands in the Catch.
    ''' </summary>
    Private Function CargarEstadiaActiva() As Boolean

        Try
            Dim habitacion As New SentHabitacion.Habitacion
            Dim dtEstadia As DataTable = habitacion.ObtenerEstadiaActiva(Principal.EmpCodigo, Principal.SucCodigo, _detalleHabitacion.CodHabitacion)

            If dtEstadia Is Nothing OrElse dtEstadia.Rows.Count = 0 Then
                Return False
            End If

            Dim rowEstadia = dtEstadia.Rows(0)
            _detalleHabitacion.CodEstadia = CLng(rowEstadia("CODESTADIA"))
            _detalleHabitacion.CodTarifaHabitacion = CLng(rowEstadia("CODTARIFAHABITACION"))
            _detalleHabitacion.CodDiaTarifa = CLng(rowEstadia("CODDIA"))

            If Not IsDBNull(rowEstadia("LINEATARIFA")) Then
                _detalleHabitacion.LineaTarifa = CLng(rowEstadia("LINEATARIFA"))
            End If

            _detalleHabitacion.FechaHoraIngreso = CDate(rowEstadia("FECHAINGRESO"))
            _detalleHabitacion.CantidadPersonas = CInt(rowEstadia("CANTIDADPERSONAS"))

            ' Optional columns are checked with Columns.Contains so a result set without them
            ' still loads. If CODVEHICULOCAJA is absent, the existing value is left unchanged.
            If rowEstadia.Table.Columns.Contains("CODVEHICULOCAJA") Then
                If Not IsDBNull(rowEstadia("CODVEHICULOCAJA")) Then
                    _detalleHabitacion.CodVehiculoCaja = CLng(rowEstadia("CODVEHICULOCAJA"))
                Else
                    _detalleHabitacion.CodVehiculoCaja = 0
                End If
            End If

            If Not IsDBNull(rowEstadia("VEHICULO")) Then
                _detalleHabitacion.Vehiculo = rowEstadia("VEHICULO").ToString().Trim()
            Else
                _detalleHabitacion.Vehiculo = ""
            End If

            _detalleHabitacion.PrecioBaseTarifa = CDec(rowEstadia("PRECIOBASE"))
            _detalleHabitacion.PrecioHabitacion = CDec(rowEstadia("PRECIOAPLICADO"))
            _detalleHabitacion.MinutosContratados = CInt(rowEstadia("TIEMPOBASE"))
            _detalleHabitacion.TiempoAdicional = CInt(rowEstadia("TIEMPOADICIONAL"))

            If rowEstadia.Table.Columns.Contains("TIEMPOGRACIA") AndAlso Not IsDBNull(rowEstadia("TIEMPOGRACIA")) Then
                _detalleHabitacion.TiempoGracia = CInt(rowEstadia("TIEMPOGRACIA"))
            Else
                _detalleHabitacion.TiempoGracia = 0
            End If

            _detalleHabitacion.PrecioAdicional = CDec(rowEstadia("PRECIOADICIONAL"))

            If Not IsDBNull(rowEstadia("PRECIODORMIDA")) Then
                _detalleHabitacion.PrecioDormida = CDec(rowEstadia("PRECIODORMIDA"))
            Else
                _detalleHabitacion.PrecioDormida = 0D
            End If

            ' Dormida and the dormida dates and amounts are reset before reading, so values from
            ' an earlier load never carry over when the column is null.
            _detalleHabitacion.Dormida = False

            If Not IsDBNull(rowEstadia("DORMIDA")) Then
                _detalleHabitacion.Dormida = CBool(rowEstadia("DORMIDA"))
            End If

            _detalleHabitacion.FechaInicioDormida = Nothing
            If rowEstadia.Table.Columns.Contains("FECHAINICIODORMIDA") AndAlso Not IsDBNull(rowEstadia("FECHAINICIODORMIDA")) Then
                _detalleHabitacion.FechaInicioDormida = CDate(rowEstadia("FECHAINICIODORMIDA"))
            End If

            _detalleHabitacion.FechaFinDormida = Nothing
            If rowEstadia.Table.Columns.Contains("FECHAFINDORMIDA") AndAlso Not IsDBNull(rowEstadia("FECHAFINDORMIDA")) Then
                _detalleHabitacion.FechaFinDormida = CDate(rowEstadia("FECHAFINDORMIDA"))
            End If

            _detalleHabitacion.PrecioDormidaAplicado = 0D
            If rowEstadia.Table.Columns.Contains("PRECIODORMIDAAPLICADO") AndAlso Not IsDBNull(rowEstadia("PRECIODORMIDAAPLICADO")) Then
                _detalleHabitacion.PrecioDormidaAplicado = CDec(rowEstadia("PRECIODORMIDAAPLICADO"))
            End If

            _detalleHabitacion.ImportePrevioDormida = 0D
            If rowEstadia.Table.Columns.Contains("IMPORTEPREVIODORMIDA") AndAlso Not IsDBNull(rowEstadia("IMPORTEPREVIODORMIDA")) Then
                _detalleHabitacion.ImportePrevioDormida = CDec(rowEstadia("IMPORTEPREVIODORMIDA"))
            End If

            precioBase = _detalleHabitacion.PrecioBaseTarifa
            precioAplicado = _detalleHabitacion.PrecioHabitacion
            tiempoBase = _detalleHabitacion.MinutosContratados
            tiempoAdicional = _detalleHabitacion.TiempoAdicional
            ' The grace minutes come from the stay's tariff, so MINUTOS_GRACIA changes per room
            ' despite its constant-style name.
            MINUTOS_GRACIA = _detalleHabitacion.TiempoGracia
            precioAdicional = _detalleHabitacion.PrecioAdicional
            precioDormida = _detalleHabitacion.PrecioDormida

            Return True

        Catch ex As Exception
            MessageBox.Show("Error al consultar la estadía." & vbCrLf & ex.Message, "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Private Sub CargarDatosEstadiaEnPantalla()
        If _detalleHabitacion.FechaHoraIngreso.HasValue Then
            lblHoraEntrada.Text = _detalleHabitacion.FechaHoraIngreso.Value.ToString("dd/MM/yyyy HH:mm:ss")
        Else
            lblHoraEntrada.Text = "-"
        End If

        lblHoraActual.Text = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        lblTarifaBase.Text = FormatearImporte(precioBase) & " Gs."
        lblTiempoBase.Text = tiempoBase.ToString() & " min."
        lblAdicionalTexto.Text = "Adicional de " & tiempoAdicional.ToString() & " min.:"
        lblPrecioAdicional.Text = FormatearImporte(precioAdicional) & " Gs."

        ' A missing or non-positive person count is shown as 2. A count of 4 matches the "+3"
        ' item, which mirrors ObtenerCantidadPersonas mapping "+3" back to 4.
        Dim cantidadPersonas = _detalleHabitacion.CantidadPersonas
        If cantidadPersonas <= 0 Then cantidadPersonas = 2
        Dim seleccionado = False

        For i = 0 To cmbPersonas.Items.Count - 1
            Dim textoItem = cmbPersonas.Items(i).ToString().Trim()
            If textoItem = cantidadPersonas.ToString() OrElse (cantidadPersonas = 4 AndAlso textoItem = "+3") Then
                cmbPersonas.SelectedIndex = i
                seleccionado = True
                Exit For
            End If
        Next

        If Not seleccionado AndAlso cmbPersonas.Items.Count > 0 Then
            ' Falls back to the second item (or the only one) when no item's text matches the saved count.
            cmbPersonas.SelectedIndex = Math.Min(1, cmbPersonas.Items.Count - 1)
        End If

        ' Selecting by value depends on cmbVehiculo having been bound by CargarVehiculos.
        ' Otherwise the first item is selected, which assumes the list is not empty.
        If _detalleHabitacion.CodVehiculoCaja > 0 Then
            cmbVehiculo.SelectedValue = _detalleHabitacion.CodVehiculoCaja
        Else
            cmbVehiculo.SelectedIndex = 0
        End If

        ' The elapsed time is refreshed first so the dormida state is drawn against current
        ' totals.
        ActualizarTiempoHabitacion()
        ActualizarEstadoDormida(True)
    End Sub

    ''' <summary>
    ''' The check includes its boundary: with 10 grace minutes, exactly 600.0 seconds still counts
    ''' as grace.
    ''' </summary>
    Private Function EstaEnPeriodoGracia(tiempo As TimeSpan) As Boolean
        Return tiempo.TotalSeconds <= (MINUTOS_GRACIA * 60)
    End Function

    ''' <summary>
    ''' Shows or hides the grace banner and switches the charge controls. During the initial grace,
    ''' ticket, invoice and the charge group are disabled and only DESOCUPAR is offered. During the
    ''' grace after base time, invoicing and charging stay available. Outside grace, the banner is
    ''' hidden and the ticket state is left to ActualizarEstadoBotonTicket.
    ''' </summary>
    Private Sub ActualizarControlesPeriodoGracia(tiempo As TimeSpan)
        Dim esGraciaInicial As Boolean = False
        Dim segundosRestantes As Integer = 0
        Dim hayPeriodoGracia As Boolean = ObtenerPeriodoGraciaActual(tiempo, esGraciaInicial, segundosRestantes)

        If Not hayPeriodoGracia Then
            pnlGracia.Visible = False
            btnDesocuparGracia.Visible = False
            EstablecerEstadoBotonFactura(True)
            grpCobro.Enabled = True
            ActualizarEstadoBotonTicket()
            Exit Sub
        End If

        If segundosRestantes < 0 Then segundosRestantes = 0
        ' Splits the remaining seconds into a countdown, e.g. 400 seconds becomes 06:40.
        Dim minutos As Integer = segundosRestantes \ 60
        Dim segundos As Integer = segundosRestantes Mod 60

        pnlGracia.Visible = True

        If esGraciaInicial Then
            lblGracia.Text = "PERÍODO DE GRACIA  ·  " & minutos.ToString("00") & ":" & segundos.ToString("00")
            lblGraciaDetalle.Text = "Puede desocupar la habitación sin cargo."
            btnDesocuparGracia.Visible = True
            btnDesocuparGracia.Enabled = True
            tlpGracia.SetColumnSpan(lblGracia, 1)
            tlpGracia.SetColumnSpan(lblGraciaDetalle, 1)
            EstablecerEstadoBotonTicket(False)
            EstablecerEstadoBotonFactura(False)
            grpCobro.Enabled = False
        Else
            lblGracia.Text = "GRACIA PARA SOLICITAR CUENTA  ·  " & minutos.ToString("00") & ":" & segundos.ToString("00")
            lblGraciaDetalle.Text = "Puede solicitar su cuenta antes del próximo adicional."
            btnDesocuparGracia.Visible = False
            tlpGracia.SetColumnSpan(lblGracia, 2)
            tlpGracia.SetColumnSpan(lblGraciaDetalle, 2)
            EstablecerEstadoBotonFactura(True)
            grpCobro.Enabled = True
            ActualizarEstadoBotonTicket()
        End If
    End Sub

    Private Sub cmbPersonas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPersonas.SelectedIndexChanged
        If cargandoControles Then Exit Sub
        GuardarDatosEstadia()
    End Sub

    Private Sub cmbVehiculo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbVehiculo.SelectedIndexChanged
        If cargandoControles Then Exit Sub
        GuardarDatosEstadia()
    End Sub

    ''' <summary>
    ''' "+3" maps to 4. Integer.TryParse sets the value to 0 on failure, so unparsable text falls
    ''' through to the non-positive check and becomes 2.
    ''' </summary>
    Private Function ObtenerCantidadPersonas() As Integer
        If cmbPersonas.SelectedItem Is Nothing Then Return 2

        Dim cantidadActual = cmbPersonas.SelectedItem.ToString().Trim()

        If cantidadActual = "+3" Then Return 4

        Dim cantidadPersonas = 2
        Integer.TryParse(cantidadActual, cantidadPersonas)

        If cantidadPersonas <= 0 Then cantidadPersonas = 2

        Return cantidadPersonas
    End Function

    ''' <summary>
    ''' One or two people pay the base price, three pay one and a half times it, and more than three
    ''' pay double. With a base of 100000: 3 people gives 150000 and 4 gives 200000. Zero or
    ''' negative counts fall to Case Else and pay the base price.
    ''' </summary>
    Private Function CalcularPrecioPorPersonas(cantidadPersonas As Integer) As Decimal
        If precioBase <= 0D Then Return 0D

        Select Case cantidadPersonas
            Case 1, 2
                Return precioBase
            Case 3
                Return (precioBase / 2D) * 3D
            Case Is > 3
                Return precioBase * 2D
            Case Else
                Return precioBase
        End Select
    End Function

    ''' <summary>
    ''' Counts additional blocks after the initial grace, the base time and a second grace have
    ''' passed. Each later block is one additional period plus one grace. Example with grace 10,
    ''' base 120 and additional 60 minutes: the first block ends at 8400 s, so 8401 s gives 1 and
    ''' 12601 s gives 2.
    ''' </summary>
    Private Function CalcularCantidadAdicionales(tiempo As TimeSpan) As Integer
        If tiempoBase <= 0 Then Return 0
        If tiempoAdicional <= 0 Then Return 0

        Dim totalSegundos As Long = CLng(Math.Floor(tiempo.TotalSeconds))
        Dim segundosGracia As Long = CLng(MINUTOS_GRACIA) * 60
        Dim segundosBase As Long = CLng(tiempoBase) * 60
        Dim segundosAdicional As Long = CLng(tiempoAdicional) * 60
        Dim segundosPrimerBloqueAdicional As Long = segundosGracia + segundosBase + segundosGracia

        If totalSegundos <= segundosPrimerBloqueAdicional Then Return 0

        Dim segundosPorBloqueAdicional As Long = segundosAdicional + segundosGracia
        ' Subtracting 1 keeps each boundary inside the earlier block. At exactly 12600 s, (4199 /
        ' 4200) floors to 0, so the count is still 1.
        Dim segundosDespuesPrimerAdicional As Long = totalSegundos - segundosPrimerBloqueAdicional - 1
        Dim cantidadAdicionales As Integer = 1 + CInt(Math.Floor(segundosDespuesPrimerAdicional / segundosPorBloqueAdicional))

        Return cantidadAdicionales
    End Function

    ''' <summary>
    ''' Recomputes totalHabitacion from the time since check-in. A missing entry time or a negative
    ''' elapsed time gives 0. Dormida stays are priced by RecalcularTotalDormida and skip the grace
    ''' banner. Otherwise the banner is refreshed before pricing.
    ''' </summary>
    Private Sub RecalcularTotalHabitacionPorTiempo()
        cantidadAdicionalesActual = 0
        importeAdicionalesActual = 0D

        If _detalleHabitacion Is Nothing OrElse Not _detalleHabitacion.FechaHoraIngreso.HasValue Then
            totalHabitacion = 0D
            ActualizarResumen()
            Exit Sub
        End If

        Dim fechaActual = DateTime.Now
        Dim tiempo = fechaActual.Subtract(_detalleHabitacion.FechaHoraIngreso.Value)

        If tiempo.TotalSeconds < 0 Then
            totalHabitacion = 0D
            ActualizarResumen()
            Exit Sub
        End If

        If _detalleHabitacion.Dormida Then
            RecalcularTotalDormida(fechaActual)
            ActualizarResumen()
            Exit Sub
        End If

        ActualizarControlesPeriodoGracia(tiempo)

        ' Inside the initial grace the room is free. After that, even with zero additionals, the
        ' total is at least precioAplicado. For example, at 8000 s with the sample tariff the
        ' total is precioAplicado plus 0.
        If EstaEnPeriodoGracia(tiempo) Then
            totalHabitacion = 0D
            ActualizarResumen()
            Exit Sub
        End If

        If EstaEnPeriodoGraciaInicial(tiempo) Then
            cantidadAdicionalesActual = 0
            importeAdicionalesActual = 0D
            totalHabitacion = 0D
            ActualizarResumen()
            Exit Sub
        End If

        ' The additionals are priced linearly, e.g. 2 blocks at 30000 each adds 60000 to
        ' precioAplicado.
        cantidadAdicionalesActual = CalcularCantidadAdicionales(tiempo)
        importeAdicionalesActual = cantidadAdicionalesActual * precioAdicional
        totalHabitacion = precioAplicado + importeAdicionalesActual

        ActualizarResumen()
    End Sub

    Private Function EstaEnPeriodoGraciaInicial(tiempo As TimeSpan) As Boolean
        Return tiempo.TotalSeconds <= (MINUTOS_GRACIA * 60)
    End Function

    ''' <summary>
    ''' Reports whether the elapsed time falls in a grace window and how many seconds remain, using
    ''' the same layout as CalcularCantidadAdicionales. The initial grace sets esGraciaInicial. The
    ''' grace right after base time and the grace at the end of each additional cycle leave it
    ''' False. With no base time it always returns False.
    ''' </summary>
    Private Function ObtenerPeriodoGraciaActual(tiempo As TimeSpan, ByRef esGraciaInicial As Boolean, ByRef segundosRestantes As Integer) As Boolean
        esGraciaInicial = False
        segundosRestantes = 0

        If tiempoBase <= 0 Then Return False

        Dim totalSegundos As Long = CLng(Math.Floor(tiempo.TotalSeconds))
        Dim segundosGracia As Long = CLng(MINUTOS_GRACIA) * 60
        Dim segundosBase As Long = CLng(tiempoBase) * 60
        Dim segundosAdicional As Long = CLng(tiempoAdicional) * 60

        If totalSegundos <= segundosGracia Then
            esGraciaInicial = True
            segundosRestantes = CInt(segundosGracia - totalSegundos)
            Return True
        End If

        ' Between the end of the initial grace and the end of base time there is no grace. With
        ' the sample tariff this covers 601 s through 7800 s.
        Dim finTiempoBase As Long = segundosGracia + segundosBase
        If totalSegundos <= finTiempoBase Then Return False

        Dim finGraciaInicial As Long = finTiempoBase + segundosGracia
        If totalSegundos <= finGraciaInicial Then
            segundosRestantes = CInt(finGraciaInicial - totalSegundos)
            Return True
        End If

        If segundosAdicional <= 0 Then Return False

        Dim segundosCiclo As Long = segundosAdicional + segundosGracia
        Dim segundosDespuesPrimerBase As Long = totalSegundos - finGraciaInicial
        ' The position inside a cycle uses the same minus-one offset as the additional count, so
        ' each grace window ends exactly where a new additional starts. Example: 12100 s gives
        ' 3700 s past 8400, which is position 3699 in a 4200 s cycle. That is at least 3600, so
        ' 501 seconds remain.
        Dim segundosEnCiclo As Long = (segundosDespuesPrimerBase - 1) Mod segundosCiclo

        ' The first segundosAdicional seconds of each cycle are chargeable time. Only the last
        ' segundosGracia seconds of the cycle count as grace.
        If segundosEnCiclo < segundosAdicional Then Return False

        segundosRestantes = CInt(segundosCiclo - segundosEnCiclo)
        Return True
    End Function

#End Region

End Class
End Namespace
