''' <summary>
''' Plain data holder of four string identifiers, with no logic or validation.
''' </summary>
Public Class BasicTransactionRequest

    Public Property commerceCode As String
    Public Property localCode As String
    Public Property terminalId As String
    Public Property externalSystemReference As String


End Class
