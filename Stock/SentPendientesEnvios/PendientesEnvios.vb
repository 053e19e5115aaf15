Namespace SentPendientesEnvios
''' <summary>
''' The electronic documents still to be sent or accepted (view VISTA_PENDIENTES_DE_ENVIO) of the
''' Ver Pendientes FE screen (frmPendientesDeEnvios).
''' </summary>
Public Class PendientesEnvios
    ''' <summary>
    ''' The company's pending documents, oldest first, with the columns the screen's grid binds.
    ''' </summary>
    Public Function CargarPendientes(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT TIPOMOVIMIENTO, NUMERO, FECHA, RECEPTOR, DESCRIPCION_RESULTADO FROM VISTA_PENDIENTES_DE_ENVIO " &
                                         "WHERE CODEMPRESA = @EMPRESA ORDER BY FECHA, NUMERO", "@EMPRESA", codEmpresa)
    End Function
End Class
End Namespace
