' Carries the outcomes of asynchronous web service calls back to their callers, and defines the
' comparison kinds a search criterion can use. Each operation gets a delegate with the usual
' sender-plus-arguments shape, and most of those delegates are paired here with an arguments class
' derived from AsyncCompletedEventArgs. Whoever raises a completion event builds the arguments
' from an Object array of results, the error if any, a cancelled flag and the caller's user state.
' The handler then reads Result, which first rethrows a recorded error or cancellation and only
' then casts the first array element to that operation's response type. Handlers should therefore
' check Error and Cancelled before reading Result.
Namespace Stock.DataScanWebReference
    
    ''' <summary>
    ''' The XmlType attribute ties this enum to an XML namespace, so XmlSerializer reads and writes
    ''' a member as its name text, not its number. Renaming or reordering members changes what is
    ''' sent: a rename alters the wire text, while a reorder only shifts the numeric values used in
    ''' code.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Enum condicionCriterioBusqueda
        
        ''' <summary>
        ''' No values are assigned explicitly, so members are numbered from 0 in declaration order:
        ''' IGUAL is 0 and MENOR, the sixth, is 5.
        ''' </summary>
        IGUAL
        
        DISTINTO
        
        CONTIENE
        
        ''' <summary>
        ''' This is the only member here whose name suggests a range, so a criterion using it may
        ''' need two bounds where the others need one; the shape of the criterion object decides
        ''' that, not this enum.
        ''' </summary>
        INTERVALO
        
        MAYOR
        
        MENOR
    End Enum
    
    ''' <summary>
    ''' Signature for handlers of the autenticar completion event; its arguments type is the one
    ''' named in the second parameter.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub autenticarCompletedEventHandler(ByVal sender As Object, ByVal e As autenticarCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub actualizarCompletedEventHandler(ByVal sender As Object, ByVal e As actualizarCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub buscarCompletedEventHandler(ByVal sender As Object, ByVal e As buscarCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub eliminarDocumentoCompletedEventHandler(ByVal sender As Object, ByVal e As eliminarDocumentoCompletedEventArgs)
    
    ''' <summary>
    ''' Arguments class for the eliminarDocumento completion. DebuggerStepThrough makes the debugger
    ''' step over its members, and DesignerCategory("code") makes Visual Studio open it as code, not
    ''' as a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class eliminarDocumentoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw results of the call, kept exactly as passed in; only element 0 is ever read, by
        ''' Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build these arguments; handlers receive them
        ''' through the event. The base class stores exception, cancelled and userState and exposes
        ''' them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As eliminarDocumentoResponse
            Get
                ' Rethrows before any cast: a recorded error surfaces as a
                ' TargetInvocationException whose InnerException is that error, and a cancelled
                ' call raises InvalidOperationException, so Result never returns data from a
                ' failed call.
                Me.RaiseExceptionIfNecessary
                ' Reads element 0 only. An empty array throws IndexOutOfRangeException, a Nothing
                ' array throws NullReferenceException, a Nothing element yields Nothing, and an
                ' element of another type throws InvalidCastException.
                Return CType(Me.results(0),eliminarDocumentoResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub eliminarPaginasCompletedEventHandler(ByVal sender As Object, ByVal e As eliminarPaginasCompletedEventArgs)
    
    ''' <summary>
    ''' Same pattern as the class above, for eliminarPaginas: a stored results array, the inherited
    ''' error and cancel state, and a Result that checks before casting.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class eliminarPaginasCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The cancelled flag and exception go to the base class untouched; if both are set, the
        ''' base check rethrows the error rather than reporting cancellation.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As eliminarPaginasResponse
            Get
                ' Must run before the cast so that a failed call surfaces its cause instead of a
                ' cast or index error on an empty results array.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),eliminarPaginasResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub indexarCompletedEventHandler(ByVal sender As Object, ByVal e As indexarCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for indexar; Result yields an indexarResponse taken from the first
    ''' results element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class indexarCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The results array is held as given, so the raiser should not change it after raising the
        ''' event if handlers are to see consistent data.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As indexarResponse
            Get
                ' Reading Result on a failed or cancelled call throws here; reading Error,
                ' Cancelled or UserState never throws.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),indexarResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub indexarArchivoFisicoCompletedEventHandler(ByVal sender As Object, ByVal e As indexarArchivoFisicoCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for indexarArchivoFisico, built the same way as the other classes in
    ''' this namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class indexarArchivoFisicoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As indexarArchivoFisicoResponse
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast is a reference conversion: an Object holding an
                ' indexarArchivoFisicoResponse passes, anything else fails at this line.
                Return CType(Me.results(0),indexarArchivoFisicoResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub insertarPdfCompletedEventHandler(ByVal sender As Object, ByVal e As insertarPdfCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for insertarPdf; the typed response sits at index 0 of the results
    ''' array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class insertarPdfCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As insertarPdfResponse
            Get
                ' Each read of Result repeats this check, so repeated reads of a failed call throw
                ' each time.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),insertarPdfResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub logImportacionLotesCompletedEventHandler(ByVal sender As Object, ByVal e As logImportacionLotesCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for logImportacionLotes; Result yields a logImportacionLotesResponse
    ''' after the usual failure check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class logImportacionLotesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As logImportacionLotesResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),logImportacionLotesResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub obtenerCatalogoCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerCatalogoCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for obtenerCatalogo; handlers receive an obtenerCatalogoResponse
    ''' through Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obtenerCatalogoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As obtenerCatalogoResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),obtenerCatalogoResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub obtenerClasificacionesCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerClasificacionesCompletedEventArgs)
    
    ''' <summary>
    ''' Unlike the single-response classes above, this one returns an array of clasificacion, stored
    ''' whole as element 0 of the results array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obtenerClasificacionesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As clasificacion()
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 must itself be a clasificacion array: for example, results = {arr}
                ' with arr a clasificacion() of three items yields those three items. An array of
                ' some other element type fails the cast.
                Return CType(Me.results(0),clasificacion())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub obtenerFormulariosCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerFormulariosCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for obtenerFormularios; Result returns the formulario array found at
    ''' index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obtenerFormulariosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As formulario()
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element gives Nothing here, not an empty array, so handlers that loop
                ' over the result should test for Nothing first.
                Return CType(Me.results(0),formulario())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub obtenerGruposCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerGruposCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for obtenerGrupos; Result returns a grupo array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obtenerGruposCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As grupo()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),grupo())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub obtenerResumenBusquedaCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerResumenBusquedaCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for obtenerResumenBusqueda; Result yields a single
    ''' obtenerResumenBusquedaResponse, not an array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obtenerResumenBusquedaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As obtenerResumenBusquedaResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),obtenerResumenBusquedaResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub obtenerRolesCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerRolesCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for obtenerRoles; Result returns a rol array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obtenerRolesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As rol()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),rol())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub obtenerRolesDelUsuarioCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerRolesDelUsuarioCompletedEventArgs)
    
    ''' <summary>
    ''' Has the same Result type as the obtenerRoles arguments, rol(), but is a separate class, so a
    ''' handler for one event cannot be attached to the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obtenerRolesDelUsuarioCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As rol()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),rol())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub obtenerValoresAtributosCompletedEventHandler(ByVal sender As Object, ByVal e As obtenerValoresAtributosCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for obtenerValoresAtributos; Result returns a valor array found at
    ''' index 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obtenerValoresAtributosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As valor()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),valor())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub preImportarArchivoCompletedEventHandler(ByVal sender As Object, ByVal e As preImportarArchivoCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for preImportarArchivo; Result yields a preImportarArchivoResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class preImportarArchivoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As preImportarArchivoResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),preImportarArchivoResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub reemplazarCompletedEventHandler(ByVal sender As Object, ByVal e As reemplazarCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for reemplazar; Result yields a reemplazarResponse after the failure
    ''' check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class reemplazarCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As reemplazarResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),reemplazarResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub transferirArchivoCompletedEventHandler(ByVal sender As Object, ByVal e As transferirArchivoCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for transferirArchivo; the response object is the first results
    ''' element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class transferirArchivoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As transferirArchivoResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),transferirArchivoResponse)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub vincularCompletedEventHandler(ByVal sender As Object, ByVal e As vincularCompletedEventArgs)
    
    ''' <summary>
    ''' Completion arguments for vincular, the last operation here; it follows the same store, check
    ''' and cast sequence as every arguments class in this namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class vincularCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As vincularResponse
            Get
                ' As in every Result here, the base check comes first and the cast second;
                ' swapping the two would turn a reported failure into an index or cast exception
                ' that hides the real cause.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),vincularResponse)
            End Get
        End Property
    End Class
    
End Namespace
