Namespace stock
''' <summary>
''' What the point-of-sale screen's exchange copy calls and its files do not hold, as its original
''' VentasPunto keeps it: its start joined to its Load (its payments' tables made), its background's
''' colours, the sale and line cleared, its bindings cleared, its buttons' two states and its lines'
''' table (Pantallas).
''' </summary>
Partial Public Class VentasPuntoCambio

    Private Sub VentasPuntoCambio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MakeTableFormaCobro() : MakeTableCheque() : MakeTableTarjeta() : MakeTableNotaCredito()
        NumeroCaja1 = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", Label40.Text, EmpCodigo)
        HabilitarBotones()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones()
        VerificarDatos()
        OrdenPrioridad()
        WinPopup1.BringToFront()
        tipoprecio = 2
        Nuevo()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

    ''' <summary>The sale on screen emptied (Pantallas.VaciarVentaPunto), its tables and counters with it.</summary>
    Sub limpiar()
        VaciarVentaPunto(Me)
        detVentasPunto.Rows.Clear() : detCobranza.Rows.Clear() : detRemision.Rows.Clear()
        dtFormaCobro.Rows.Clear() : dtCheque.Rows.Clear() : dtTarjeta.Rows.Clear() : dtNotaCredito.Rows.Clear()
        For Each cero As TxtMoneda.TxtMoneda In {cotizacion, cotizacion1, cotizacion2, importeFactura, importeFormaCobro}
            cero.Text = "0"
        Next
        Estado = 0 : cuentacuota = 0 : CargarFormaPago = 3
        importeAuxiliar = 0 : importeIngresado = 0 : importeTotal = 0 : vuelto = 0
    End Sub

    Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub

    Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub limpiarDetalle()
        VaciarLineaVentaPunto(Me)
    End Sub

    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

    Public Sub HabilitarBotones()
        BotonesVentaPunto(Me, True)
    End Sub

    Public Sub DeshabilitarBotones()
        BotonesVentaPunto(Me, False)
    End Sub

    Private Sub MakeTable()
        detVentasPunto = LineasVentaPunto()
    End Sub

End Class
End Namespace
