''' <summary>
''' The helpers of Funcion under the name that some screens give them (sentSistema, sis...).
''' </summary>
Public Class Sistema
    Inherits Funcion
End Class
