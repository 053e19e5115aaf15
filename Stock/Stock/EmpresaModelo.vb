Namespace Stock
''' <summary>
''' Holds company data only, with no validation, so unset properties stay Nothing or zero.
''' </summary>
Public Class EmpresaModelo
    Public Property CodEmpresa As Integer
    Public Property NumEmpresa As String
    Public Property Logo As String
    Public Property DesEmpresa As String
    Public Property Ruc As String
    Public Property Enlace As String
End Class
End Namespace
