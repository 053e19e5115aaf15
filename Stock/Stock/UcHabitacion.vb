' Shows one room as a coloured tile. Setting Detalle is the entry point: it copies the grace
' minutes, then CargarDatos maps the room's state code to EstadoHabitacion and keeps the entry
' time. ActualizarApariencia and ActualizarInformacion then read that shared state to paint
' colours and fill the texts. Free rooms are tinted by IndiceColorTipo, which blends a dark green
' toward a pastel. For occupied rooms, ActualizarTiempo shows the time since entry and the extra
' billable time, worked out from grace periods and repeating extra cycles. Clicks on the inner
' labels and panels are raised again as the control's own Click.
Namespace Stock
Partial Public Class UcHabitacion
    ''' <summary>
    ''' Grace period in minutes, copied from Detalle.TiempoGracia whenever a non-null detail is
    ''' assigned; ActualizarTiempo multiplies it by 60 to get seconds.
    ''' </summary>
    Private MINUTOS_GRACIA As Integer = 0
    Private _detalle As DetalleHabitacion
    ''' <summary>
    ''' Only CargarDatos sets this state; the appearance and information methods read it.
    ''' </summary>
    Private _estado As EstadoHabitacion
    ''' <summary>
    ''' Holds the entry time only while the room is Ocupada; CargarDatos clears it first, so other
    ''' states never keep a stale time.
    ''' </summary>
    Private _fechaHoraIngreso As Date?
    ''' <summary>
    ''' Shade step for free rooms; 0 gives the strongest green and higher values give lighter tints
    ''' (see ObtenerFactorColorTipo).
    ''' </summary>
    Private _indiceColorTipo As Integer = 0

    Public Enum EstadoHabitacion
        Libre
        Ocupada
        PendienteLimpieza
        Limpieza
        Mantenimiento
    End Enum

    ''' <summary>
    ''' Assigning Nothing stores it but leaves the tile showing the previous room, because the
    ''' refresh runs only for a non-null detail.
    ''' </summary>
    Public Property Detalle As DetalleHabitacion
        Get
            Return _detalle
        End Get
        Set(value As DetalleHabitacion)
            _detalle = value

            If value IsNot Nothing Then
                ' Grace must be copied before CargarDatos, because CargarDatos can reach
                ' ActualizarTiempo, which uses it.
                MINUTOS_GRACIA = value.TiempoGracia
                CargarDatos()
            End If
        End Set
    End Property

    Public ReadOnly Property Estado As EstadoHabitacion
        Get
            Return _estado
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when no detail is loaded, so callers can group tiles without checking for Nothing.
    ''' </summary>
    Public ReadOnly Property CodTipoHabitacion As Long
        Get
            If _detalle Is Nothing Then
                Return 0
            Else
                Return _detalle.CodTipoHabitacion
            End If
        End Get
    End Property

    Public ReadOnly Property CodigoTipoHabitacion As String
        Get
            If _detalle Is Nothing Then
                Return ""
            Else
                Return _detalle.TipoHabitacion
            End If
        End Get
    End Property

    Public ReadOnly Property DescripcionTipoHabitacion As String
        Get
            If _detalle Is Nothing Then
                Return ""
            Else
                Return _detalle.DesTipoHabitacion
            End If
        End Get
    End Property

    ''' <summary>
    ''' Negative values are clamped to 0. The tile is repainted only when a detail exists, and the
    ''' index only changes how the Libre state looks.
    ''' </summary>
    Public Property IndiceColorTipo As Integer
        Get
            Return _indiceColorTipo
        End Get
        Set(value As Integer)
            If value < 0 Then value = 0
            _indiceColorTipo = value

            If _detalle IsNot Nothing Then
                ActualizarApariencia()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Prefers the description and falls back to the type code when the description is blank after
    ''' trimming, so the state texts always have some type label when data exists.
    ''' </summary>
    Private Function ObtenerNombreTipoHabitacion() As String
        If _detalle Is Nothing Then
            Return ""
        End If

        Dim tipo As String =
            _detalle.DesTipoHabitacion.ToString().Trim()

        If tipo = "" Then
            tipo =
                _detalle.TipoHabitacion.ToString().Trim()
        End If

        Return tipo
    End Function

    ''' <summary>
    ''' Sets the number, state and entry time, then repaints; the appearance has to be set before
    ''' the information, since both read _estado.
    ''' </summary>
    Private Sub CargarDatos()
        If Detalle Is Nothing Then Exit Sub

        lblNumero.Text = Detalle.NumeroHabitacion

        _fechaHoraIngreso = Nothing

        ' The code is trimmed and upper-cased before matching, so " ocu " is treated as Ocupada.
        Select Case Detalle.EstadoHabitacion.ToString().Trim().ToUpper()
            Case "LIB"
                _estado = EstadoHabitacion.Libre

            Case "OCU"
                _estado = EstadoHabitacion.Ocupada
                _fechaHoraIngreso =
                    Detalle.FechaHoraIngreso

            Case "PEL"
                _estado = EstadoHabitacion.PendienteLimpieza

            Case "LIM"
                _estado = EstadoHabitacion.Limpieza

            Case "MAN"
                _estado = EstadoHabitacion.Mantenimiento

            ' Any unrecognised or empty code is shown as Mantenimiento, that is, out of service.
            Case Else
                _estado = EstadoHabitacion.Mantenimiento
        End Select

        ActualizarApariencia()
        ActualizarInformacion()
    End Sub

    ''' <summary>
    ''' Computes 1 - 0.55^index, capped at 0.9. Index 0 gives 0, index 1 gives 0.45, index 2 gives
    ''' 0.6975, index 3 gives 0.833625, and index 4 would give about 0.908, so every index from 4 up
    ''' gets 0.9.
    ''' </summary>
    Private Function ObtenerFactorColorTipo() As Double
        Dim factor As Double

        factor =
            1R - System.Math.Pow(
            0.55R,
            _indiceColorTipo)

        If factor > 0.9R Then
            factor = 0.9R
        End If

        Return factor
    End Function

    ''' <summary>
    ''' Blends each channel linearly from colorInicial toward colorFinal, with factor clamped to
    ''' 0..1; the Double result is rounded when it is stored in the Integer channel.
    ''' </summary>
    Private Function MezclarColor(colorInicial As Color,
                                  colorFinal As Color,
                                  factor As Double) As Color
        Dim rojo As Integer
        Dim verde As Integer
        Dim azul As Integer

        If factor < 0R Then
            factor = 0R
        End If

        If factor > 1R Then
            factor = 1R
        End If

        rojo =
            colorInicial.R +
            CByte(colorFinal.R - colorInicial.R) * factor

        verde =
            colorInicial.G +
            CByte(colorFinal.G - colorInicial.G) * factor

        azul =
            colorInicial.B +
            CByte(colorFinal.B - colorInicial.B) * factor

        ' Only RGB is passed, so the result is fully opaque.
        Return Color.FromArgb(
            rojo,
            verde,
            azul)
    End Function

    ''' <summary>
    ''' Worked example: index 1 gives factor 0.45, so red is 25 + 213 × 0.45 = 120.85 → 121, green
    ''' is 145 + 104 × 0.45 = 191.8 → 192, and blue is 75 + 159 × 0.45 = 146.55 → 147.
    ''' </summary>
    Private Function ObtenerColorTipo() As Color
        Dim colorBase As Color =
            Color.FromArgb(25, 145, 75)

        Dim colorPastel As Color =
            Color.FromArgb(238, 249, 234)

        Return MezclarColor(
            colorBase,
            colorPastel,
            ObtenerFactorColorTipo())
    End Function

    ''' <summary>
    ''' Hands off to one painter per state; every painter sets the same group of colours and texts,
    ''' so a state change leaves nothing from the previous look.
    ''' </summary>
    Private Sub ActualizarApariencia()
        Dim tipo As String =
            ObtenerNombreTipoHabitacion()

        Select Case _estado
            Case EstadoHabitacion.Libre
                AplicarAparienciaLibre(tipo)

            Case EstadoHabitacion.Ocupada
                AplicarAparienciaOcupada(tipo)

            Case EstadoHabitacion.PendienteLimpieza
                AplicarAparienciaPendienteLimpieza(tipo)

            Case EstadoHabitacion.Limpieza
                AplicarAparienciaLimpieza(tipo)

            Case EstadoHabitacion.Mantenimiento
                AplicarAparienciaMantenimiento(tipo)
        End Select
    End Sub

    Private Sub AplicarAparienciaPendienteLimpieza(tipo As String)
        BackColor = Color.FromArgb(255, 244, 214)
        pnlBarraSuperior.BackColor = Color.FromArgb(232, 154, 35)

        lblNumero.ForeColor = Color.FromArgb(145, 88, 10)
        lblEstado.ForeColor = Color.FromArgb(145, 88, 10)
        lblInformacion.ForeColor = Color.FromArgb(135, 95, 35)
        pnlSeparador.BackColor = Color.FromArgb(245, 207, 135)
        lblIndicador.BackColor = Color.FromArgb(255, 224, 155)
        lblIndicador.ForeColor = Color.FromArgb(145, 88, 10)
        lblIndicador.Text = "PENDIENTE"
        lblEstado.Text = "Pendiente de limpieza - " & tipo
    End Sub

    ''' <summary>
    ''' The only painter that uses the type shade; the top bar, indicator and separator are blended
    ''' with the same factor as the background, so they lighten together.
    ''' </summary>
    Private Sub AplicarAparienciaLibre(tipo As String)
        Dim factor As Double =
            ObtenerFactorColorTipo()

        Dim colorTipo As Color =
            ObtenerColorTipo()

        BackColor = colorTipo

        pnlBarraSuperior.BackColor =
            MezclarColor(
                Color.FromArgb(12, 100, 45),
                Color.FromArgb(105, 185, 105),
                factor)

        ' At index 0 the background is the dark base green, so the text is white; lighter tints
        ' switch to dark green text to keep it readable.
        If _indiceColorTipo = 0 Then
            lblNumero.ForeColor = Color.White
            lblEstado.ForeColor = Color.White
            lblInformacion.ForeColor = Color.White

            lblIndicador.BackColor = Color.FromArgb(15, 115, 55)
            lblIndicador.ForeColor = Color.White

            pnlSeparador.BackColor =
                Color.FromArgb(110, 195, 135)
        Else
            lblNumero.ForeColor = Color.FromArgb(15, 100, 38)
            lblEstado.ForeColor = Color.FromArgb(15, 100, 38)
            lblInformacion.ForeColor = Color.FromArgb(50, 95, 55)

            lblIndicador.BackColor =
                MezclarColor(
                    Color.FromArgb(145, 210, 150),
                    Color.FromArgb(225, 243, 220),
                    factor)

            lblIndicador.ForeColor =
                Color.FromArgb(15, 100, 38)

            pnlSeparador.BackColor =
                MezclarColor(
                    Color.FromArgb(145, 205, 150),
                    Color.FromArgb(210, 230, 205),
                    factor)
        End If

        lblIndicador.Text = "LIBRE"
        lblEstado.Text = "Libre " & tipo
    End Sub

    Private Sub AplicarAparienciaOcupada(tipo As String)
        BackColor = Color.FromArgb(245, 82, 82)
        pnlBarraSuperior.BackColor = Color.FromArgb(190, 42, 42)

        lblNumero.ForeColor = Color.White
        lblEstado.ForeColor = Color.White
        lblInformacion.ForeColor = Color.White
        pnlSeparador.BackColor = Color.FromArgb(255, 150, 150)
        lblIndicador.BackColor = Color.FromArgb(205, 50, 50)
        lblIndicador.ForeColor = Color.White
        lblIndicador.Text = "OCUPADA"
        lblEstado.Text = "Ocupada - " & tipo
    End Sub

    Private Sub AplicarAparienciaLimpieza(tipo As String)
        BackColor = Color.FromArgb(226, 239, 252)
        pnlBarraSuperior.BackColor = Color.FromArgb(55, 135, 215)

        lblNumero.ForeColor = Color.FromArgb(35, 105, 180)
        lblEstado.ForeColor = Color.FromArgb(35, 105, 180)
        lblInformacion.ForeColor = Color.FromArgb(65, 105, 150)
        pnlSeparador.BackColor = Color.FromArgb(190, 215, 240)
        lblIndicador.BackColor = Color.FromArgb(207, 228, 249)
        lblIndicador.ForeColor = Color.FromArgb(35, 105, 180)
        lblIndicador.Text = "LIMPIEZA"
        lblEstado.Text = "Limpieza - " & tipo
    End Sub

    Private Sub AplicarAparienciaMantenimiento(tipo As String)
        BackColor = Color.FromArgb(238, 240, 243)
        pnlBarraSuperior.BackColor = Color.FromArgb(125, 130, 138)

        lblNumero.ForeColor = Color.FromArgb(75, 80, 88)
        lblEstado.ForeColor = Color.FromArgb(75, 80, 88)
        lblInformacion.ForeColor = Color.FromArgb(95, 100, 108)
        pnlSeparador.BackColor = Color.FromArgb(210, 214, 220)
        lblIndicador.BackColor = Color.FromArgb(220, 223, 228)
        lblIndicador.ForeColor = Color.FromArgb(75, 80, 88)
        lblIndicador.Text = "MANT."
        lblEstado.Text = "Mantenimiento - " & tipo
    End Sub

    ''' <summary>
    ''' The visibility of the extra-time label is reset first; only the Ocupada branch can turn it
    ''' back on, through ActualizarTiempo.
    ''' </summary>
    Private Sub ActualizarInformacion()
        Dim tipo As String =
            ObtenerNombreTipoHabitacion()

        lblTiempoAdicional.Visible = False

        Select Case _estado
            Case EstadoHabitacion.Libre
                lblInformacion.Text = tipo

            Case EstadoHabitacion.PendienteLimpieza
                lblInformacion.Text =
                    tipo & " · Esperando limpieza"

            Case EstadoHabitacion.Limpieza
                lblInformacion.Text =
                    tipo & " · En proceso"

            Case EstadoHabitacion.Mantenimiento
                lblInformacion.Text =
                    tipo & " · Fuera de servicio"

            Case EstadoHabitacion.Ocupada
                ActualizarTiempo()
        End Select
    End Sub

    ''' <summary>
    ''' Public and reads Date.Now on each call, so calling it again refreshes the elapsed and extra
    ''' time; it does nothing unless the room is occupied.
    ''' </summary>
    Public Sub ActualizarTiempo()
        If _estado <> EstadoHabitacion.Ocupada Then Exit Sub
        ' An occupied room with no entry time shows only the type name and no counter.
        If Not _fechaHoraIngreso.HasValue Then
            lblInformacion.Text = ObtenerNombreTipoHabitacion()
            lblTiempoAdicional.Visible = False
            lblTiempoAdicional.Text = "Adicional: 00:00:00"
            Exit Sub
        End If

        Dim tiempo As TimeSpan =
            Date.Now.Subtract(_fechaHoraIngreso.Value)

        ' An entry time in the future shows 00:00 h instead of a negative duration.
        If tiempo.TotalSeconds < 0 Then
            lblInformacion.Text =
                "Ingreso " &
                _fechaHoraIngreso.Value.ToString("HH:mm") &
                "  ·  00:00 h"

            lblTiempoAdicional.Text =
                "Adicional: 00:00:00"

            Exit Sub
        End If

        ' The hours are floored from TotalHours, so stays of a day or more show as, for example,
        ' 26:05 h, while Minutes is only the 0–59 part.
        Dim horasTranscurridas As Integer =
            CInt(Math.Floor(tiempo.TotalHours))

        lblInformacion.Text =
            "Ingreso " &
            _fechaHoraIngreso.Value.ToString("HH:mm") &
            "  ·  " &
            horasTranscurridas.ToString("00") &
            ":" &
            tiempo.Minutes.ToString("00") &
            " h"

        ' Without a detail, the grace, contracted and extra minutes cannot be read, so the extra
        ' counter stays at zero.
        If _detalle Is Nothing Then
            lblTiempoAdicional.Text = "Adicional: 00:00:00"
            Exit Sub
        End If

        Dim segundosTranscurridos As Long =
            CLng(Math.Floor(tiempo.TotalSeconds))

        ' Multiplied by a Long literal so the seconds are worked out in Long arithmetic.
        Dim segundosGracia As Long =
            MINUTOS_GRACIA * 60L

        Dim segundosTiempoContratado As Long =
            _detalle.MinutosContratados * 60L

        Dim segundosTiempoAdicionalCliente As Long =
            _detalle.TiempoAdicional * 60L

        ' Si el tipo no cobra adicional por tiempo o no está configurado,
        ' el extra queda en 00:00:00.
        If segundosTiempoContratado <= 0 OrElse
           segundosTiempoAdicionalCliente <= 0 Then

            lblTiempoAdicional.Visible = False
            lblTiempoAdicional.Text = "Adicional: 00:00:00"
            Exit Sub
        End If

        ' La gracia aparece antes y después del tiempo contratado:
        ' Gracia + TiempoContratado + Gracia
        Dim segundosLimiteConGraciaAmbosLados As Long =
            segundosGracia +
            segundosTiempoContratado +
            segundosGracia

        ' Si todavía está dentro del tiempo contratado + gracias,
        ' el extra sigue en 00:00:00.
        If segundosTranscurridos <= segundosLimiteConGraciaAmbosLados Then
            ' Worked example: with grace 10, contracted 60 and extra 30 minutes, the limit is 600
            ' + 3600 + 600 = 4800 s, so up to 80 minutes after entry nothing is added.
            lblTiempoAdicional.Visible = False
            lblTiempoAdicional.Text = "Adicional: 00:00:00"
            Exit Sub
        End If

        lblTiempoAdicional.Visible = True

        ' Cuando termina el tiempo contratado más la gracia posterior,
        ' aparece lo que quede del ciclo completo:
        ' Gracia + TiempoAdicionalDelCliente.
        Dim segundosDentroDelCicloAdicional As Long =
            segundosTranscurridos -
            segundosLimiteConGraciaAmbosLados

        ' Each cycle is the extra block followed by a grace block; the earlier check that the
        ' extra minutes are positive keeps this divisor above zero when grace is not negative.
        Dim segundosDuracionCiclo As Long =
            segundosTiempoAdicionalCliente +
            segundosGracia

        Dim ciclosCompletos As Long =
            segundosDentroDelCicloAdicional \
            segundosDuracionCiclo

        Dim segundosDentroCicloActual As Long =
            segundosDentroDelCicloAdicional Mod
            segundosDuracionCiclo

        ' Every completed cycle adds its whole extra block; the grace part of a cycle never
        ' counts.
        Dim segundosAdicionales As Long =
            ciclosCompletos * segundosTiempoAdicionalCliente

        ' Durante la gracia posterior no cuenta como tiempo adicional.
        If segundosDentroCicloActual <=
           segundosTiempoAdicionalCliente Then

            ' Example with the numbers above: at 6000 s elapsed, 1200 s are past the limit, so the
            ' cycle count is 0, 1200 ≤ 1800, and the label shows 00:20:00. At 7000 s, 2200 > 1800,
            ' so it stays at 00:30:00 during grace. At 7500 s, one full cycle plus 300 s gives
            ' 00:35:00.
            segundosAdicionales +=
                segundosDentroCicloActual
        Else
            segundosAdicionales +=
                segundosTiempoAdicionalCliente
        End If

        Dim tiempoAdicional As TimeSpan =
            TimeSpan.FromSeconds(segundosAdicionales)

        ' The hours are floored from TotalHours so that an extra time above 24 hours is not
        ' wrapped.
        Dim horasAdicionales As Integer =
            CInt(Math.Floor(tiempoAdicional.TotalHours))

        lblTiempoAdicional.Text =
            "Adicional: " &
            horasAdicionales.ToString("00") &
            ":" &
            tiempoAdicional.Minutes.ToString("00") &
            ":" &
            tiempoAdicional.Seconds.ToString("00")
    End Sub

    ' Esto se hace para que cuando se haga click en cualquier parte del UserControl nos devuelva el control
    Private Sub UcHabitacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Asignamos el mismo evento Click a los componentes visibles
        AddHandler lblNumero.Click, AddressOf Control_Click
        ' Child controls take the mouse clicks over them, so each one is wired to the same handler
        ' that raises the control's own Click.
        AddHandler lblEstado.Click, AddressOf Control_Click
        AddHandler lblInformacion.Click, AddressOf Control_Click
        AddHandler lblIndicador.Click, AddressOf Control_Click
        AddHandler pnlBarraSuperior.Click, AddressOf Control_Click
        AddHandler pnlSeparador.Click, AddressOf Control_Click
    End Sub

    ' Maneja el clic en cualquier control y dispara el evento Click del UserControl
    Private Sub Control_Click(sender As Object, e As EventArgs)
        ' Raises the UserControl's Click with the child's event args, so subscribers see the tile
        ' itself rather than the inner label or panel.
        Me.OnClick(e)
    End Sub

    Private Sub lblEstado_Click(sender As Object, e As EventArgs) Handles lblEstado.Click

    End Sub
End Class
End Namespace
