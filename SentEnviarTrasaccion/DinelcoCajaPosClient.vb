' Sends transaction requests to a remote terminal service as JSON over HTTP POST and turns the
' JSON replies into typed response objects. Each public method fixes one endpoint path and hands
' off to a private helper. Every helper does the same steps in order: join the path to the base
' URL, serialize the request, save a copy to disk, post it, read the body, throw on a non-success
' status, and deserialize. All calls share the single HttpClient built in the constructor.
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' Wraps the four transaction endpoints of the terminal service. Each operation saves its request
''' to its own file in the application folder (the create request only in debug builds), so a query never overwrites the copy saved by the
''' last create, cancel or reversal.
''' </summary>
Public Class DinelcoCajaPosClient
    Private ReadOnly _http As HttpClient
    Private ReadOnly _baseUrl As String

    Public Sub New(baseUrl As String)
        _baseUrl = baseUrl.TrimEnd("/"c)
        ' This one client is reused by every call on the instance. The header setup below
        ' therefore applies to all four operations.
        _http = New HttpClient()
        _http.Timeout = JalvoTec.FromSeconds(30)
        _http.DefaultRequestHeaders.Clear()
        _http.DefaultRequestHeaders.Add("Accept", "*/*")
    End Sub

    ' ===== Métodos principales =====
    Public Async Function CrearTransaccionAsync(request As CreateTransactionRequest) As Task(Of CreateTransactionResponse)
        ' Create is routed to PostAsync, the helper whose disk write is compiled only in DEBUG
        ' builds.
        Return Await PostAsync(Of CreateTransactionResponse)("/cajapos-venta/transaction/create", request)
    End Function

    Public Async Function ConsultarTransaccionAsync(request As BasicTransactionRequest) As Task(Of TransactionResponse)
        ' Query, cancel and reverse each go to their own helper, which differs from the others
        ' only in the file name it writes to.
        Return Await PostAsyncquery(Of TransactionResponse)("/cajapos-venta/transaction/query", request)
    End Function

    Public Async Function CancelarTransaccionAsync(request As BasicTransactionRequest) As Task(Of TransactionResponse)
        Return Await PostAsynccancel(Of TransactionResponse)("/cajapos-venta/transaction/cancel", request)
    End Function

    Public Async Function ReversarTransaccionAsync(request As ReverseTransactionRequest) As Task(Of TransactionResponse)
        Return Await PostAsyncreverse(Of TransactionResponse)("/cajapos-venta/transaction/reverse", request)
    End Function

    ' ===== Método genérico =====
    Private Async Function PostAsyncreverse(Of T)(endpoint As String, data As Object) As Task(Of T)
        Dim url As String = _baseUrl & endpoint
        ' The indented text is both the saved copy and the request body, so the file matches
        ' exactly what was sent.
        Dim json As String = JsonConvert.SerializeObject(data, Formatting.Indented)

        ' 💾 Guardar JSON que se envía (para depuración)
        Dim rutaBase As String = AppDomain.CurrentDomain.BaseDirectory
        Dim rutaArchivo As String = IO.Path.Combine(rutaBase, "ultima_reversion_pos.json")
        ' The file is written before posting, so it still holds the request if the post fails or
        ' times out. If the write throws, nothing is sent. Each call overwrites the previous copy.
        IO.File.WriteAllText(rutaArchivo, json)

        Dim content As New StringContent(json, Encoding.UTF8, "application/json")

        Dim resp As HttpResponseMessage = Await _http.PostAsync(url, content)
        Dim respContent As String = Await resp.Content.ReadAsStringAsync()

        ' The body is read even on failure so the plain Exception can carry both the status code
        ' and the server's text to the caller.
        If Not resp.IsSuccessStatusCode Then
            Throw New Exception($"Error Dinelco POS ({resp.StatusCode}): {respContent}")
        End If

        ' Newtonsoft's default settings are used, so JSON fields with no match in T are ignored
        ' rather than causing an error.
        Return JsonConvert.DeserializeObject(Of T)(respContent)
    End Function

    ' ===== Método genérico =====
    Private Async Function PostAsync(Of T)(endpoint As String, data As Object) As Task(Of T)
        Dim url As String = _baseUrl & endpoint
        Dim json As String = JsonConvert.SerializeObject(data, Formatting.Indented)

        ' 💾 Guardar JSON que se envía (para depuración)
        Dim rutaBase As String = AppDomain.CurrentDomain.BaseDirectory
        ' The path is built in every build, but in release builds it goes unused because the write
        ' below is compiled out.
        Dim rutaArchivo As String = IO.Path.Combine(rutaBase, "ultimo_envio_pos.json")
#If DEBUG Then
        IO.File.WriteAllText(rutaArchivo, json)
#End If

        Dim content As New StringContent(json, Encoding.UTF8, "application/json")

        Dim resp As HttpResponseMessage = Await _http.PostAsync(url, content)
        Dim respContent As String = Await resp.Content.ReadAsStringAsync()

        If Not resp.IsSuccessStatusCode Then
            Throw New Exception($"Error Dinelco POS ({resp.StatusCode}): {respContent}")
        End If

        Return JsonConvert.DeserializeObject(Of T)(respContent)
    End Function

    ' ===== Método genérico =====
    Private Async Function PostAsyncquery(Of T)(endpoint As String, data As Object) As Task(Of T)
        Dim url As String = _baseUrl & endpoint
        Dim json As String = JsonConvert.SerializeObject(data, Formatting.Indented)

        ' 💾 Guardar JSON que se envía (para depuración)
        Dim rutaBase As String = AppDomain.CurrentDomain.BaseDirectory
        ' Apart from this file name, this helper is identical to PostAsyncreverse: it writes in
        ' all builds, before the request is sent.
        Dim rutaArchivo As String = IO.Path.Combine(rutaBase, "ultima_consulta_pos.json")
        IO.File.WriteAllText(rutaArchivo, json)
        Dim content As New StringContent(json, Encoding.UTF8, "application/json")

        Dim resp As HttpResponseMessage = Await _http.PostAsync(url, content)
        Dim respContent As String = Await resp.Content.ReadAsStringAsync()

        If Not resp.IsSuccessStatusCode Then
            Throw New Exception($"Error Dinelco POS ({resp.StatusCode}): {respContent}")
        End If

        Return JsonConvert.DeserializeObject(Of T)(respContent)
    End Function

    ' ===== Método genérico =====
    Private Async Function PostAsynccancel(Of T)(endpoint As String, data As Object) As Task(Of T)
        Dim url As String = _baseUrl & endpoint
        Dim json As String = JsonConvert.SerializeObject(data, Formatting.Indented)

        ' 💾 Guardar JSON que se envía (para depuración)
        Dim rutaBase As String = AppDomain.CurrentDomain.BaseDirectory
        ' Apart from this file name, the same save, post, status check and deserialize sequence as
        ' the other helpers applies here.
        Dim rutaArchivo As String = IO.Path.Combine(rutaBase, "ultima_cancelacion_pos.json")
        IO.File.WriteAllText(rutaArchivo, json)
        Dim content As New StringContent(json, Encoding.UTF8, "application/json")

        Dim resp As HttpResponseMessage = Await _http.PostAsync(url, content)
        Dim respContent As String = Await resp.Content.ReadAsStringAsync()

        If Not resp.IsSuccessStatusCode Then
            Throw New Exception($"Error Dinelco POS ({resp.StatusCode}): {respContent}")
        End If

        Return JsonConvert.DeserializeObject(Of T)(respContent)
    End Function

End Class
