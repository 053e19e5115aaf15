Namespace SentDepartamento
''' <summary>
''' The departments (DEPARTAMENTO) of the Departamento screen, each in a country (CODPAIS) of the
''' País screen.
''' </summary>
Public Class Departamento
    Inherits SentTablas.TablaConValor

    Public Sub New()
        MyBase.New("DEPARTAMENTO", "DEPARTAMENTO", "Departamento", "CODPAIS")
    End Sub

    ''' <summary>
    ''' The countries for the screen's list, as CODIGO and DESCRIPCION.
    ''' </summary>
    Public Function Paises(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODPAIS AS CODIGO, RTRIM(DESPAIS) AS DESCRIPCION FROM PAIS WHERE CODEMPRESA = @EMPRESA ORDER BY DESPAIS",
                                         "@EMPRESA", codEmpresa)
    End Function
End Class
End Namespace
