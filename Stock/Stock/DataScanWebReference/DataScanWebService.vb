' A SOAP-over-HTTP client for a remote document service. Each remote operation has three parts: a
' blocking method that passes one request object to the base Invoke and casts the first result; a
' pair of asynchronous methods that pass the same request to InvokeAsync; and a private callback
' that raises a typed completion event. The endpoint address is read from application settings
' when the proxy is built. The constructor, the shadowed Url and UseDefaultCredentials properties
' and IsLocalFileSystemWebService share one flag, which decides whether default credentials are
' switched off when the address moves away from a local high port. Each asynchronous operation
' caches its completion callback in its own field, and a caller must attach the matching event
' handler before the reply arrives, or the outcome is dropped.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Stock.DataScanWebReference
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members instead of into them.
    ''' DesignerCategory "code" makes the designer open the class as code. The binding name ties
    ''' every method below to that named binding of the service description. The four XmlInclude
    ''' entries add those exception types to the types the XmlSerializer for this proxy knows, even
    ''' though no method signature here mentions them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceEJBBinding", [Namespace]:="http://sodep.com.py/wsdl"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AuthorizationException)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InvalidTokenException)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AuthenticationException)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DataScanWebServiceException))>  _
    Public Class DataScanWebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for actualizarAsync. It stays Nothing until the first asynchronous
        ''' call, and then that one delegate is reused for every later call on this proxy instance.
        ''' Every other field ending in OperationCompleted below follows the same rule for its own
        ''' operation.
        ''' </summary>
        Private actualizarOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for autenticarAsync, filled in on its first use.
        ''' </summary>
        Private autenticarOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for buscarAsync; it is reused for every later buscarAsync call on this
        ''' instance.
        ''' </summary>
        Private buscarOperationCompleted As System.Threading.SendOrPostCallback
        
        Private eliminarDocumentoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private eliminarPaginasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private indexarOperationCompleted As System.Threading.SendOrPostCallback
        
        Private indexarArchivoFisicoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for insertarPdfAsync, filled in on its first use.
        ''' </summary>
        Private insertarPdfOperationCompleted As System.Threading.SendOrPostCallback
        
        Private logImportacionLotesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for obtenerCatalogoAsync, filled in on its first use.
        ''' </summary>
        Private obtenerCatalogoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerClasificacionesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerFormulariosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerGruposOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerResumenBusquedaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for obtenerRolesDelUsuarioAsync. It is separate from the obtenerRoles
        ''' field, although both operations return rol arrays.
        ''' </summary>
        Private obtenerRolesDelUsuarioOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obtenerValoresAtributosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private preImportarArchivoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private reemplazarOperationCompleted As System.Threading.SendOrPostCallback
        
        Private transferirArchivoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for vincularAsync, the last of the per-operation callback fields.
        ''' </summary>
        Private vincularOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when UseDefaultCredentials was chosen through the public property or the address
        ''' was not local at construction. False only when the constructor switched default
        ''' credentials on by itself for a local address. Only in the False state may the Url setter
        ''' turn default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds the proxy with the address from the application settings entry. The order of the
        ''' steps below matters, because the shadowed setters they call also change the explicit
        ''' flag.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below, not just the base property.
            ' A relative or malformed setting value makes New Uri in IsLocalFileSystemWebService
            ' throw, so the constructor itself fails.
            Me.Url = My.MySettings.Default.Stock_DataScanWebReference_DataScanWebService
            ' Example: a setting whose host is localhost and whose port is 8080 takes this branch.
            ' The same host on port 80, or any other host name, takes the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This write goes through the shadowed setter, which sets the explicit flag to
                ' True. The next line must stay after it to put the flag back to False, marking
                ' the choice as automatic rather than the caller's.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local address, default credentials keep whatever the base class holds.
                ' The flag is True, so later Url changes never touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than Overrides: the extra logic runs only when the property is reached
        ''' through a DataScanWebService reference. Code that sets Url through a
        ''' SoapHttpClientProtocol reference goes straight to the base property and skips the
        ''' credential reset.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' MyBase.Url is read before the assignment below, so the test compares the old
                ' address with the new value. Example: old address localhost:8080, flag False, new
                ' address on another host at port 80 gives default credentials switched off.
                ' Moving from localhost:8080 to localhost:9090 leaves them on, because the new
                ' value is still local. Because of AndAlso, the new value is only parsed when the
                ' first two tests pass, so a malformed value can throw here before Url changes.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Written through MyBase so the explicit flag stays False. Writing it through
                    ' Me.UseDefaultCredentials would mark it as the caller's choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The address is stored for every value, whether or not the credential branch ran.
                ' Every later Invoke or InvokeAsync call uses whatever address is here at that
                ' moment.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Also shadowed, so writes through a base-class reference skip the flag update below.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any write, including False, marks the setting as explicit. After that, changing
                ' Url never alters it, even when moving off a local address.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from OnactualizarOperationCompleted once per finished actualizarAsync call, and
        ''' only when at least one handler is attached. Handlers run in the synchronization context
        ''' captured when the call started.
        ''' </summary>
        Public Event actualizarCompleted As actualizarCompletedEventHandler
        
        ''' <summary>
        ''' Raised when an autenticarAsync call finishes, fails or is cancelled, carrying that
        ''' call's userState back.
        ''' </summary>
        Public Event autenticarCompleted As autenticarCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for buscarAsync. Attach the handler before starting the call, because a
        ''' reply that finds no handler is discarded.
        ''' </summary>
        Public Event buscarCompleted As buscarCompletedEventHandler
        
        Public Event eliminarDocumentoCompleted As eliminarDocumentoCompletedEventHandler
        
        Public Event eliminarPaginasCompleted As eliminarPaginasCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for indexarAsync. It is raised on cancel as well as on success or
        ''' failure, so handlers should look at Cancelled and Error first.
        ''' </summary>
        Public Event indexarCompleted As indexarCompletedEventHandler
        
        Public Event indexarArchivoFisicoCompleted As indexarArchivoFisicoCompletedEventHandler
        
        Public Event insertarPdfCompleted As insertarPdfCompletedEventHandler
        
        Public Event logImportacionLotesCompleted As logImportacionLotesCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for obtenerCatalogoAsync, raised from its private callback below.
        ''' </summary>
        Public Event obtenerCatalogoCompleted As obtenerCatalogoCompletedEventHandler
        
        Public Event obtenerClasificacionesCompleted As obtenerClasificacionesCompletedEventHandler
        
        Public Event obtenerFormulariosCompleted As obtenerFormulariosCompletedEventHandler
        
        Public Event obtenerGruposCompleted As obtenerGruposCompletedEventHandler
        
        Public Event obtenerResumenBusquedaCompleted As obtenerResumenBusquedaCompletedEventHandler
        
        Public Event obtenerRolesCompleted As obtenerRolesCompletedEventHandler
        
        Public Event obtenerRolesDelUsuarioCompleted As obtenerRolesDelUsuarioCompletedEventHandler
        
        Public Event obtenerValoresAtributosCompleted As obtenerValoresAtributosCompletedEventHandler
        
        Public Event preImportarArchivoCompleted As preImportarArchivoCompletedEventHandler
        
        Public Event reemplazarCompleted As reemplazarCompletedEventHandler
        
        Public Event transferirArchivoCompleted As transferirArchivoCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for vincularAsync, the last of the per-operation events.
        ''' </summary>
        Public Event vincularCompleted As vincularCompletedEventHandler
        
        ''' <summary>
        ''' The empty first argument sends an empty SOAPAction header. Literal use with Bare
        ''' parameter style means the actualizar object itself is written as the single body element
        ''' named actualizar. The reply element actualizarResponse is read back as the return value,
        ''' with no extra wrapper element on either side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function actualizar(<System.Xml.Serialization.XmlElementAttribute("actualizar", [Namespace]:="http://sodep.com.py/wsdl")> ByVal actualizar1 As actualizar) As <System.Xml.Serialization.XmlElementAttribute("actualizarResponse", [Namespace]:="http://sodep.com.py/wsdl")> actualizarResponse
            ' Invoke blocks the calling thread until the reply arrives or the base Timeout
            ' elapses. A SOAP fault from the service comes back as a SoapException, and a
            ' transport failure as a WebException, instead of a return value.
            Dim results() As Object = Me.Invoke("actualizar", New Object() {actualizar1})
            ' Index 0 of results holds the deserialized return element. If that entry is Nothing,
            ' CType yields Nothing rather than throwing, so callers see a null response object.
            Return CType(results(0),actualizarResponse)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. The completion event then carries Nothing in UserState, so
        ''' several calls started this way cannot be told apart from their event args.
        ''' </summary>
        Public Overloads Sub actualizarAsync(ByVal actualizar1 As actualizar)
            Me.actualizarAsync(actualizar1, Nothing)
        End Sub
        
        Public Overloads Sub actualizarAsync(ByVal actualizar1 As actualizar, ByVal userState As Object)
            ' The delegate is built on first use and kept in the field, so each later call hands
            ' the same callback to the base class.
            If (Me.actualizarOperationCompleted Is Nothing) Then
                Me.actualizarOperationCompleted = AddressOf Me.OnactualizarOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class sends the request in the background and
            ' later posts the callback through the synchronization context captured here, so on a
            ' UI thread the completion event fires on that thread.
            Me.InvokeAsync("actualizar", New Object() {actualizar1}, Me.actualizarOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's InvokeCompletedEventArgs boxed as Object. With no handler on
        ''' actualizarCompleted, the reply and any error it carries are dropped without notice.
        ''' </summary>
        Private Sub OnactualizarOperationCompleted(ByVal arg As Object)
            ' actualizarCompletedEvent is the hidden backing field VB creates for the
            ' actualizarCompleted event; Nothing means no handlers are attached.
            If (Not (Me.actualizarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged into the typed
                ' args, with this proxy as sender. This method does not inspect Error or Cancelled
                ' itself.
                RaiseEvent actualizarCompleted(Me, New actualizarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same Bare literal mapping as actualizar: the request element is autenticar and the reply
        ''' element is autenticarResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function autenticar(<System.Xml.Serialization.XmlElementAttribute("autenticar", [Namespace]:="http://sodep.com.py/wsdl")> ByVal autenticar1 As autenticar) As <System.Xml.Serialization.XmlElementAttribute("autenticarResponse", [Namespace]:="http://sodep.com.py/wsdl")> autenticarResponse
            ' Each call is a separate HTTP request. This class stores nothing from the reply, so
            ' anything a later call needs from it must be copied into that call's request object
            ' by the caller.
            Dim results() As Object = Me.Invoke("autenticar", New Object() {autenticar1})
            Return CType(results(0),autenticarResponse)
        End Function
        
        Public Overloads Sub autenticarAsync(ByVal autenticar1 As autenticar)
            Me.autenticarAsync(autenticar1, Nothing)
        End Sub
        
        ''' <summary>
        ''' A second autenticarAsync may start before the first finishes. Both share the one cached
        ''' callback, and their completions are told apart only by the userState each was given.
        ''' </summary>
        Public Overloads Sub autenticarAsync(ByVal autenticar1 As autenticar, ByVal userState As Object)
            If (Me.autenticarOperationCompleted Is Nothing) Then
                Me.autenticarOperationCompleted = AddressOf Me.OnautenticarOperationCompleted
            End If
            Me.InvokeAsync("autenticar", New Object() {autenticar1}, Me.autenticarOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Unwraps the completion of an autenticarAsync call and forwards it to autenticarCompleted
        ''' handlers, if any.
        ''' </summary>
        Private Sub OnautenticarOperationCompleted(ByVal arg As Object)
            If (Not (Me.autenticarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent autenticarCompleted(Me, New autenticarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Request and reply are the buscar and buscarResponse elements, using the same Bare
        ''' literal style.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function buscar(<System.Xml.Serialization.XmlElementAttribute("buscar", [Namespace]:="http://sodep.com.py/wsdl")> ByVal buscar1 As buscar) As <System.Xml.Serialization.XmlElementAttribute("buscarResponse", [Namespace]:="http://sodep.com.py/wsdl")> buscarResponse
            ' The string passed to Invoke must be this method's own name. The base class uses it
            ' to find the SOAP and XML attributes declared on this method, so renaming the method
            ' without the string breaks the call.
            Dim results() As Object = Me.Invoke("buscar", New Object() {buscar1})
            Return CType(results(0),buscarResponse)
        End Function
        
        Public Overloads Sub buscarAsync(ByVal buscar1 As buscar)
            Me.buscarAsync(buscar1, Nothing)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync uses the same method-name string, so the asynchronous call follows the
        ''' mapping declared on buscar.
        ''' </summary>
        Public Overloads Sub buscarAsync(ByVal buscar1 As buscar, ByVal userState As Object)
            If (Me.buscarOperationCompleted Is Nothing) Then
                Me.buscarOperationCompleted = AddressOf Me.OnbuscarOperationCompleted
            End If
            Me.InvokeAsync("buscar", New Object() {buscar1}, Me.buscarOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called once per finished buscarAsync call, after the reply, an error or a cancellation.
        ''' </summary>
        Private Sub OnbuscarOperationCompleted(ByVal arg As Object)
            If (Not (Me.buscarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent buscarCompleted(Me, New buscarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function eliminarDocumento(<System.Xml.Serialization.XmlElementAttribute("eliminarDocumento", [Namespace]:="http://sodep.com.py/wsdl")> ByVal eliminarDocumento1 As eliminarDocumento) As <System.Xml.Serialization.XmlElementAttribute("eliminarDocumentoResponse", [Namespace]:="http://sodep.com.py/wsdl")> eliminarDocumentoResponse
            ' The request goes to whatever address the Url property holds at this moment, so
            ' changing Url between calls redirects later calls.
            Dim results() As Object = Me.Invoke("eliminarDocumento", New Object() {eliminarDocumento1})
            Return CType(results(0),eliminarDocumentoResponse)
        End Function
        
        Public Overloads Sub eliminarDocumentoAsync(ByVal eliminarDocumento1 As eliminarDocumento)
            Me.eliminarDocumentoAsync(eliminarDocumento1, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is opaque to the proxy. The base class keeps it with the pending call and
        ''' hands it back unchanged in the completion event, and CancelAsync uses the same object to
        ''' pick the call to cancel.
        ''' </summary>
        Public Overloads Sub eliminarDocumentoAsync(ByVal eliminarDocumento1 As eliminarDocumento, ByVal userState As Object)
            If (Me.eliminarDocumentoOperationCompleted Is Nothing) Then
                Me.eliminarDocumentoOperationCompleted = AddressOf Me.OneliminarDocumentoOperationCompleted
            End If
            Me.InvokeAsync("eliminarDocumento", New Object() {eliminarDocumento1}, Me.eliminarDocumentoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards an eliminarDocumentoAsync completion only when a handler is attached.
        ''' </summary>
        Private Sub OneliminarDocumentoOperationCompleted(ByVal arg As Object)
            If (Not (Me.eliminarDocumentoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent eliminarDocumentoCompleted(Me, New eliminarDocumentoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function eliminarPaginas(<System.Xml.Serialization.XmlElementAttribute("eliminarPaginas", [Namespace]:="http://sodep.com.py/wsdl")> ByVal eliminarPaginas1 As eliminarPaginas) As <System.Xml.Serialization.XmlElementAttribute("eliminarPaginasResponse", [Namespace]:="http://sodep.com.py/wsdl")> eliminarPaginasResponse
            ' Whether this request carries the process's default credentials depends on
            ' UseDefaultCredentials as left by the constructor, the Url setter or the caller.
            Dim results() As Object = Me.Invoke("eliminarPaginas", New Object() {eliminarPaginas1})
            Return CType(results(0),eliminarPaginasResponse)
        End Function
        
        Public Overloads Sub eliminarPaginasAsync(ByVal eliminarPaginas1 As eliminarPaginas)
            Me.eliminarPaginasAsync(eliminarPaginas1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy callback setup as the other operations, using the eliminarPaginas field.
        ''' </summary>
        Public Overloads Sub eliminarPaginasAsync(ByVal eliminarPaginas1 As eliminarPaginas, ByVal userState As Object)
            If (Me.eliminarPaginasOperationCompleted Is Nothing) Then
                Me.eliminarPaginasOperationCompleted = AddressOf Me.OneliminarPaginasOperationCompleted
            End If
            Me.InvokeAsync("eliminarPaginas", New Object() {eliminarPaginas1}, Me.eliminarPaginasOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the base completion args in eliminarPaginasCompletedEventArgs before raising the
        ''' event.
        ''' </summary>
        Private Sub OneliminarPaginasOperationCompleted(ByVal arg As Object)
            If (Not (Me.eliminarPaginasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent eliminarPaginasCompleted(Me, New eliminarPaginasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function indexar(<System.Xml.Serialization.XmlElementAttribute("indexar", [Namespace]:="http://sodep.com.py/wsdl")> ByVal indexar1 As indexar) As <System.Xml.Serialization.XmlElementAttribute("indexarResponse", [Namespace]:="http://sodep.com.py/wsdl")> indexarResponse
            ' Blocks for up to the base Timeout, in milliseconds, before giving up with an
            ' exception.
            Dim results() As Object = Me.Invoke("indexar", New Object() {indexar1})
            Return CType(results(0),indexarResponse)
        End Function
        
        Public Overloads Sub indexarAsync(ByVal indexar1 As indexar)
            Me.indexarAsync(indexar1, Nothing)
        End Sub
        
        ''' <summary>
        ''' The request object is handed to InvokeAsync as the single element of a new argument
        ''' array, mirroring the synchronous call.
        ''' </summary>
        Public Overloads Sub indexarAsync(ByVal indexar1 As indexar, ByVal userState As Object)
            If (Me.indexarOperationCompleted Is Nothing) Then
                Me.indexarOperationCompleted = AddressOf Me.OnindexarOperationCompleted
            End If
            Me.InvokeAsync("indexar", New Object() {indexar1}, Me.indexarOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The typed args receive the raw Results array, not the cast response. How the result is
        ''' read from it is left to that args type.
        ''' </summary>
        Private Sub OnindexarOperationCompleted(ByVal arg As Object)
            If (Not (Me.indexarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent indexarCompleted(Me, New indexarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function indexarArchivoFisico(<System.Xml.Serialization.XmlElementAttribute("indexarArchivoFisico", [Namespace]:="http://sodep.com.py/wsdl")> ByVal indexarArchivoFisico1 As indexarArchivoFisico) As <System.Xml.Serialization.XmlElementAttribute("indexarArchivoFisicoResponse", [Namespace]:="http://sodep.com.py/wsdl")> indexarArchivoFisicoResponse
            ' Maps to the indexarArchivoFisico request element and the
            ' indexarArchivoFisicoResponse reply element.
            Dim results() As Object = Me.Invoke("indexarArchivoFisico", New Object() {indexarArchivoFisico1})
            Return CType(results(0),indexarArchivoFisicoResponse)
        End Function
        
        Public Overloads Sub indexarArchivoFisicoAsync(ByVal indexarArchivoFisico1 As indexarArchivoFisico)
            Me.indexarArchivoFisicoAsync(indexarArchivoFisico1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts indexarArchivoFisico without blocking; completion arrives through
        ''' indexarArchivoFisicoCompleted.
        ''' </summary>
        Public Overloads Sub indexarArchivoFisicoAsync(ByVal indexarArchivoFisico1 As indexarArchivoFisico, ByVal userState As Object)
            If (Me.indexarArchivoFisicoOperationCompleted Is Nothing) Then
                Me.indexarArchivoFisicoOperationCompleted = AddressOf Me.OnindexarArchivoFisicoOperationCompleted
            End If
            Me.InvokeAsync("indexarArchivoFisico", New Object() {indexarArchivoFisico1}, Me.indexarArchivoFisicoOperationCompleted, userState)
        End Sub
        
        Private Sub OnindexarArchivoFisicoOperationCompleted(ByVal arg As Object)
            If (Not (Me.indexarArchivoFisicoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent indexarArchivoFisicoCompleted(Me, New indexarArchivoFisicoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function insertarPdf(<System.Xml.Serialization.XmlElementAttribute("insertarPdf", [Namespace]:="http://sodep.com.py/wsdl")> ByVal insertarPdf1 As insertarPdf) As <System.Xml.Serialization.XmlElementAttribute("insertarPdfResponse", [Namespace]:="http://sodep.com.py/wsdl")> insertarPdfResponse
            ' The insertarPdf object is serialized as the whole SOAP body, so everything it
            ' carries travels in the XML of this one request.
            Dim results() As Object = Me.Invoke("insertarPdf", New Object() {insertarPdf1})
            Return CType(results(0),insertarPdfResponse)
        End Function
        
        Public Overloads Sub insertarPdfAsync(ByVal insertarPdf1 As insertarPdf)
            Me.insertarPdfAsync(insertarPdf1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Begins an insertarPdf call in the background, tagged with the caller's userState.
        ''' </summary>
        Public Overloads Sub insertarPdfAsync(ByVal insertarPdf1 As insertarPdf, ByVal userState As Object)
            If (Me.insertarPdfOperationCompleted Is Nothing) Then
                Me.insertarPdfOperationCompleted = AddressOf Me.OninsertarPdfOperationCompleted
            End If
            Me.InvokeAsync("insertarPdf", New Object() {insertarPdf1}, Me.insertarPdfOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises insertarPdfCompleted with the reply, any error and the cancel flag of that call.
        ''' </summary>
        Private Sub OninsertarPdfOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertarPdfCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertarPdfCompleted(Me, New insertarPdfCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function logImportacionLotes(<System.Xml.Serialization.XmlElementAttribute("logImportacionLotes", [Namespace]:="http://sodep.com.py/wsdl")> ByVal logImportacionLotes1 As logImportacionLotes) As <System.Xml.Serialization.XmlElementAttribute("logImportacionLotesResponse", [Namespace]:="http://sodep.com.py/wsdl")> logImportacionLotesResponse
            ' Sends one logImportacionLotes request and returns the logImportacionLotesResponse
            ' element read from the reply.
            Dim results() As Object = Me.Invoke("logImportacionLotes", New Object() {logImportacionLotes1})
            Return CType(results(0),logImportacionLotesResponse)
        End Function
        
        Public Overloads Sub logImportacionLotesAsync(ByVal logImportacionLotes1 As logImportacionLotes)
            Me.logImportacionLotesAsync(logImportacionLotes1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses the logImportacionLotes callback field, created on the first asynchronous call.
        ''' </summary>
        Public Overloads Sub logImportacionLotesAsync(ByVal logImportacionLotes1 As logImportacionLotes, ByVal userState As Object)
            If (Me.logImportacionLotesOperationCompleted Is Nothing) Then
                Me.logImportacionLotesOperationCompleted = AddressOf Me.OnlogImportacionLotesOperationCompleted
            End If
            Me.InvokeAsync("logImportacionLotes", New Object() {logImportacionLotes1}, Me.logImportacionLotesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Drops the completion silently if nothing is subscribed to logImportacionLotesCompleted.
        ''' </summary>
        Private Sub OnlogImportacionLotesOperationCompleted(ByVal arg As Object)
            If (Not (Me.logImportacionLotesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent logImportacionLotesCompleted(Me, New logImportacionLotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function obtenerCatalogo(<System.Xml.Serialization.XmlElementAttribute("obtenerCatalogo", [Namespace]:="http://sodep.com.py/wsdl")> ByVal obtenerCatalogo1 As obtenerCatalogo) As <System.Xml.Serialization.XmlElementAttribute("obtenerCatalogoResponse", [Namespace]:="http://sodep.com.py/wsdl")> obtenerCatalogoResponse
            ' Blocking call whose reply element obtenerCatalogoResponse is cast to its response
            ' type.
            Dim results() As Object = Me.Invoke("obtenerCatalogo", New Object() {obtenerCatalogo1})
            Return CType(results(0),obtenerCatalogoResponse)
        End Function
        
        Public Overloads Sub obtenerCatalogoAsync(ByVal obtenerCatalogo1 As obtenerCatalogo)
            Me.obtenerCatalogoAsync(obtenerCatalogo1, Nothing)
        End Sub
        
        Public Overloads Sub obtenerCatalogoAsync(ByVal obtenerCatalogo1 As obtenerCatalogo, ByVal userState As Object)
            If (Me.obtenerCatalogoOperationCompleted Is Nothing) Then
                Me.obtenerCatalogoOperationCompleted = AddressOf Me.OnobtenerCatalogoOperationCompleted
            End If
            ' The asynchronous form of obtenerCatalogo; its completion is raised through
            ' obtenerCatalogoCompleted.
            Me.InvokeAsync("obtenerCatalogo", New Object() {obtenerCatalogo1}, Me.obtenerCatalogoOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerCatalogoOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerCatalogoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerCatalogoCompleted(Me, New obtenerCatalogoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the element-returning methods, the reply here is an array. The
        ''' obtenerClasificacionesResponse element holds repeated children named return, with no
        ''' namespace prefix and none of them nil, and each child becomes one clasificacion.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function obtenerClasificaciones(<System.Xml.Serialization.XmlElementAttribute("obtenerClasificaciones", [Namespace]:="http://sodep.com.py/wsdl")> ByVal obtenerClasificaciones1 As obtenerClasificaciones) As <System.Xml.Serialization.XmlArrayAttribute("obtenerClasificacionesResponse", [Namespace]:="http://sodep.com.py/wsdl"), System.Xml.Serialization.XmlArrayItemAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)> clasificacion()
            Dim results() As Object = Me.Invoke("obtenerClasificaciones", New Object() {obtenerClasificaciones1})
            ' The cast is to the clasificacion array type. A Nothing entry stays Nothing, so
            ' callers should check before reading Length or indexing.
            Return CType(results(0),clasificacion())
        End Function
        
        Public Overloads Sub obtenerClasificacionesAsync(ByVal obtenerClasificaciones1 As obtenerClasificaciones)
            Me.obtenerClasificacionesAsync(obtenerClasificaciones1, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array result reaches the event args in the raw Results entry, the same way as the
        ''' element-returning operations.
        ''' </summary>
        Public Overloads Sub obtenerClasificacionesAsync(ByVal obtenerClasificaciones1 As obtenerClasificaciones, ByVal userState As Object)
            If (Me.obtenerClasificacionesOperationCompleted Is Nothing) Then
                Me.obtenerClasificacionesOperationCompleted = AddressOf Me.OnobtenerClasificacionesOperationCompleted
            End If
            Me.InvokeAsync("obtenerClasificaciones", New Object() {obtenerClasificaciones1}, Me.obtenerClasificacionesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completion of an obtenerClasificacionesAsync call to its event handlers.
        ''' </summary>
        Private Sub OnobtenerClasificacionesOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerClasificacionesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerClasificacionesCompleted(Me, New obtenerClasificacionesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same array mapping as obtenerClasificaciones: children named return, one per formulario.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function obtenerFormularios(<System.Xml.Serialization.XmlElementAttribute("obtenerFormularios", [Namespace]:="http://sodep.com.py/wsdl")> ByVal obtenerFormularios1 As obtenerFormularios) As <System.Xml.Serialization.XmlArrayAttribute("obtenerFormulariosResponse", [Namespace]:="http://sodep.com.py/wsdl"), System.Xml.Serialization.XmlArrayItemAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)> formulario()
            Dim results() As Object = Me.Invoke("obtenerFormularios", New Object() {obtenerFormularios1})
            ' Returns the formulario array read from the reply, or Nothing when the first result
            ' entry is Nothing.
            Return CType(results(0),formulario())
        End Function
        
        Public Overloads Sub obtenerFormulariosAsync(ByVal obtenerFormularios1 As obtenerFormularios)
            Me.obtenerFormulariosAsync(obtenerFormularios1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form of obtenerFormularios, keyed by userState.
        ''' </summary>
        Public Overloads Sub obtenerFormulariosAsync(ByVal obtenerFormularios1 As obtenerFormularios, ByVal userState As Object)
            If (Me.obtenerFormulariosOperationCompleted Is Nothing) Then
                Me.obtenerFormulariosOperationCompleted = AddressOf Me.OnobtenerFormulariosOperationCompleted
            End If
            Me.InvokeAsync("obtenerFormularios", New Object() {obtenerFormularios1}, Me.obtenerFormulariosOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerFormulariosOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerFormulariosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerFormulariosCompleted(Me, New obtenerFormulariosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Array reply of grupo items, each read from a return child of obtenerGruposResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function obtenerGrupos(<System.Xml.Serialization.XmlElementAttribute("obtenerGrupos", [Namespace]:="http://sodep.com.py/wsdl")> ByVal obtenerGrupos1 As obtenerGrupos) As <System.Xml.Serialization.XmlArrayAttribute("obtenerGruposResponse", [Namespace]:="http://sodep.com.py/wsdl"), System.Xml.Serialization.XmlArrayItemAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)> grupo()
            Dim results() As Object = Me.Invoke("obtenerGrupos", New Object() {obtenerGrupos1})
            ' The first result entry is cast to a grupo array; a Nothing entry stays Nothing.
            Return CType(results(0),grupo())
        End Function
        
        Public Overloads Sub obtenerGruposAsync(ByVal obtenerGrupos1 As obtenerGrupos)
            Me.obtenerGruposAsync(obtenerGrupos1, Nothing)
        End Sub
        
        Public Overloads Sub obtenerGruposAsync(ByVal obtenerGrupos1 As obtenerGrupos, ByVal userState As Object)
            If (Me.obtenerGruposOperationCompleted Is Nothing) Then
                Me.obtenerGruposOperationCompleted = AddressOf Me.OnobtenerGruposOperationCompleted
            End If
            Me.InvokeAsync("obtenerGrupos", New Object() {obtenerGrupos1}, Me.obtenerGruposOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises obtenerGruposCompleted only when someone is subscribed.
        ''' </summary>
        Private Sub OnobtenerGruposOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerGruposCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerGruposCompleted(Me, New obtenerGruposCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a single response object rather than an array, like the first group of
        ''' operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function obtenerResumenBusqueda(<System.Xml.Serialization.XmlElementAttribute("obtenerResumenBusqueda", [Namespace]:="http://sodep.com.py/wsdl")> ByVal obtenerResumenBusqueda1 As obtenerResumenBusqueda) As <System.Xml.Serialization.XmlElementAttribute("obtenerResumenBusquedaResponse", [Namespace]:="http://sodep.com.py/wsdl")> obtenerResumenBusquedaResponse
            ' One request element obtenerResumenBusqueda goes out, and the
            ' obtenerResumenBusquedaResponse element is read back.
            Dim results() As Object = Me.Invoke("obtenerResumenBusqueda", New Object() {obtenerResumenBusqueda1})
            Return CType(results(0),obtenerResumenBusquedaResponse)
        End Function
        
        Public Overloads Sub obtenerResumenBusquedaAsync(ByVal obtenerResumenBusqueda1 As obtenerResumenBusqueda)
            Me.obtenerResumenBusquedaAsync(obtenerResumenBusqueda1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts obtenerResumenBusqueda in the background using its own cached callback.
        ''' </summary>
        Public Overloads Sub obtenerResumenBusquedaAsync(ByVal obtenerResumenBusqueda1 As obtenerResumenBusqueda, ByVal userState As Object)
            If (Me.obtenerResumenBusquedaOperationCompleted Is Nothing) Then
                Me.obtenerResumenBusquedaOperationCompleted = AddressOf Me.OnobtenerResumenBusquedaOperationCompleted
            End If
            Me.InvokeAsync("obtenerResumenBusqueda", New Object() {obtenerResumenBusqueda1}, Me.obtenerResumenBusquedaOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerResumenBusquedaOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerResumenBusquedaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerResumenBusquedaCompleted(Me, New obtenerResumenBusquedaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Array reply of rol items, each a return child of obtenerRolesResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function obtenerRoles(<System.Xml.Serialization.XmlElementAttribute("obtenerRoles", [Namespace]:="http://sodep.com.py/wsdl")> ByVal obtenerRoles1 As obtenerRoles) As <System.Xml.Serialization.XmlArrayAttribute("obtenerRolesResponse", [Namespace]:="http://sodep.com.py/wsdl"), System.Xml.Serialization.XmlArrayItemAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)> rol()
            Dim results() As Object = Me.Invoke("obtenerRoles", New Object() {obtenerRoles1})
            ' The cast is to a rol array, the same element type that obtenerRolesDelUsuario
            ' returns.
            Return CType(results(0),rol())
        End Function
        
        Public Overloads Sub obtenerRolesAsync(ByVal obtenerRoles1 As obtenerRoles)
            Me.obtenerRolesAsync(obtenerRoles1, Nothing)
        End Sub
        
        Public Overloads Sub obtenerRolesAsync(ByVal obtenerRoles1 As obtenerRoles, ByVal userState As Object)
            If (Me.obtenerRolesOperationCompleted Is Nothing) Then
                Me.obtenerRolesOperationCompleted = AddressOf Me.OnobtenerRolesOperationCompleted
            End If
            Me.InvokeAsync("obtenerRoles", New Object() {obtenerRoles1}, Me.obtenerRolesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards obtenerRoles completions, including failures, through Error.
        ''' </summary>
        Private Sub OnobtenerRolesOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerRolesCompleted(Me, New obtenerRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shares the rol item type with obtenerRoles but has its own request type, reply element
        ''' name, callback field and event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function obtenerRolesDelUsuario(<System.Xml.Serialization.XmlElementAttribute("obtenerRolesDelUsuario", [Namespace]:="http://sodep.com.py/wsdl")> ByVal obtenerRolesDelUsuario1 As obtenerRolesDelUsuario) As <System.Xml.Serialization.XmlArrayAttribute("obtenerRolesDelUsuarioResponse", [Namespace]:="http://sodep.com.py/wsdl"), System.Xml.Serialization.XmlArrayItemAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)> rol()
            Dim results() As Object = Me.Invoke("obtenerRolesDelUsuario", New Object() {obtenerRolesDelUsuario1})
            ' Same cast as obtenerRoles, so both operations hand callers the same rol array shape.
            Return CType(results(0),rol())
        End Function
        
        Public Overloads Sub obtenerRolesDelUsuarioAsync(ByVal obtenerRolesDelUsuario1 As obtenerRolesDelUsuario)
            Me.obtenerRolesDelUsuarioAsync(obtenerRolesDelUsuario1, Nothing)
        End Sub
        
        ''' <summary>
        ''' A separate callback field keeps obtenerRolesDelUsuario completions from being routed to
        ''' obtenerRolesCompleted.
        ''' </summary>
        Public Overloads Sub obtenerRolesDelUsuarioAsync(ByVal obtenerRolesDelUsuario1 As obtenerRolesDelUsuario, ByVal userState As Object)
            If (Me.obtenerRolesDelUsuarioOperationCompleted Is Nothing) Then
                Me.obtenerRolesDelUsuarioOperationCompleted = AddressOf Me.OnobtenerRolesDelUsuarioOperationCompleted
            End If
            Me.InvokeAsync("obtenerRolesDelUsuario", New Object() {obtenerRolesDelUsuario1}, Me.obtenerRolesDelUsuarioOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerRolesDelUsuarioOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerRolesDelUsuarioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerRolesDelUsuarioCompleted(Me, New obtenerRolesDelUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Array reply of valor items, taken from the return children of
        ''' obtenerValoresAtributosResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function obtenerValoresAtributos(<System.Xml.Serialization.XmlElementAttribute("obtenerValoresAtributos", [Namespace]:="http://sodep.com.py/wsdl")> ByVal obtenerValoresAtributos1 As obtenerValoresAtributos) As <System.Xml.Serialization.XmlArrayAttribute("obtenerValoresAtributosResponse", [Namespace]:="http://sodep.com.py/wsdl"), System.Xml.Serialization.XmlArrayItemAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)> valor()
            Dim results() As Object = Me.Invoke("obtenerValoresAtributos", New Object() {obtenerValoresAtributos1})
            ' The cast is to a valor array; a Nothing entry stays Nothing.
            Return CType(results(0),valor())
        End Function
        
        Public Overloads Sub obtenerValoresAtributosAsync(ByVal obtenerValoresAtributos1 As obtenerValoresAtributos)
            Me.obtenerValoresAtributosAsync(obtenerValoresAtributos1, Nothing)
        End Sub
        
        Public Overloads Sub obtenerValoresAtributosAsync(ByVal obtenerValoresAtributos1 As obtenerValoresAtributos, ByVal userState As Object)
            If (Me.obtenerValoresAtributosOperationCompleted Is Nothing) Then
                Me.obtenerValoresAtributosOperationCompleted = AddressOf Me.OnobtenerValoresAtributosOperationCompleted
            End If
            Me.InvokeAsync("obtenerValoresAtributos", New Object() {obtenerValoresAtributos1}, Me.obtenerValoresAtributosOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises obtenerValoresAtributosCompleted with the raw results for the typed args to
        ''' interpret.
        ''' </summary>
        Private Sub OnobtenerValoresAtributosOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerValoresAtributosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerValoresAtributosCompleted(Me, New obtenerValoresAtributosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function preImportarArchivo(<System.Xml.Serialization.XmlElementAttribute("preImportarArchivo", [Namespace]:="http://sodep.com.py/wsdl")> ByVal preImportarArchivo1 As preImportarArchivo) As <System.Xml.Serialization.XmlElementAttribute("preImportarArchivoResponse", [Namespace]:="http://sodep.com.py/wsdl")> preImportarArchivoResponse
            ' Blocking call for the preImportarArchivo operation, returning its response element.
            Dim results() As Object = Me.Invoke("preImportarArchivo", New Object() {preImportarArchivo1})
            Return CType(results(0),preImportarArchivoResponse)
        End Function
        
        Public Overloads Sub preImportarArchivoAsync(ByVal preImportarArchivo1 As preImportarArchivo)
            Me.preImportarArchivoAsync(preImportarArchivo1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form of preImportarArchivo; the reply comes back through
        ''' preImportarArchivoCompleted.
        ''' </summary>
        Public Overloads Sub preImportarArchivoAsync(ByVal preImportarArchivo1 As preImportarArchivo, ByVal userState As Object)
            If (Me.preImportarArchivoOperationCompleted Is Nothing) Then
                Me.preImportarArchivoOperationCompleted = AddressOf Me.OnpreImportarArchivoOperationCompleted
            End If
            Me.InvokeAsync("preImportarArchivo", New Object() {preImportarArchivo1}, Me.preImportarArchivoOperationCompleted, userState)
        End Sub
        
        Private Sub OnpreImportarArchivoOperationCompleted(ByVal arg As Object)
            If (Not (Me.preImportarArchivoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent preImportarArchivoCompleted(Me, New preImportarArchivoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function reemplazar(<System.Xml.Serialization.XmlElementAttribute("reemplazar", [Namespace]:="http://sodep.com.py/wsdl")> ByVal reemplazar1 As reemplazar) As <System.Xml.Serialization.XmlElementAttribute("reemplazarResponse", [Namespace]:="http://sodep.com.py/wsdl")> reemplazarResponse
            ' Sends the reemplazar request and casts the reemplazarResponse element it gets back.
            Dim results() As Object = Me.Invoke("reemplazar", New Object() {reemplazar1})
            Return CType(results(0),reemplazarResponse)
        End Function
        
        Public Overloads Sub reemplazarAsync(ByVal reemplazar1 As reemplazar)
            Me.reemplazarAsync(reemplazar1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts reemplazar without blocking, tagging the pending call with userState.
        ''' </summary>
        Public Overloads Sub reemplazarAsync(ByVal reemplazar1 As reemplazar, ByVal userState As Object)
            If (Me.reemplazarOperationCompleted Is Nothing) Then
                Me.reemplazarOperationCompleted = AddressOf Me.OnreemplazarOperationCompleted
            End If
            Me.InvokeAsync("reemplazar", New Object() {reemplazar1}, Me.reemplazarOperationCompleted, userState)
        End Sub
        
        Private Sub OnreemplazarOperationCompleted(ByVal arg As Object)
            If (Not (Me.reemplazarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent reemplazarCompleted(Me, New reemplazarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function transferirArchivo(<System.Xml.Serialization.XmlElementAttribute("transferirArchivo", [Namespace]:="http://sodep.com.py/wsdl")> ByVal transferirArchivo1 As transferirArchivo) As <System.Xml.Serialization.XmlElementAttribute("transferirArchivoResponse", [Namespace]:="http://sodep.com.py/wsdl")> transferirArchivoResponse
            ' Blocks until transferirArchivoResponse arrives or the call fails with an exception.
            Dim results() As Object = Me.Invoke("transferirArchivo", New Object() {transferirArchivo1})
            Return CType(results(0),transferirArchivoResponse)
        End Function
        
        Public Overloads Sub transferirArchivoAsync(ByVal transferirArchivo1 As transferirArchivo)
            Me.transferirArchivoAsync(transferirArchivo1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form of transferirArchivo, completing through its own event.
        ''' </summary>
        Public Overloads Sub transferirArchivoAsync(ByVal transferirArchivo1 As transferirArchivo, ByVal userState As Object)
            If (Me.transferirArchivoOperationCompleted Is Nothing) Then
                Me.transferirArchivoOperationCompleted = AddressOf Me.OntransferirArchivoOperationCompleted
            End If
            Me.InvokeAsync("transferirArchivo", New Object() {transferirArchivo1}, Me.transferirArchivoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Without a transferirArchivoCompleted handler, the outcome of the call is discarded.
        ''' </summary>
        Private Sub OntransferirArchivoOperationCompleted(ByVal arg As Object)
            If (Not (Me.transferirArchivoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent transferirArchivoCompleted(Me, New transferirArchivoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function vincular(<System.Xml.Serialization.XmlElementAttribute("vincular", [Namespace]:="http://sodep.com.py/wsdl")> ByVal vincular1 As vincular) As <System.Xml.Serialization.XmlElementAttribute("vincularResponse", [Namespace]:="http://sodep.com.py/wsdl")> vincularResponse
            ' Sends the vincular request and returns the vincularResponse element read from the
            ' reply.
            Dim results() As Object = Me.Invoke("vincular", New Object() {vincular1})
            Return CType(results(0),vincularResponse)
        End Function
        
        Public Overloads Sub vincularAsync(ByVal vincular1 As vincular)
            Me.vincularAsync(vincular1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts vincular in the background, using the last of the cached callbacks.
        ''' </summary>
        Public Overloads Sub vincularAsync(ByVal vincular1 As vincular, ByVal userState As Object)
            If (Me.vincularOperationCompleted Is Nothing) Then
                Me.vincularOperationCompleted = AddressOf Me.OnvincularOperationCompleted
            End If
            Me.InvokeAsync("vincular", New Object() {vincular1}, Me.vincularOperationCompleted, userState)
        End Sub
        
        Private Sub OnvincularOperationCompleted(ByVal arg As Object)
            If (Not (Me.vincularCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent vincularCompleted(Me, New vincularCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base CancelAsync, which is protected in the base class, so callers can reach
        ''' it. It cancels the pending asynchronous call started with this same userState object,
        ''' and that call's completion event then reports Cancelled when a handler is attached.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an address counts as local for the default-credential rule shared by the
        ''' constructor and the Url setter. Nothing and the empty string return False before any
        ''' parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri needs an absolute address and throws UriFormatException for a relative or
            ' malformed one. That exception surfaces from the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
