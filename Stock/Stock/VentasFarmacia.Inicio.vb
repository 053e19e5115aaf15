Namespace Stock
''' <summary>
''' The screen's start joined to its Load, as its copy VentasCaja starts, with the parts that this
''' screen holds: its styles, buttons, sale and line cleared, its VAT, settings and price priority.
''' </summary>
Partial Public Class VentasFarmacia

    Private Sub VentasFarmacia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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

End Class
End Namespace
