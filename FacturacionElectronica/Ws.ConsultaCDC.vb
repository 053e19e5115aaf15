Imports EsquemasFacturacionElectronica

Partial Public Class Ws

    ''' <summary>
    ''' The authority's record of the document with this CDC (its state, authorization protocol and
    ''' message) from the service's CDC query (CONFIGURACIONDE.DIRECCIONCDC); Nothing when none came.
    ''' </summary>
    Public Async Function ConsultaCDCAUTOMATICO(ByVal cdc As String) As Task(Of EsquemasVarios.ConsultaCDC)
        Dim r = Await _get(Configuracion.config.DireccionCdc & cdc)
        If CInt(r.StatusCode) < 200 OrElse CInt(r.StatusCode) >= 300 Then Return Nothing
        Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of EsquemasVarios.ConsultaCDC)(r.Content)
    End Function

End Class
