''' <summary>
''' Carries every TransactionResponse property unchanged, adding no members and no constructor
''' logic.
''' </summary>
Public Class CreateTransactionResponse
    Inherits TransactionResponse

    Public Sub New()

    End Sub

End Class
