Partial Public Class Cobranzas
    ''' <summary>The receipts on the database given: BD2.ABD2, the second one (Total2.xml), for the receipts of the Telveza returns.</summary>
    Public Sub New(ByVal servidor As BD.ABD)
        ser = servidor
    End Sub
End Class
