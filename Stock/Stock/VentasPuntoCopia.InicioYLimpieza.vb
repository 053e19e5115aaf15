Namespace stock
''' <summary>
''' What the copy of the point-of-sale screen calls and its files do not hold, as its original
''' VentasPunto keeps it: its start joined to its Load (its lines' and payments' tables made), its
''' messages, the sale's header and line cleared, its bindings cleared, its buttons' two states and its
''' lines' table (Pantallas), its own public fields (as VentasPuntoCambio declares them) and the notices of the
''' electronic document's service.
''' </summary>
Partial Public Class VentasPuntoCopia

    Public puertoBoleta As String
    Public CodEncargado As String

    Private Sub VentasPuntoCopia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MakeTable()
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
        txtCliente.Focus()
        Nuevo()
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        Principal.Mensaje(mensaje_desplegar, WinPopup1)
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

    ''' <summary>The service approved the sale's electronic document: it is printed (ImprimirComprobante asks first).</summary>
    Private Sub oVentaDE_DocumentoElectronicoAprobado(ByVal cdc As String)
        ImprimirComprobante()
    End Sub

    Private Sub oVentaDE_DocumentoElectronicoRecibido(ByVal cdc As String)
        Mensaje("Documento Electrónico recibido, CDC " & cdc)
    End Sub

End Class
End Namespace
