Namespace SentInformes
Partial Public Class Informes

    ''' <summary>The authority's reasons (MOTIVOEMISION) of the company, for the Motivo screen's list.</summary>
    Public Function infMotivo(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("MOTIVOEMISION", "MOTIVOEMISION", Orden(tipo, "MOTIVOEMISION"), titulo)
    End Function

End Class
End Namespace
