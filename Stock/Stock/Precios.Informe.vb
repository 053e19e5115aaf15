Namespace stock
Partial Public Class Precios

    ''' <summary>The prices that the screen pages through (the filter in varw), in the price list's report.</summary>
    Private Sub InformePrecios()
        MostrarInforme(New infListaPrecios, SentPrecioLista.DsRecorrerDescripcion(EmpCodigo, varw))
    End Sub

End Class
End Namespace
