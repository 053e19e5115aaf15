Namespace SentPendientesEnvio
''' <summary>
''' The electronic documents still to be sent or accepted (view VISTA_PENDIENTES_DE_ENVIO) of the
''' PendientesEnvio screen, which lists those of every company.
''' </summary>
Public Class PendientesEnvio
    Public Function cargarGridPendientesEnvio() As DataTable
        Return SentTablas.Consulta.Tabla("SELECT TIPOMOVIMIENTO, NUMERO, FECHA, RECEPTOR, ESTADO, DESCRIPCION_RESULTADO FROM VISTA_PENDIENTES_DE_ENVIO ORDER BY FECHA, NUMERO")
    End Function
End Class
End Namespace
