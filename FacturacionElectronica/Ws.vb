Imports System.Net
Imports EsquemasFacturacionElectronica
Imports RestSharp

''' <summary>
''' Client of the electronic-invoicing web service: JSON requests to the address of
''' CONFIGURACIONDE.URL (a setting) and the paths that the settings give each request. With the
''' service down a request comes back without a status, as a failed send.
''' </summary>
Partial Public Class Ws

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

    ''' <summary>The paths of the issuer's events under the service's address.</summary>
    Public Const RutaCancelacion As String = "eventos/cancelacion"
    Public Const RutaInutilizacion As String = "eventos/inutilizacion"
    Public Const RutaNominacion As String = "eventos/nominacion"

    ''' <summary>timeout in milliseconds; 0 gives 30 seconds.</summary>
    Private Function Cliente(Optional ByVal timeout As Integer = 0) As RestClient
        Dim direccion As String = If(String.IsNullOrEmpty(url), Configuracion.config.URL, url)
        Dim c As New RestClient(If(direccion, ""))
        c.Timeout = If(timeout > 0, timeout, 30000)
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

    ''' <summary>The authority's record of the taxpayer (the RUC without its check digit), Nothing when the service gives none.</summary>
    Private Function ConsultarRuc(ByVal ruc As String, ByVal timeout As Integer) As EsquemasVarios.Ruc
        Dim r = Cliente(timeout).Execute(New RestRequest(Configuracion.config.DireccionRuc & ruc, Method.GET))
        If r.StatusCode <> HttpStatusCode.OK Then Return Nothing
        Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of EsquemasVarios.Ruc)(r.Content)
    End Function

    Private Shared Function SinDigito(ByVal documento As String) As String
        documento = If(documento, "").Trim
        If documento.Contains("-") Then documento = documento.Substring(0, documento.LastIndexOf("-"c))
        Return documento
    End Function

    Private Shared Sub Avisar(ByVal aviso As WinPopup.WinPopup, ByVal texto As String)
        If aviso Is Nothing Then
            FnFE.MSSQL_DataSourceImp.MsgBoxAsync(texto, MsgBoxStyle.Information, "Consulta RUC")
            Exit Sub
        End If
        aviso.WinPopupTitulo = "Consulta RUC"
        aviso.WinPopupMensaje = texto
        aviso.WinPopupAutoHide = True
        aviso.WinPopupAutoShow = True
    End Sub

    ''' <summary>
    ''' Checks the RUC of the customer of this number with the authority before the sale: a taxpayer
    ''' that does not exist or is not ACTIVO, or a service that cannot be asked, is told in the popup
    ''' and the customer box takes the focus back. It is a warning: cmdGrabar is left as the screen
    ''' has it. A customer without RUC is not checked. timeout in milliseconds, 0 for 30 seconds.
    ''' </summary>
    Public Sub _consultaruc(ByVal txtCliente As TextBox, ByVal cmdGrabar As Button, ByVal aviso As WinPopup.WinPopup, ByVal timeout As Integer)
        Dim ruc As String = SinDigito(Configuracion.dSource.GetRucCliente(txtCliente.Text, Configuracion.EmpCodigo))
        If ruc = "" OrElse ruc = "0" Then Exit Sub
        Dim datos = ConsultarRuc(ruc, timeout)
        If datos Is Nothing Then
            Avisar(aviso, "No se pudo consultar el RUC " & ruc & " en la SET")
        ElseIf String.IsNullOrEmpty(datos.razonSocial) Then
            Avisar(aviso, "El RUC " & ruc & " no existe en la SET" & If(String.IsNullOrEmpty(datos.msgRpta), "", ": " & datos.msgRpta))
            txtCliente.Focus()
        ElseIf Not String.Equals(If(datos.estado, "").Trim, "ACTIVO", StringComparison.OrdinalIgnoreCase) Then
            Avisar(aviso, "El RUC " & ruc & " (" & datos.razonSocial & ") se encuentra " & datos.estado & " en la SET")
            txtCliente.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A new customer's data from the authority: the RUC typed (or else the identity number) is
    ''' looked up; when the taxpayer exists its name goes to txtApellido and, with no RUC typed, its
    ''' RUC with the check digit to txtRUC. Its state, or why there is none, is told in the popup.
    ''' </summary>
    Public Sub consultarucnuevo(ByVal txtRUC As TextBox, ByVal txtCI As TextBox, ByVal txtApellido As TextBox, ByVal aviso As WinPopup.WinPopup, ByVal timeout As Integer)
        Dim documento As String = SinDigito(If(txtRUC.Text.Trim <> "", txtRUC.Text, txtCI.Text))
        If documento = "" OrElse documento = "0" Then Exit Sub
        Dim datos = ConsultarRuc(documento, timeout)
        If datos Is Nothing Then
            Avisar(aviso, "No se pudo consultar el RUC " & documento & " en la SET")
        ElseIf String.IsNullOrEmpty(datos.razonSocial) Then
            Avisar(aviso, "El documento " & documento & " no existe en la SET")
        Else
            txtApellido.Text = datos.razonSocial.Trim
            If txtRUC.Text.Trim = "" Then txtRUC.Text = If(datos.ruc, documento).Trim & "-" & New Funcion.Funcion().getDV(If(datos.ruc, documento).Trim)
            Avisar(aviso, datos.razonSocial.Trim & ": " & datos.estado)
        End If
    End Sub

    ''' <summary>The authority's answer to the batch with this protocol number, or Nothing when none came.</summary>
    Public Async Function ConsultaPorLote(ByVal ruta As String, ByVal protocolo As String) As Task(Of ConsultaDocumentoElectronico.OK201)
        Dim r = Await _get(ruta & protocolo)
        If CInt(r.StatusCode) < 200 OrElse CInt(r.StatusCode) >= 300 Then Return Nothing
        Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of ConsultaDocumentoElectronico.OK201)(r.Content)
    End Function

End Class
