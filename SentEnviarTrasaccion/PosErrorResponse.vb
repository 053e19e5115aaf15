''' <summary>
''' Error body of a failing POS reply; EnviarVentaAUX uses only message in its exception text.
''' </summary>
Public Class PosErrorResponse
    Public Property [error] As String
    Public Property message As String
    Public Property statusCode As Integer
End Class
