''' <summary>
''' Plain data holder for a transaction's fields, with no logic, validation or defaults of its own:
''' strings start as Nothing, and amount and installments start at zero.
''' </summary>
Public Class CreateTransactionRequest
    Public Property commerceCode As String
    Public Property localCode As String
    Public Property terminalId As String
    ''' <summary>
    ''' Decimal keeps the amount exact in base ten, avoiding binary floating-point rounding.
    ''' </summary>
    Public Property amount As Decimal
    Public Property currency As String
    Public Property installments As Integer
    Public Property dateTime As String
    Public Property externalSystemReference As String
    Public Property issuerName As String
    Public Property operationType As String
    Public Property clientDoc As String
    Public Property cashierDoc As String
    Public Property cashierPin As String
    Public Property clientBirthDate As String
    Public Property senderMobileNumber As String
    Public Property recipientMobileNumber As String

    Public Property aliasSS As String
End Class
