' Shows a live board of rooms for the current Principal company and branch, with one card control
' per room code kept in a dictionary that mirrors the flow panel. Each reload runs the query on a
' background task, turns each row into a detail object and reconciles the cards by adding,
' updating or disposing them, then recounts and refilters. On load the form first resolves an
' active apertura for the session, loads the rooms, and then starts its timers. A server timer
' repeats the reload, a clock timer refreshes occupied cards, and a webhook timer restarts a
' background worker. Clicking a card branches on its state code: a free room can be occupied, an
' occupied one opens the movement dialog, and the other states only show a message.
Imports System.ComponentModel
Imports SentHabitacion
Imports SentCierreCaja
Imports SentVentas

Namespace Stock
Partial Public Class FrmHabitaciones

    ''' <summary>
    ''' Used only by CargarCajaTrabajo to list the active aperturas.
    ''' </summary>
    Private oCierreCaja As New CierreCaja
    ''' <summary>
    ''' Keyed by CodHabitacion so a reload reuses the same control instead of rebuilding it. Entries
    ''' are added to and removed from flpHabitaciones.Controls at the same points, so the two always
    ''' hold the same cards.
    ''' </summary>
    Private tarjetas As New Dictionary(Of Long, UcHabitacion)
    ''' <summary>
    ''' Maps each room type code to a color index. It is cleared and rebuilt from the same table on
    ''' every reload.
    ''' </summary>
    Private indicesTipoHabitacion As New Dictionary(Of Long, Integer)

    ''' <summary>
    ''' Reentrancy guard, set and cleared only in CargarHabitacionesAsync, so a timer tick or a
    ''' click cannot start a second load while one is awaiting.
    ''' </summary>
    Private cargandoHabitaciones As Boolean = False
    ''' <summary>
    ''' Holds one of the four strings set by the filter buttons. AplicarFiltro shows every card for
    ''' any other value.
    ''' </summary>
    Private filtroActual As String = "TODAS"

    Private WithEvents bgWebhook As New BackgroundWorker
    ''' <summary>
    ''' A Forms timer, so Tick runs on the UI thread. Load sets its interval to 10000 ms.
    ''' </summary>
    Private WithEvents tmrWebhook As New Timer

    ''' <summary>
    ''' Must stay declared above the three fields below. Field initializers run in textual order, so
    ''' moving it after them would leave it Nothing when ExecuteScalar is called.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' These three values are read once, when the form instance is constructed. A configuration
    ''' change is not seen until a new form is created. ISNULL/RTRIM turn a NULL into an empty
    ''' string.
    ''' </summary>
    Private URL_WEBHOOK As String = sentFuncion.ExecuteScalar("SELECT ISNULL(RTRIM([URL]),'') AS URLWEBHOOK FROM CONFIGURACIONWEBHOOK")
    Private TOKEN_WEBHOOK As String = sentFuncion.ExecuteScalar("SELECT ISNULL(RTRIM(AUTHTOKEN),'') AS AUTHTOKEN FROM CONFIGURACIONWEBHOOK")
    ''' <summary>
    ''' A NULL MAXREINTENTO becomes 0. The scalar result is converted implicitly to Integer.
    ''' </summary>
    Private MAX_REINTENTOS_WEBHOOK As Integer = sentFuncion.ExecuteScalar("SELECT ISNULL(MAXREINTENTO,0) AS AUTHTOKEN FROM CONFIGURACIONWEBHOOK")

    ''' <summary>
    ''' Touches only the in-memory cards and does no database work. Only cards whose Estado is
    ''' Ocupada are asked to refresh their time.
    ''' </summary>
    Private Sub tmrTiempo_Tick(sender As Object, e As EventArgs) Handles tmrTiempo.Tick

        For Each oTarjeta As UcHabitacion In tarjetas.Values

            If oTarjeta.Estado = UcHabitacion.EstadoHabitacion.Ocupada Then
                oTarjeta.ActualizarTiempo()
            End If

        Next

    End Sub

    ''' <summary>
    ''' RunWorkerAsync throws InvalidOperationException while the worker is busy, so a tick that
    ''' arrives during a run is skipped.
    ''' </summary>
    Private Sub tmrWebhook_Tick(sender As Object, e As EventArgs) Handles tmrWebhook.Tick

        If bgWebhook.IsBusy Then Exit Sub

        bgWebhook.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so it must not touch controls. It reads only the three
    ''' configuration fields and creates a fresh Ventas for each run.
    ''' </summary>
    Private Sub bgWebhook_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWebhook.DoWork

        Try

            Dim oVentas As New SentVentas.Ventas()

            ' Any exception from this call is caught and dropped. The worker then completes, and
            ' the next tick can start it again.
            oVentas.ProcesarWebhooksPendientes(URL_WEBHOOK, TOKEN_WEBHOOK, MAX_REINTENTOS_WEBHOOK)

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Only the webhook timer is stopped here. A worker run already in progress continues until it
    ''' ends.
    ''' </summary>
    Private Sub FrmHabitaciones_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        tmrWebhook.Stop()

    End Sub

    ''' <summary>
    ''' Eight columns are required: CODHABITACION, NUMHABITACION and the type and state
    ''' code/number/description columns. If one is missing, or a code is DBNull, an exception
    ''' propagates to the caller. Every other column is optional and is copied only when the column
    ''' exists and is not DBNull. Otherwise the property is left untouched, except for TiempoGracia,
    ''' the two dormida dates and PrecioDormidaAplicado, which are set explicitly to 0 or Nothing.
    ''' </summary>
    Private Function CrearDetalleHabitacion(row As DataRow) As DetalleHabitacion

        Dim oDetalle As New DetalleHabitacion

        oDetalle.CodHabitacion = CLng(row("CODHABITACION"))
        oDetalle.NumeroHabitacion = row("NUMHABITACION").ToString().Trim()
        If row.Table.Columns.Contains("CODSUCURSALFRIGOBAR") AndAlso
   Not IsDBNull(row("CODSUCURSALFRIGOBAR")) Then
            oDetalle.CodSucursalFrigobar = CLng(row("CODSUCURSALFRIGOBAR"))
        End If
        oDetalle.CodTipoHabitacion = CLng(row("CODTIPOHABITACION"))
        oDetalle.TipoHabitacion = row("NUMTIPOHABITACION").ToString().Trim()
        oDetalle.DesTipoHabitacion = row("DESTIPOHABITACION").ToString().Trim()
        oDetalle.CodEstadoHabitacion = CLng(row("CODESTADOHABITACION"))
        oDetalle.EstadoHabitacion = row("NUMESTADOHABITACION").ToString().Trim()
        oDetalle.DesEstadoHabitacion = row("DESESTADOHABITACION").ToString().Trim()

        If row.Table.Columns.Contains("CODESTADIA") AndAlso
           Not IsDBNull(row("CODESTADIA")) Then
            oDetalle.CodEstadia = CLng(row("CODESTADIA"))
        End If

        If row.Table.Columns.Contains("FECHAINGRESO") AndAlso
           Not IsDBNull(row("FECHAINGRESO")) Then
            oDetalle.FechaHoraIngreso = CDate(row("FECHAINGRESO"))
        End If

        If row.Table.Columns.Contains("FECHASALIDA") AndAlso
           Not IsDBNull(row("FECHASALIDA")) Then
            oDetalle.FechaHoraSalida = CDate(row("FECHASALIDA"))
        End If

        If row.Table.Columns.Contains("CODTARIFAHABITACION") AndAlso
           Not IsDBNull(row("CODTARIFAHABITACION")) Then
            oDetalle.CodTarifaHabitacion = CLng(row("CODTARIFAHABITACION"))
        End If

        If row.Table.Columns.Contains("CODDIATARIFA") AndAlso
           Not IsDBNull(row("CODDIATARIFA")) Then
            oDetalle.CodDiaTarifa = CLng(row("CODDIATARIFA"))
        End If

        If row.Table.Columns.Contains("LINEATARIFA") AndAlso
           Not IsDBNull(row("LINEATARIFA")) Then
            oDetalle.LineaTarifa = CLng(row("LINEATARIFA"))
        End If

        If row.Table.Columns.Contains("CANTIDADPERSONAS") AndAlso
          Not IsDBNull(row("CANTIDADPERSONAS")) Then
            oDetalle.CantidadPersonas = CInt(row("CANTIDADPERSONAS"))
        End If

        If row.Table.Columns.Contains("PRECIOBASETARIFA") AndAlso
         Not IsDBNull(row("PRECIOBASETARIFA")) Then
            oDetalle.PrecioBaseTarifa = CDec(row("PRECIOBASETARIFA"))
        End If

        If row.Table.Columns.Contains("PRECIOAPLICADO") AndAlso
         Not IsDBNull(row("PRECIOAPLICADO")) Then

            ' Column and property names differ here. PRECIOAPLICADO feeds PrecioHabitacion, and
            ' the ESTADIA* columns below feed MinutosContratados, TiempoAdicional, TiempoGracia,
            ' PrecioAdicional and PrecioDormida.
            oDetalle.PrecioHabitacion = CDec(row("PRECIOAPLICADO"))

        End If

        If row.Table.Columns.Contains("ESTADIATIEMPOBASE") AndAlso
   Not IsDBNull(row("ESTADIATIEMPOBASE")) Then
            oDetalle.MinutosContratados = CInt(row("ESTADIATIEMPOBASE"))
        End If

        If row.Table.Columns.Contains("ESTADIATIEMPOADICIONAL") AndAlso
   Not IsDBNull(row("ESTADIATIEMPOADICIONAL")) Then
            oDetalle.TiempoAdicional = CInt(row("ESTADIATIEMPOADICIONAL"))
        End If

        If row.Table.Columns.Contains("ESTADIATIEMPOGRACIA") AndAlso
            Not IsDBNull(row("ESTADIATIEMPOGRACIA")) Then
            oDetalle.TiempoGracia = CInt(row("ESTADIATIEMPOGRACIA"))
        Else
            oDetalle.TiempoGracia = 0
        End If

        If row.Table.Columns.Contains("ESTADIAPRECIOADICIONAL") AndAlso
   Not IsDBNull(row("ESTADIAPRECIOADICIONAL")) Then
            oDetalle.PrecioAdicional = CDec(row("ESTADIAPRECIOADICIONAL"))
        End If

        If row.Table.Columns.Contains("ESTADIAPRECIODORMIDA") AndAlso
   Not IsDBNull(row("ESTADIAPRECIODORMIDA")) Then
            oDetalle.PrecioDormida = CDec(row("ESTADIAPRECIODORMIDA"))
        End If

        If row.Table.Columns.Contains("DORMIDA") AndAlso
   Not IsDBNull(row("DORMIDA")) Then
            oDetalle.Dormida = CBool(row("DORMIDA"))
        End If

        If row.Table.Columns.Contains("FECHAINICIODORMIDA") AndAlso
            Not IsDBNull(row("FECHAINICIODORMIDA")) Then
            oDetalle.FechaInicioDormida = CDate(row("FECHAINICIODORMIDA"))
        Else
            oDetalle.FechaInicioDormida = Nothing
        End If

        If row.Table.Columns.Contains("FECHAFINDORMIDA") AndAlso
           Not IsDBNull(row("FECHAFINDORMIDA")) Then
            oDetalle.FechaFinDormida = CDate(row("FECHAFINDORMIDA"))
        Else
            oDetalle.FechaFinDormida = Nothing
        End If

        If row.Table.Columns.Contains("PRECIODORMIDAAPLICADO") AndAlso
      Not IsDBNull(row("PRECIODORMIDAAPLICADO")) Then
            oDetalle.PrecioDormidaAplicado = CDec(row("PRECIODORMIDAAPLICADO"))
        Else
            oDetalle.PrecioDormidaAplicado = 0D
        End If

        Return oDetalle

    End Function

    ''' <summary>
    ''' Assigns consecutive color indices to the distinct type codes in four passes: standard types,
    ''' then suites, then luxury, then every unrecognised code sorted by number. Example: types 5
    ''' "SUI|SUITE", 2 "EST|ESTANDAR", 9 "XYZ|OTRA", 7 "LUJ|LUJO" and 3 "ABC|OTRA" give 2→0, 5→1,
    ''' 7→2, 3→3, 9→4. Within one class, indices follow the enumeration order of tiposHabitacion.
    ''' </summary>
    Private Sub PrepararIndicesTipoHabitacion(dt As DataTable)

        indicesTipoHabitacion.Clear()

        Dim indice As Integer = 0
        ' Only the first row seen for a code is kept. The value joins number and description as
        ' "NUM|DES" in upper case, so the matchers can test either side of the pipe.
        Dim tiposHabitacion As New Dictionary(Of Long, String)

        For Each row As DataRow In dt.Rows

            Dim codTipoHabitacion As Long = CLng(row("CODTIPOHABITACION"))
            Dim numTipoHabitacion As String = row("NUMTIPOHABITACION").ToString().Trim().ToUpper()
            Dim desTipoHabitacion As String = row("DESTIPOHABITACION").ToString().Trim().ToUpper()
            Dim valorCombinado As String = numTipoHabitacion & "|" & desTipoHabitacion

            If Not tiposHabitacion.ContainsKey(codTipoHabitacion) Then
                tiposHabitacion.Add(codTipoHabitacion, valorCombinado)
            End If

        Next

        ' =========================================================
        ' 1) TODAS LAS ESTÁNDAR PRIMERO
        ' =========================================================

        For Each item In tiposHabitacion

            ' A type that matches several classes keeps the first class that claims it. The
            ' ContainsKey checks in the later passes prevent a second Add, which would throw
            ' ArgumentException.
            If EsTipoEstandar(item.Value) Then
                indicesTipoHabitacion.Add(item.Key, indice)
                indice += 1
            End If

        Next

        ' =========================================================
        ' 2) TODAS LAS SUITES DESPUÉS
        ' =========================================================

        For Each item In tiposHabitacion

            If EsTipoSuite(item.Value) AndAlso
               Not indicesTipoHabitacion.ContainsKey(item.Key) Then

                indicesTipoHabitacion.Add(item.Key, indice)
                indice += 1

            End If

        Next

        ' =========================================================
        ' 3) TODAS LAS LUJO DESPUÉS
        ' =========================================================

        For Each item In tiposHabitacion

            If EsTipoLujo(item.Value) AndAlso
               Not indicesTipoHabitacion.ContainsKey(item.Key) Then

                indicesTipoHabitacion.Add(item.Key, indice)
                indice += 1

            End If

        Next

        ' =========================================================
        ' 4) CUALQUIER OTRO TIPO NO RECONOCIDO AL FINAL
        ' =========================================================

        Dim otrosTipos As New List(Of Long)

        For Each item In tiposHabitacion

            If Not indicesTipoHabitacion.ContainsKey(item.Key) Then
                otrosTipos.Add(item.Key)
            End If

        Next

        ' Sorting by numeric code gives unrecognised types a fixed order that does not depend on
        ' row order.
        otrosTipos.Sort()

        For Each codTipo In otrosTipos
            indicesTipoHabitacion.Add(codTipo, indice)
            indice += 1
        Next

    End Sub

    ''' <summary>
    ''' Matching uses Contains, so "EST|" also accepts any number ending in EST. "|ESTANDAR" accepts
    ''' any description that starts with ESTANDAR, with or without the accent.
    ''' </summary>
    Private Function EsTipoEstandar(valor As String) As Boolean

        valor = valor.ToUpper()

        Return valor.Contains("EST|") OrElse
               valor.Contains("|ESTANDAR") OrElse
               valor.Contains("|ESTÁNDAR")

    End Function

    ''' <summary>
    ''' Same matching scheme as EsTipoEstandar: a number ending in SUI, or a description starting
    ''' with SUITE.
    ''' </summary>
    Private Function EsTipoSuite(valor As String) As Boolean

        valor = valor.ToUpper()

        Return valor.Contains("SUI|") OrElse
               valor.Contains("|SUITE")

    End Function

    ''' <summary>
    ''' Same matching scheme: a number ending in LUJ, or a description starting with LUJO.
    ''' </summary>
    Private Function EsTipoLujo(valor As String) As Boolean

        valor = valor.ToUpper()

        Return valor.Contains("LUJ|") OrElse
               valor.Contains("|LUJO")

    End Function

    ''' <summary>
    ''' Reconciles the cards with the table. Indices must be prepared first, because each card reads
    ''' its color index in the loop. The fallback index 0 is only a default, since the indices are
    ''' built from this same table.
    ''' </summary>
    Private Sub ActualizarHabitacionesPantalla(dt As DataTable)

        PrepararIndicesTipoHabitacion(dt)

        Dim idsActuales As New HashSet(Of Long)

        For Each row As DataRow In dt.Rows

            Dim oDetalle As DetalleHabitacion = CrearDetalleHabitacion(row)
            idsActuales.Add(oDetalle.CodHabitacion)

            Dim indiceTipo As Integer = 0

            If indicesTipoHabitacion.ContainsKey(oDetalle.CodTipoHabitacion) Then
                indiceTipo = indicesTipoHabitacion(oDetalle.CodTipoHabitacion)
            End If

            ' An existing card keeps its control, handler and panel position and only receives the
            ' new index and a fresh detail object.
            If tarjetas.ContainsKey(oDetalle.CodHabitacion) Then

                Dim tarjetaExistente As UcHabitacion = tarjetas(oDetalle.CodHabitacion)
                tarjetaExistente.IndiceColorTipo = indiceTipo
                tarjetaExistente.Detalle = oDetalle
            Else
                Dim tarjeta As New UcHabitacion
                tarjeta.IndiceColorTipo = indiceTipo
                tarjeta.Detalle = oDetalle

                ' Attached once, when the card is created. The RemoveHandler below pairs with it
                ' before the card is disposed.
                AddHandler tarjeta.Click, AddressOf Habitacion_Click

                tarjetas.Add(oDetalle.CodHabitacion, tarjeta)
                flpHabitaciones.Controls.Add(tarjeta)

            End If

        Next

        ' Codes to delete are collected first, because removing from tarjetas while enumerating
        ' its Keys would throw InvalidOperationException.
        Dim eliminadas As New List(Of Long)

        For Each idHabitacion As Long In tarjetas.Keys
            If Not idsActuales.Contains(idHabitacion) Then
                eliminadas.Add(idHabitacion)
            End If
        Next

        For Each idEliminar As Long In eliminadas

            Dim oTarjeta As UcHabitacion = tarjetas(idEliminar)

            RemoveHandler oTarjeta.Click, AddressOf Habitacion_Click

            flpHabitaciones.Controls.Remove(oTarjeta)
            tarjetas.Remove(idEliminar)

            ' Disposed only after leaving both the panel and the dictionary, so no remaining
            ' reference points to a disposed card.
            oTarjeta.Dispose()

        Next

        ' Runs after reconciliation so both see the final set of cards. New cards start visible,
        ' and AplicarFiltro then hides them according to the current filter.
        ActualizarContadores()
        AplicarFiltro()

    End Sub

    ''' <summary>
    ''' Free rooms are counted per type only for the exact codes "EST", "SUI" and "LUJ". A free room
    ''' with any other code counts only toward the total. The total is every card, whatever the
    ''' filter shows.
    ''' </summary>
    Private Sub ActualizarContadores()

        Dim libresEstandar As Integer = 0
        Dim libresSuite As Integer = 0
        Dim libresLujo As Integer = 0
        Dim limpieza As Integer = 0
        Dim ocupadas As Integer = 0

        ' Free rooms are split by type code. PendienteLimpieza and Limpieza are summed into one
        ' cleaning count. Any other state adds only to the total.
        For Each oHab As UcHabitacion In tarjetas.Values

            Select Case oHab.Estado

                Case UcHabitacion.EstadoHabitacion.Libre

                    Select Case oHab.CodigoTipoHabitacion.Trim().ToUpper()
                        Case "EST"
                            libresEstandar += 1
                        Case "SUI"
                            libresSuite += 1
                        Case "LUJ"
                            libresLujo += 1
                    End Select

                Case UcHabitacion.EstadoHabitacion.PendienteLimpieza,
                     UcHabitacion.EstadoHabitacion.Limpieza
                    limpieza += 1
                Case UcHabitacion.EstadoHabitacion.Ocupada
                    ocupadas += 1
            End Select

        Next

        lblCantidadLibreEstandar.Text = libresEstandar.ToString()
        lblCantidadLibreSuite.Text = libresSuite.ToString()
        lblCantidadLibreLujo.Text = libresLujo.ToString()
        lblCantidadLimpieza.Text = limpieza.ToString()
        lblCantidadOcupadas.Text = ocupadas.ToString()
        lblCantidadTotal.Text = tarjetas.Count.ToString()

    End Sub

    ''' <summary>
    ''' Only toggles Visible. Hidden cards stay in tarjetas and are still counted by
    ''' ActualizarContadores.
    ''' </summary>
    Private Sub AplicarFiltro()
        For Each oHab As UcHabitacion In tarjetas.Values
            Select Case filtroActual
                Case "TODAS"
                    oHab.Visible = True
                Case "LIBRES"
                    oHab.Visible = (oHab.Estado = UcHabitacion.EstadoHabitacion.Libre)
                Case "OCUPADAS"
                    oHab.Visible = (oHab.Estado = UcHabitacion.EstadoHabitacion.Ocupada)
                Case "LIMPIEZA"
                    oHab.Visible = (oHab.Estado = UcHabitacion.EstadoHabitacion.PendienteLimpieza _
                                OrElse oHab.Estado = UcHabitacion.EstadoHabitacion.Limpieza)
                Case Else
                    oHab.Visible = True
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Each button stores its filter, so later reloads reapply it through
    ''' ActualizarHabitacionesPantalla.
    ''' </summary>
    Private Sub btnTodas_Click(sender As Object, e As EventArgs) Handles btnTodas.Click
        filtroActual = "TODAS"
        AplicarFiltro()
    End Sub

    Private Sub btnLibres_Click(sender As Object, e As EventArgs) Handles btnLibres.Click
        filtroActual = "LIBRES"
        AplicarFiltro()
    End Sub

    Private Sub btnOcupadas_Click(sender As Object, e As EventArgs) Handles btnOcupadas.Click
        filtroActual = "OCUPADAS"
        AplicarFiltro()
    End Sub

    Private Sub btnLimpieza_Click(sender As Object, e As EventArgs) Handles btnLimpieza.Click
        filtroActual = "LIMPIEZA"
        AplicarFiltro()
    End Sub

    ''' <summary>
    ''' Fills the card's existing detail from the row returned by IniciarEstadia, whose column names
    ''' differ from the room query (CODDIA, PRECIOBASE, TIEMPOBASE and so on). Most columns are
    ''' required: a missing column or a DBNull in a converted field throws, and Habitacion_Click's
    ''' Catch reports it. LINEATARIFA and PRECIODORMIDA must exist but may be DBNull, in which case
    ''' the previous value on the detail is kept.
    ''' </summary>
    Private Sub AplicarEstadiaADetalle(detalle As DetalleHabitacion, row As DataRow)

        detalle.CodEstadia = CLng(row("CODESTADIA"))
        detalle.CodTarifaHabitacion = CLng(row("CODTARIFAHABITACION"))
        detalle.CodDiaTarifa = CLng(row("CODDIA"))

        If Not IsDBNull(row("LINEATARIFA")) Then
            detalle.LineaTarifa = CLng(row("LINEATARIFA"))
        End If

        detalle.FechaHoraIngreso = CDate(row("FECHAINGRESO"))
        detalle.CantidadPersonas = CInt(row("CANTIDADPERSONAS"))

        detalle.PrecioBaseTarifa = CDec(row("PRECIOBASE"))
        detalle.PrecioHabitacion = CDec(row("PRECIOAPLICADO"))

        detalle.MinutosContratados = CInt(row("TIEMPOBASE"))
        detalle.TiempoAdicional = CInt(row("TIEMPOADICIONAL"))
        If row.Table.Columns.Contains("TIEMPOGRACIA") AndAlso
            Not IsDBNull(row("TIEMPOGRACIA")) Then
            detalle.TiempoGracia = CInt(row("TIEMPOGRACIA"))
        Else
            detalle.TiempoGracia = 0
        End If
        detalle.PrecioAdicional = CDec(row("PRECIOADICIONAL"))

        If Not IsDBNull(row("PRECIODORMIDA")) Then
            detalle.PrecioDormida = CDec(row("PRECIODORMIDA"))
        End If

        detalle.Dormida = CBool(row("DORMIDA"))

        If row.Table.Columns.Contains("FECHAINICIODORMIDA") AndAlso
            Not IsDBNull(row("FECHAINICIODORMIDA")) Then
            detalle.FechaInicioDormida = CDate(row("FECHAINICIODORMIDA"))
        Else
            detalle.FechaInicioDormida = Nothing
        End If

        If row.Table.Columns.Contains("FECHAFINDORMIDA") AndAlso
       Not IsDBNull(row("FECHAFINDORMIDA")) Then
            detalle.FechaFinDormida = CDate(row("FECHAFINDORMIDA"))
        Else
            detalle.FechaFinDormida = Nothing
        End If

        If row.Table.Columns.Contains("PRECIODORMIDAAPLICADO") AndAlso
            Not IsDBNull(row("PRECIODORMIDAAPLICADO")) Then
            detalle.PrecioDormidaAplicado = CDec(row("PRECIODORMIDAAPLICADO"))
        Else
            detalle.PrecioDormidaAplicado = 0D
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when SesionCajaMotel holds a chosen apertura. The session is cleared
    ''' first, so every False path leaves it empty. Zero active aperturas shows a warning. Exactly
    ''' one is taken without asking. Two or more open a selection dialog. Any exception is reported,
    ''' and the session is cleared again.
    ''' </summary>
    Private Function CargarCajaTrabajo() As Boolean

        Try

            SesionCajaMotel.LimpiarSesionCajaMotel()

            Dim dtAperturas As DataTable

            dtAperturas = _
                oCierreCaja.GetAperturasActivas(Principal.EmpCodigo, _
                                                Principal.SucCodigo)

            If dtAperturas.Rows.Count = 0 Then

                MsgBox("No existe ninguna apertura de caja activa." & vbCrLf & _
                       "Debe realizar una apertura de caja antes de efectuar cobros.", _
                       vbExclamation, _
                       "Motel")

                Return False

            End If

            If dtAperturas.Rows.Count = 1 Then

                SesionCajaMotel.CodAperturaMotel = _
                    CLng(dtAperturas.Rows(0)("CODAPERTURA"))

                SesionCajaMotel.NumCajaMotel = _
                    CLng(dtAperturas.Rows(0)("NUMCAJA"))

                SesionCajaMotel.CodCobradorMotel = _
                    CLng(dtAperturas.Rows(0)("CODCOBRADOR"))

                SesionCajaMotel.NumeroCajaMotel = _
                    dtAperturas.Rows(0)("NUMEROCAJA").ToString().Trim()

                SesionCajaMotel.DesCobradorMotel = _
                    dtAperturas.Rows(0)("DESCOBRADOR").ToString().Trim()

                Return True

            End If

            Dim frmSeleccion As New FrmSeleccionAperturaCaja
            frmSeleccion.SetAperturas(dtAperturas)

            ' Any result other than OK, including closing the dialog, counts as a cancel.
            If frmSeleccion.ShowDialog() <> DialogResult.OK Then

                frmSeleccion.Dispose()
                SesionCajaMotel.LimpiarSesionCajaMotel()

                Return False

            End If

            ' The values are copied out of the dialog before it is disposed below.
            SesionCajaMotel.CodAperturaMotel = frmSeleccion.CodAperturaMotel
            SesionCajaMotel.NumCajaMotel = frmSeleccion.NumCajaMotel
            SesionCajaMotel.CodCobradorMotel = frmSeleccion.CodCobradorMotel
            SesionCajaMotel.NumeroCajaMotel = frmSeleccion.NumeroCajaMotel
            SesionCajaMotel.DesCobradorMotel = frmSeleccion.DesCobradorMotel

            frmSeleccion.Dispose()

            Return True

        Catch ex As Exception

            MsgBox("No se pudo determinar la caja de trabajo." & vbCrLf & _
                   ex.Message, _
                   vbInformation, _
                   "Motel")

            SesionCajaMotel.LimpiarSesionCajaMotel()

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Runs the room query on a thread-pool thread so the UI stays responsive. The Principal codes
    ''' are read inside the lambda, on that thread.
    ''' </summary>
    Private Async Function ObtenerHabitacionesAsync() As Task(Of DataTable)

        Return Await Task.Run(Function()
                                  Dim oHabitacion As New SentHabitacion.Habitacion
                                  Return oHabitacion.ObtenerHabitaciones(Principal.EmpCodigo,
                                                               Principal.SucCodigo)
                              End Function)

    End Function

    ''' <summary>
    ''' A False result from CargarCajaTrabajo only warns, and the board still loads. Because this is
    ''' an Async Sub, the form can appear while the first load is awaited. The timers start only
    ''' after that load, so their first ticks see populated cards.
    ''' </summary>
    Private Async Sub FrmHabitaciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Not CargarCajaTrabajo() Then

            MsgBox("Puede consultar las habitaciones, " & _
                   "pero no podrá realizar cobros hasta " & _
                   "seleccionar una apertura activa.", _
                   vbInformation, _
                   "Motel")

        End If

        filtroActual = "TODAS"

        Await CargarHabitacionesAsync()

        tmrTiempo.Start()
        tmrServidor.Start()

        ' =========================================================
        ' SERVICIO DE WEBHOOKS
        ' =========================================================

        tmrWebhook.Interval = 10000
        tmrWebhook.Start()

        ' Starts one webhook run immediately instead of waiting for the first 10-second tick.
        If Not bgWebhook.IsBusy Then
            bgWebhook.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' If a load is already running, the guard inside CargarHabitacionesAsync makes this tick do
    ''' nothing.
    ''' </summary>
    Private Async Sub tmrServidor_Tick(sender As Object, e As EventArgs) Handles tmrServidor.Tick

        Await CargarHabitacionesAsync()

    End Sub

    ''' <summary>
    ''' Branches on the detail's state code string, not on the card's Estado. Every branch ends in a
    ''' reload, except the early exits: no detail, a No answer, and an empty stay result.
    ''' </summary>
    Private Async Sub Habitacion_Click(sender As Object, e As EventArgs)

        Dim oTarjeta As UcHabitacion = TryCast(sender, UcHabitacion)

        If oTarjeta Is Nothing Then Exit Sub
        If oTarjeta.Detalle Is Nothing Then
            MessageBox.Show("No se encontraron datos de la habitación.",
                        "Habitaciones",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim oDetalle As DetalleHabitacion = oTarjeta.Detalle
        Dim estado As String = oDetalle.EstadoHabitacion.Trim().ToUpper()

        Select Case estado

            Case "LIB"

                ' Button2, "No", is the default, so pressing Enter does not occupy the room.
                Dim resp As DialogResult =
                MessageBox.Show("¿Desea ocupar la habitación " &
                                oDetalle.NumeroHabitacion &
                                " [" & oDetalle.DesTipoHabitacion & "]?",
                                "Habitar Habitación",
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question,
                                MessageBoxDefaultButton.Button2)

                If resp <> DialogResult.Yes Then
                    Exit Sub
                End If

                Try

                    ' Starts the stay on a background thread. The returned row carries the new
                    ' stay's tariff and timing data.
                    Dim dtEstadia As DataTable =
                    Await Task.Run(Function()

                                       Dim oHabitacion As New SentHabitacion.Habitacion

                                       Return oHabitacion.IniciarEstadia(
                                           Principal.EmpCodigo,
                                           Principal.SucCodigo,
                                           oDetalle.CodHabitacion,
                                           Principal.UsuCodigo)

                                   End Function)

                    ' With no row, nothing is changed and the board is not reloaded.
                    If dtEstadia Is Nothing OrElse
                   dtEstadia.Rows.Count = 0 Then
                        Exit Sub
                    End If

                    ' Updates the same detail object the card already holds and marks it OCU
                    ' locally, so the dialog opens with occupied data before the next reload
                    ' replaces the detail.
                    AplicarEstadiaADetalle(oDetalle,
                                           dtEstadia.Rows(0))

                    oDetalle.EstadoHabitacion = "OCU"
                    oDetalle.DesEstadoHabitacion = "OCUPADA"

                    ' Reassigning the same object passes the updated detail back through the
                    ' card's Detalle setter.
                    oTarjeta.Detalle = oDetalle

                    ' Shown modally and disposed by Using once closed. The reload at the end of
                    ' this handler runs only after the dialog closes.
                    Using frm As New MovimientoHabitacion2
                        frm.SetDetalleHabitacion(oDetalle)
                        frm.ShowDialog()
                    End Using

                Catch ex As Exception

                    MessageBox.Show("No se pudo ocupar la habitación." & vbCrLf &
                                    ex.Message,
                                    "Habitaciones",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)

                End Try

            ' An occupied room opens the same dialog with its current detail, without starting a
            ' stay.
            Case "OCU"

                Using frm As New MovimientoHabitacion2
                    frm.SetDetalleHabitacion(oDetalle)
                    frm.ShowDialog()
                End Using

            ' The cleaning and maintenance states are informational only. Nothing here changes
            ' their state.
            Case "PEL"

                MessageBox.Show("La habitación " & oDetalle.NumeroHabitacion & " se encuentra pendiente de limpieza." & vbCrLf & vbCrLf & "La limpieza debe iniciarse desde la aplicación Mobile.",
                                "Pendiente de Limpieza",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)

            Case "LIM"

                MessageBox.Show("La habitación " & oDetalle.NumeroHabitacion & " se encuentra actualmente en proceso de limpieza." & vbCrLf & vbCrLf & "La finalización de la limpieza debe realizarse desde la aplicación Mobile.",
                                "Limpieza",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)

            Case "MAN"

                MessageBox.Show("La habitación " & oDetalle.NumeroHabitacion & " se encuentra en mantenimiento.",
                                "Habitaciones",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)

            Case Else

                MessageBox.Show("Estado de habitación no reconocido: " & oDetalle.EstadoHabitacion,
                                "Habitaciones",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)

        End Select

        ' Picks up any state change made by the server or the dialog. It is skipped if a load is
        ' already in progress.
        Await CargarHabitacionesAsync()

    End Sub

    ''' <summary>
    ''' The flag is set before the first Await and cleared in Finally, even on error. The error
    ''' message box is shown inside Catch, before Finally, so ticks that arrive while it is open
    ''' exit early instead of stacking more boxes.
    ''' </summary>
    Private Async Function CargarHabitacionesAsync() As Task

        If cargandoHabitaciones Then Exit Function

        cargandoHabitaciones = True

        Try

            Dim dt As DataTable = Await ObtenerHabitacionesAsync()

            ActualizarHabitacionesPantalla(dt)

            ' The timestamp changes only after a successful refresh, so it shows when the data was
            ' last current.
            lblUltimaActualizacion.Text = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")

        Catch ex As Exception

            MessageBox.Show("Error al cargar las habitaciones." & vbCrLf &
                            ex.Message,
                            "Habitaciones",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)

        Finally

            cargandoHabitaciones = False

        End Try

    End Function

End Class
End Namespace
