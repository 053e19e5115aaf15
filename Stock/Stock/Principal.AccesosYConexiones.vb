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

    ''' <summary>
    ''' The electronic documents' service (VENTASCONFIG.FAC_URL) and its query service (FAC_URL3), as
    ''' the screens that send or void documents read them before each call.
    ''' </summary>
    Public FAC_URL As String = ""
    Public URL As String = ""

    ''' <summary>
    ''' The second company's database (BD2.ABD2, Total2.xml), which the screens of both companies
    ''' (the prices' update, the sales copied) write to as well.
    ''' </summary>
    Public ReadOnly Property CONEXION_2 As String
        Get
            Return New BD2.ABD2().Conect
        End Get
    End Property

End Module
End Namespace
