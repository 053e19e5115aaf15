Namespace stock
''' <summary>
''' Orden de Preparación: the fields and helpers that its files use and lack, as its copy
''' EntregaMercaderiaRemisionCOPIA2 keeps them; the boxes and tables are cleared and made as the preparation
''' screens share them (Pantallas), and its start and closing keep its colours.
''' </summary>
Partial Public Class OrdenPreparacion

    Private Linea_1 As Integer
    Private Linea_2 As Integer
    Private existeCompro As Long
    Private SINO As String
    Private numero As Long
    Private decimales As Integer
    Private canDecimales As Integer
    Private cantEntrega As Decimal
    Private cantPendientePrep As Decimal
    Private CODUSUARIOJEFE As Integer

    ''' <summary>Opens browsing the orders: the boxes empty, the colours of ElriVo.xml; the first move loads the orders.</summary>
    Private Sub OrdenPreparacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Colores(Me, TopLeftColor, BottomRightColor, False)
        GroupBox2.Visible = False
        limpiar()
        limpiarDetalle()
        limpiarDetalleEnt()
        HabilitarBotones()
        CargarDatos = True
    End Sub

    Private Sub OrdenPreparacion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Colores(Me, TopLeftColor, BottomRightColor, True)
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
    End Sub

#Region "Limpiar"
    Private Sub limpiar()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        LimpiarPreparacion(Me, detPreparar, detPrepararDetVentas)
        autorizarMod = 0
    End Sub

    Private Sub limpiar_informe()
        LimpiarInformePreparacion(Me)
    End Sub

    Private Sub limpiarDetalle()
        LimpiarLineaPreparacion(Me)
        aux3.Text = "0"
        aux4.Text = "0"
        EstadoDetalle = 0
    End Sub

    Private Sub limpiarDetalleEnt()
        LimpiarPreparacionesLinea(Me, DetEntregaVentas)
    End Sub

    Private Sub limpiarDetalleEntrega()
        LimpiarPreparacionLinea(Me)
    End Sub

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub
#End Region

#Region "Botones"
    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub
#End Region

#Region "Tablas"
    Private Sub MakeTable()
        detPreparar = LineasPreparacion()
    End Sub

    Private Sub MakeTableDetVenta()
        detPrepararDetVentas = LineasVentaPreparacion()
    End Sub

    Private Sub MakeTableDetEntregas()
        DetEntregaVentas = Preparaciones()
    End Sub
#End Region

    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

End Class
End Namespace
