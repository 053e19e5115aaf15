Namespace SentCiudad
''' <summary>
''' The cities (CIUDAD) of the Ciudad screen, each in a department (CODDEPARTAMENTO) of the
''' Departamento screen.
''' </summary>
Public Class Ciudad
    Inherits SentTablas.TablaConValor

    Public Sub New()
        MyBase.New("CIUDAD", "CIUDAD", "Ciudad", "CODDEPARTAMENTO")
    End Sub

    ''' <summary>
    ''' The departments for the screen's list, as CODIGO and DESCRIPCION.
    ''' </summary>
    Public Function Departamentos(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODDEPARTAMENTO AS CODIGO, RTRIM(DESDEPARTAMENTO) AS DESCRIPCION FROM DEPARTAMENTO WHERE CODEMPRESA = @EMPRESA ORDER BY DESDEPARTAMENTO",
                                         "@EMPRESA", codEmpresa)
    End Function
End Class
End Namespace
