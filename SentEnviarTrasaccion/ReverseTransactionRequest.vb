''' <summary>
''' Plain string properties for a reversal request: commerce, local and terminal codes plus
''' externalSystemReference and origExternalSystemReference, all Nothing until set.
''' </summary>
Public Class ReverseTransactionRequest
    Public Property commerceCode As String
    Public Property localCode As String
    Public Property terminalId As String
    Public Property externalSystemReference As String
    Public Property origExternalSystemReference As String
End Class
