Imports EsquemasFacturacionElectronica

''' <summary>
''' Voids a range of numbers of a timbrado with the authority (event 2) and records the answer, as
''' the voiding screen does by hand, in INUTILIZACIONCOMPROBANTE (SentInutilizacion).
''' </summary>
Public Class InutilizacionRangoComprobanteDE

    ''' <summary>True when the authority approved the voiding; its answer is recorded either way.</summary>
    Public Async Function InutilizarRangoComprobante(ByVal establecimiento As String, ByVal codSucursal As String, ByVal timbrado As Integer, ByVal puntoExpedicion As String,
                                                     ByVal desde As String, ByVal hasta As String, ByVal serie As String, ByVal motivo As String,
                                                     ByVal codComprobanteSet As Integer, ByVal codComprobante As Integer, ByVal empCodigo As Long,
                                                     ByVal usuCodigo As Long) As Task(Of Boolean)
        Dim rango As New EsquemasVarios.EventosEmisor.InutilizacionNroDeDataList With {
            .numeroTimbrado = timbrado, .establecimiento = establecimiento, .puntoExpedicion = puntoExpedicion, .inicioRango = desde,
            .finRango = hasta, .motivo = motivo, .tipoDocumentoCodigo = codComprobanteSet, .idEvento = Cancelacion.EventoInutilizacion}
        Dim solicitud As New EsquemasVarios.EventosEmisor.InutilizacionRequest With {
            .inutilizacionNroDeDataList = New List(Of EsquemasVarios.EventosEmisor.InutilizacionNroDeDataList) From {rango}}
        Dim respuesta = Await Cancelacion.EnviarEvento(Ws.RutaInutilizacion, solicitud, establecimiento, "InutilizarRangoComprobante")
        Dim resultado = Cancelacion.PrimerResultado(respuesta)
        If resultado Is Nothing Then Return False
        Call New SentInutilizacion.Inutilizacion().inutilizar(codSucursal, timbrado, puntoExpedicion, desde, hasta, serie, motivo, codComprobante, empCodigo, usuCodigo,
                                                              If(respuesta.fechaProceso = DateTime.MinValue, Now, respuesta.fechaProceso).ToString("yyyy-MM-dd HH:mm:ss"), resultado.estado, resultado.mensaje, establecimiento)
        If ProcesarDE.Aprobado(resultado.estado) Then Return True
        FnFE.MSSQL_DataSourceImp.MsgBoxAsync("La SET no aprobó la inutilización del rango " & desde & " al " & hasta & vbCrLf & resultado.mensaje)
        Return False
    End Function

End Class
