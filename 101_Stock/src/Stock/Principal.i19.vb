Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' What a supervisor is asked to authorise (Cancelar Venta, Eliminar detalle...): the sales screens
    ''' set it before opening AccesoSupervisor or AccesoSupervisorPermiso, which write it in the audit row.
    ''' </summary>
    Public Texto As String = ""

    ''' <summary>
    ''' The warehouse controller who identified himself on AccesoCajeroFP (CONTROLADOR): the deliveries
    ''' of goods and transfers (frmEntrega, frmTransferenciaEntrega) record him.
    ''' </summary>
    Public CodControlador As Long
    Public NumControlador As String = ""
    Public DesControlador As String = ""

End Module
End Namespace
