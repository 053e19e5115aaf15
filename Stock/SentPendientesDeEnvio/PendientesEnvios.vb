Namespace SentPendientesDeEnvio
''' <summary>
''' The pending electronic documents under the name that frmPendientesDeEnvio gives them.
''' </summary>
Public Class PendientesEnvios
    Inherits SentPendientesEnvios.PendientesEnvios
End Class
End Namespace
