Namespace Stock
''' <summary>
''' Movimiento de Habitación: what its files call and lack: the default currency and its rates,
''' the billing's register check, the ticket's button, the consumption line of a product, and the
''' overnight stay ("dormida"): offered within the branch's overnight hours (Habitacion's
''' DORMIDAHORARIO) at the stay's overnight price, started by its button, and priced as what the
''' stay had come to, the overnight price and the extra periods after its end.
''' </summary>
Partial Public Class MovimientoHabitacion2

    ''' <summary>The company's default currency and its selling rates for the server's date; False, with a message, when it has none.</summary>
    Private Function CargarMonedaYCotizacionPredeterminada() As Boolean
        Dim moneda As DataTable = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD").Tables("Table")
        If moneda.Rows.Count = 0 Then
            MessageBox.Show("No existe una moneda predeterminada.", "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        codMonedaPredeterminada = CLng(moneda.Rows(0)("CODMONEDA"))
        numMonedaPredeterminada = moneda.Rows(0)("NUMMONEDA").ToString().Trim()
        desMonedaPredeterminada = moneda.Rows(0)("DESMONEDA").ToString().Trim()
        Dim cotizacion As DataTable = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, codMonedaPredeterminada, sentFuncion.FunFechaServidor()).Tables("Table")
        If cotizacion.Rows.Count = 0 Then
            MessageBox.Show("No existe cotización para la moneda predeterminada.", "Movimiento de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        cotizacion1Predeterminada = CDec(cotizacion.Rows(0)("Cotizacion1Venta"))
        cotizacion2Predeterminada = CDec(cotizacion.Rows(0)("Cotizacion2Venta"))
        Return True
    End Function

    ''' <summary>A stay is billed in the register's opening chosen for the motel (SesionCajaMotel); a message when there is none.</summary>
    Private Function ValidarCajaParaFacturar() As Boolean
        If SesionCajaMotel.CodAperturaMotel > 0 AndAlso SesionCajaMotel.NumCajaMotel > 0 AndAlso SesionCajaMotel.CodCobradorMotel > 0 Then Return True
        MessageBox.Show("Debe existir una apertura de caja activa para facturar.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
    End Function

    ''' <summary>The ticket is offered once the account has an amount and its payments cover it.</summary>
    Private Sub ActualizarEstadoBotonTicket()
        EstablecerEstadoBotonTicket(totalGeneral > 0 AndAlso ObtenerTotalCobrado() >= totalGeneral)
    End Sub

    ''' <summary>The stay's consumption line of the product from that stock branch; Nothing when it has none.</summary>
    Private Function BuscarDetalleConsumo(ByVal codProducto As Long, ByVal codSucursalStock As Long) As DataRow
        Return dtDetalleConsumo.Rows.Find(New Object() {codProducto, codSucursalStock})
    End Function

    Private Sub cmbFormaCobro_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbFormaCobro.SelectedIndexChanged
        If cargandoControles Then Exit Sub
        ActualizarImporteCobro(True)
    End Sub

    ''' <summary>
    ''' Whether the overnight stay is offered now: a stay that is not one yet, with an overnight
    ''' price, within the branch's overnight hours; looked up again at most once a minute unless forzar.
    ''' </summary>
    Private Sub ActualizarEstadoDormida(ByVal forzar As Boolean)
        If Not forzar AndAlso DateTime.Now.Subtract(ultimaVerificacionDormida).TotalMinutes < 1 Then Exit Sub
        ultimaVerificacionDormida = DateTime.Now
        dormidaDisponible = _detalleHabitacion IsNot Nothing AndAlso _detalleHabitacion.CodEstadia > 0 AndAlso Not _detalleHabitacion.Dormida AndAlso precioDormida > 0 AndAlso
                            New SentHabitacion.Habitacion().FinHorarioDormida(Principal.EmpCodigo, Principal.SucCodigo, DateTime.Now).HasValue
        btnDormida.Enabled = dormidaDisponible
    End Sub

    ''' <summary>The stay becomes an overnight stay until the end of the overnight hours, after asking, keeping what it had come to.</summary>
    Private Sub btnDormida_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDormida.Click
        ActualizarEstadoDormida(True)
        If Not dormidaDisponible Then Exit Sub
        Dim fin As DateTime? = New SentHabitacion.Habitacion().FinHorarioDormida(Principal.EmpCodigo, Principal.SucCodigo, DateTime.Now)
        If Not fin.HasValue OrElse MessageBox.Show("¿Desea pasar la habitación a dormida por " & FormatearImporte(precioDormida) & " Gs.?", "Dormida",
                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        ActualizarTiempoHabitacion()
        If Not New SentHabitacion.Habitacion().IniciarDormida(Principal.EmpCodigo, _detalleHabitacion.CodEstadia, fin.Value, precioDormida, totalHabitacion) Then
            MessageBox.Show("No se pudo pasar la habitación a dormida.", "Dormida", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        _detalleHabitacion.Dormida = True
        _detalleHabitacion.FechaInicioDormida = DateTime.Now
        _detalleHabitacion.FechaFinDormida = fin.Value
        _detalleHabitacion.PrecioDormidaAplicado = precioDormida
        _detalleHabitacion.ImportePrevioDormida = totalHabitacion
        pnlGracia.Visible = False
        ActualizarEstadoDormida(True)
        ActualizarTiempoHabitacion()
    End Sub

    ''' <summary>
    ''' An overnight stay's charge at fecha: what the stay had come to when it became one, its
    ''' overnight price (the one stored on it, else the rate's) and an extra period for each
    ''' TIEMPOADICIONAL minutes begun after the overnight hours' end.
    ''' </summary>
    Private Sub RecalcularTotalDormida(ByVal fecha As DateTime)
        cantidadAdicionalesActual = 0
        If _detalleHabitacion.FechaFinDormida.HasValue AndAlso fecha > _detalleHabitacion.FechaFinDormida.Value AndAlso tiempoAdicional > 0 Then
            cantidadAdicionalesActual = CInt(Math.Ceiling(fecha.Subtract(_detalleHabitacion.FechaFinDormida.Value).TotalMinutes / tiempoAdicional))
        End If
        importeAdicionalesActual = cantidadAdicionalesActual * precioAdicional
        totalHabitacion = _detalleHabitacion.ImportePrevioDormida + If(_detalleHabitacion.PrecioDormidaAplicado > 0, _detalleHabitacion.PrecioDormidaAplicado, precioDormida) +
                          importeAdicionalesActual
    End Sub

End Class
End Namespace
