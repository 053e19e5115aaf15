Namespace stock
''' <summary>
''' The consignment sales screen's start joined to its Load, as its copy VentasCaja starts, with the
''' parts that this screen holds, and its background's colours kept for its Closing to save.
''' </summary>
Partial Public Class VentasConsignacion

    Private Sub VentasConsignacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        HabilitarBotones()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        IvaPredeterminado()
        Configuraciones()
        OrdenPrioridad()
        MakeTable()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

End Class
End Namespace
