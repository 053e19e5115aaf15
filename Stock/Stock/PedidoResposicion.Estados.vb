Namespace stock
Partial Public Class PedidoResposicion

    ''' <summary>The states of the line being edited (EstadoDetalle): none, or a line of the grid being changed (2).</summary>
    Private Enum Estados
        Ninguno = 0
        Modificar = 2
    End Enum

End Class
End Namespace
