Namespace Stock
Partial Public Class DebitosClientes
    ''' <summary>The insert's text, which SentDebitosCliente.Insertar takes and writes itself.</summary>
    Private SqlAcepta As String
End Class
End Namespace
