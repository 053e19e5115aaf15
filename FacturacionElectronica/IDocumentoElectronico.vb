''' <summary>
''' An electronic document (sale, credit note, debit note, remission, self-invoice) that is sent to
''' the tax authority one by one or in a batch, with the callbacks for its mail and cancellation.
''' </summary>
Public Interface IDocumentoElectronico
    Event ProcesoConcluido()
    Property AccionCancelacion As Action(Of String)
    Property EnvioCorreo As Action(Of String)
    ReadOnly Property ProcesarDE As ProcesarDE
    Function getLog() As LogFE
    Function ProcesarDocumentoElectronicoSincrono(ByVal codigo As Long, ByVal EnviarMail As Boolean) As Task(Of Boolean)
    Function ProcesarDocumentoElectronicoAsincrono(ByVal documentos As DataTable, ByVal Establecimiento As String, ByVal codComprobante As Integer, ByVal tipoEnvio As Ws.TipoProcesado, Optional ByVal EnviarMail As Boolean = False) As Task(Of Boolean)
    Sub DocumentoAprobado(ByVal cdc As String)
End Interface
