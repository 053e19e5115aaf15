Namespace SentEmpleado2
''' <summary>
''' The employees (EMPLEADO2) of the Empleado2 screen, each with a post (CODCARGO) from the
''' company's posts (CARGOCONTACTO).
''' </summary>
Public Class Empleado2
    Inherits SentTablas.TablaConValor

    Public Sub New()
        MyBase.New("EMPLEADO2", "EMPLEADO2", "Empleados", "CODCARGO")
    End Sub

    ''' <summary>
    ''' The posts for the screen's list, as CODIGO and DESCRIPCION.
    ''' </summary>
    Public Function Cargos(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODCARGO AS CODIGO, RTRIM(DESCARGO) AS DESCRIPCION FROM CARGOCONTACTO WHERE CODEMPRESA = @EMPRESA ORDER BY DESCARGO",
                                         "@EMPRESA", codEmpresa)
    End Function
End Class
End Namespace
