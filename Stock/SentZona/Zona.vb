Namespace SentZona
''' <summary>
''' The zones (ZONA) of the Zona screen, each in a city (CODCIUDAD) of the Ciudad screen; the
''' branches and the customers are placed in a zone.
''' </summary>
Public Class Zona
    Inherits SentTablas.TablaConValor

    Public Sub New()
        MyBase.New("ZONA", "ZONA", "Zona", "CODCIUDAD")
    End Sub

    ''' <summary>
    ''' The cities for the screen's list, as CODIGO and DESCRIPCION.
    ''' </summary>
    Public Function Ciudades(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODCIUDAD AS CODIGO, RTRIM(DESCIUDAD) AS DESCRIPCION FROM CIUDAD WHERE CODEMPRESA = @EMPRESA ORDER BY DESCIUDAD",
                                         "@EMPRESA", codEmpresa)
    End Function
End Class
End Namespace
