''' <summary>
''' Holds one transaction result as plain settable properties with no validation; the empty
''' constructor leaves every string Nothing and id and amount zero until a caller assigns them.
''' </summary>
Public Class TransactionResponse
    Public Property id As Integer
    Public Property operation As String
    Public Property operationType As String
    Public Property status As String
    Public Property amount As Decimal
    Public Property currency As String
    Public Property externalSystemReference As String
    Public Property posTicketNumber As String
    Public Property authorizationCode As String
    Public Property authorizationDescription As String
    Public Property issuerName As String
    Public Property issuerNameAuthorizer As String
    Public Property trace As String
    Public Property paymentTypeId As String

    Public Sub New()

    End Sub
End Class
