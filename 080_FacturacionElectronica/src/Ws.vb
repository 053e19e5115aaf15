Imports System.Net
Imports EsquemasFacturacionElectronica
Imports RestSharp

''' <summary>
''' Client of the electronic-invoicing web service: JSON requests to the address of
''' CONFIGURACIONDE.URL (a setting) and the paths that the settings give each request. With the
''' service down a request comes back without a status, as a failed send.
''' </summary>
Public Class Ws

    ''' <summary>A header of the request, such as X-INSIFEN-EMISOR-ID with the emitting establishment.</summary>
    Public Class Header
        Public ReadOnly Nombre As String
        Public ReadOnly Valor As String
        Public Sub New(ByVal nombre As String, ByVal valor As String)
            Me.Nombre = nombre
            Me.Valor = valor
        End Sub
    End Class

    ''' <summary>How a batch is sent; Normal (0) is production.</summary>
    Public Enum TipoProcesado
        Normal = 0
        Test = 1
        Sincrono = 2
        DocumentoElectronico = 3
        Generar = 4
        Manual = 5
        PDF = 6
        REMISION = 7
    End Enum

    Public EmpCodigo As Short
    Private ReadOnly url As String

    Public Sub New()
        Me.New(Nothing)
    End Sub

    ''' <summary>url replaces the service's address of the settings.</summary>
    Public Sub New(ByVal url As String)
        Me.url = url
    End Sub

    Private Function Cliente() As RestClient
        Dim direccion As String = If(String.IsNullOrEmpty(url), Configuracion.config.URL, url)
        Dim c As New RestClient(If(direccion, ""))
        c.Timeout = 30000
        Return c
    End Function

    ''' <summary>Posts the JSON to the path with the headers.</summary>
    Public Async Function _post(ByVal ruta As String, ByVal json As String, ByVal headers() As Header) As Task(Of IRestResponse)
        Dim request As New RestRequest(If(ruta, ""), Method.POST)
        For Each h As Header In If(headers, New Header() {})
            request.AddHeader(h.Nombre, h.Valor)
        Next
        request.AddParameter("application/json", json, ParameterType.RequestBody)
        Return Await Cliente().ExecuteAsync(request)
    End Function

    Private Async Function _get(ByVal ruta As String) As Task(Of IRestResponse)
        Return Await Cliente().ExecuteAsync(New RestRequest(If(ruta, ""), Method.GET))
    End Function

    ''' <summary>The printable copy (KuDE) of the document as base64, or "" when the service gives none.</summary>
    Public Async Function _getKUDE(ByVal cdc As String) As Task(Of String)
        Dim r = Await _get(Configuracion.config.DireccionKude & cdc)
        If r.StatusCode <> HttpStatusCode.OK Then Return ""
        Dim kude = Newtonsoft.Json.JsonConvert.DeserializeObject(Of EsquemasVarios.kuDE)(r.Content)
        Return If(kude?.kudeBase64, "")
    End Function

    ''' <summary>The authority's answer to the batch with this protocol number, or Nothing when none came.</summary>
    Public Async Function ConsultaPorLote(ByVal ruta As String, ByVal protocolo As String) As Task(Of ConsultaDocumentoElectronico.OK201)
        Dim r = Await _get(ruta & protocolo)
        If CInt(r.StatusCode) < 200 OrElse CInt(r.StatusCode) >= 300 Then Return Nothing
        Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of ConsultaDocumentoElectronico.OK201)(r.Content)
    End Function

End Class
