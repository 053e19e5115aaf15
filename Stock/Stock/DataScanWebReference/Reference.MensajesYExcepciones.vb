' Defines the request and response message classes of a web service, plus three event-argument
' classes for asynchronous call completion. Most operations come as a pair: a request class whose
' properties become the child elements of the outgoing call, and a matching Response class whose
' [return] property receives the reply. XmlSerializer reads and writes these classes through their
' public properties. Every property of the message classes only wraps a private backing field with
' no checks, so any value, including Nothing, zero or a negative number, passes straight to the
' XML. Nested types such as criterioBusqueda, itemBusqueda, resultadoBusqueda and credenciales are
' shared between messages, while each CompletedEventArgs class hands back the first item of its
' results array after rethrowing any stored error.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Stock.DataScanWebReference
    
    ''' <summary>
    ''' Reply to insertarPdf, holding one Boolean. Serializable allows runtime serialization of the
    ''' private fields, and DebuggerStepThrough makes the debugger step over these trivial
    ''' accessors. DesignerCategory("code") makes the IDE open the class in code view, and XmlType
    ''' places the type in the service's XML namespace. The same attribute set precedes every
    ''' message class below.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class insertarPdfResponse
        
        ''' <summary>
        ''' Holds the deserialized return value. It stays False both when the reply says false and
        ''' when the element is missing, which is why a separate Specified flag is kept beside it.
        ''' </summary>
        Private returnField As Boolean
        
        ''' <summary>
        ''' Backing store for returnSpecified. It defaults to False, so a freshly built instance
        ''' serializes without a return element until the flag is set.
        ''' </summary>
        Private returnFieldSpecified As Boolean
        
        ''' <summary>
        ''' The brackets only escape the VB keyword Return, so the XML element is still named
        ''' return. Unqualified form writes it as a child element without the namespace prefix.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [return]() As Boolean
            Get
                Return Me.returnField
            End Get
            Set
                Me.returnField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag itself out of the XML. Under XmlSerializer's Specified
        ''' convention, the flag decides whether [return] is written and is set True when a return
        ''' element is read. For example, a reply containing false gives return=False with
        ''' returnSpecified=True, while a reply with no element gives False and False.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property returnSpecified() As Boolean
            Get
                Return Me.returnFieldSpecified
            End Get
            Set
                Me.returnFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request body for insertarPdf: a token string, a document id string, the PDF bytes and an
    ''' Integer page number, each written as one unqualified child element.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class insertarPdf
        
        ''' <summary>
        ''' When this is Nothing, the token element is left out entirely, because the property is
        ''' not marked nullable. The same holds for every String property below that lacks
        ''' IsNullable.
        ''' </summary>
        Private tokenField As String
        
        Private idDocumentoField As String
        
        ''' <summary>
        ''' Raw bytes of the document. They are sent whole in one message, with no chunking in this
        ''' class.
        ''' </summary>
        Private pdfContentField() As Byte
        
        ''' <summary>
        ''' This Integer has no Specified companion, so it is always serialized. An unset value goes
        ''' out as a pagina element containing 0, never as an absent element.
        ''' </summary>
        Private paginaField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property idDocumento() As String
            Get
                Return Me.idDocumentoField
            End Get
            Set
                Me.idDocumentoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType base64Binary makes XmlSerializer encode the array as base64 text. The bytes {1,
        ''' 2, 3} become AQID, which is four characters for every three bytes. A Nothing array omits
        ''' the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property pdfContent() As Byte()
            Get
                Return Me.pdfContentField
            End Get
            Set
                Me.pdfContentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property pagina() As Integer
            Get
                Return Me.paginaField
            End Get
            Set
                Me.paginaField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to eliminarPaginas, with the same shape as insertarPdfResponse: a Boolean result plus
    ''' an ignored flag that tells an absent return element apart from false.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class eliminarPaginasResponse
        
        ''' <summary>
        ''' Reads False when the reply carries no return element; check returnSpecified before
        ''' treating False as the service's answer.
        ''' </summary>
        Private returnField As Boolean
        
        Private returnFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [return]() As Boolean
            Get
                Return Me.returnField
            End Get
            Set
                Me.returnField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set True by XmlSerializer only when a return element is present in the reply. Leave it
        ''' False on objects that are built by hand and serialized, unless the Boolean should be
        ''' written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property returnSpecified() As Boolean
            Get
                Return Me.returnFieldSpecified
            End Get
            Set
                Me.returnFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request body for eliminarPaginas: token, document id, and two Integers, inicio and cantidad,
    ''' sent as separate elements.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class eliminarPaginas
        
        Private tokenField As String
        
        Private idDocumentoField As String
        
        ''' <summary>
        ''' Neither Integer has a Specified flag, so both are always written and default to 0. No
        ''' range check happens here, so negative or oversized values reach the service unchanged.
        ''' </summary>
        Private inicioField As Integer
        
        Private cantidadField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property idDocumento() As String
            Get
                Return Me.idDocumentoField
            End Get
            Set
                Me.idDocumentoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized even when left at 0. A caller that forgets to set it still sends an explicit
        ''' zero rather than omitting the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property inicio() As Integer
            Get
                Return Me.inicioField
            End Get
            Set
                Me.inicioField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property cantidad() As Integer
            Get
                Return Me.cantidadField
            End Get
            Set
                Me.cantidadField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to transferirArchivo with a String result. Because String is a reference type, a
    ''' missing return element simply leaves [return] as Nothing, so no Specified flag is needed.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class transferirArchivoResponse
        
        Private returnField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [return]() As String
            Get
                Return Me.returnField
            End Get
            Set
                Me.returnField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request body for transferirArchivo: token, file name, the file bytes, and two Booleans
    ''' written as their own elements.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class transferirArchivo
        
        Private tokenField As String
        
        Private fileNameField As String
        
        ''' <summary>
        ''' File bytes, base64-encoded on the wire through the DataType setting on the content
        ''' property.
        ''' </summary>
        Private contentField() As Byte
        
        ''' <summary>
        ''' Both Booleans lack Specified companions and are always sent. An unset flag is written as
        ''' the text false instead of being omitted, so the service always sees a value.
        ''' </summary>
        Private md5ChecksumField As Boolean
        
        Private createField As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Encoded as base64 text: a 3-byte array becomes 4 characters, and a 4-byte array becomes
        ''' 8 characters with padding. Nothing leaves out the content element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property content() As Byte()
            Get
                Return Me.contentField
            End Get
            Set
                Me.contentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property md5Checksum() As Boolean
            Get
                Return Me.md5ChecksumField
            End Get
            Set
                Me.md5ChecksumField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property create() As Boolean
            Get
                Return Me.createField
            End Get
            Set
                Me.createField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to indexarArchivoFisico, holding a single String result that stays Nothing if the
    ''' reply omits it.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class indexarArchivoFisicoResponse
        
        Private returnField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [return]() As String
            Get
                Return Me.returnField
            End Get
            Set
                Me.returnField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request body for indexarArchivoFisico. It carries the same five members as indexar plus the
    ''' archivoFisico Boolean.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class indexarArchivoFisico
        
        Private tokenField As String
        
        ''' <summary>
        ''' A Long with no Specified flag, so it is always written; 0 is sent when unset.
        ''' </summary>
        Private formularioField As Long
        
        Private archivoField As String
        
        ''' <summary>
        ''' Attribute values as an array of valor. Its XmlElement attribute flattens it into
        ''' repeated elements with no wrapper.
        ''' </summary>
        Private atributosField() As valor
        
        Private rolesField() As Long
        
        Private archivoFisicoField As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property formulario() As Long
            Get
                Return Me.formularioField
            End Get
            Set
                Me.formularioField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property archivo() As String
            Get
                Return Me.archivoField
            End Get
            Set
                Me.archivoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Naming the element on an array property makes each item a repeated sibling element with
        ''' no enclosing wrapper. An array of two valor items is written as two consecutive
        ''' atributos elements, and a Nothing array writes none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("atributos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property atributos() As valor()
            Get
                Return Me.atributosField
            End Get
            Set
                Me.atributosField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each Long becomes its own roles element. The array {5, 9} is written as two roles
        ''' elements containing 5 and 9, and an empty or Nothing array sends no roles element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("roles", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property roles() As Long()
            Get
                Return Me.rolesField
            End Get
            Set
                Me.rolesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Always serialized, because it has no Specified flag, so leaving it unset sends false.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property archivoFisico() As Boolean
            Get
                Return Me.archivoFisicoField
            End Get
            Set
                Me.archivoFisicoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to indexar, holding one String result that stays Nothing when the reply has no return
    ''' element.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class indexarResponse
        
        Private returnField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [return]() As String
            Get
                Return Me.returnField
            End Get
            Set
                Me.returnField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request body for indexar: token, a Long formulario, the archivo string, repeated atributos
    ''' elements of type valor, and repeated roles elements of type Long.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class indexar
        
        Private tokenField As String
        
        Private formularioField As Long
        
        Private archivoField As String
        
        Private atributosField() As valor
        
        ''' <summary>
        ''' Role identifiers as Longs, flattened into repeated roles elements by the attribute on
        ''' the roles property.
        ''' </summary>
        Private rolesField() As Long
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property formulario() As Long
            Get
                Return Me.formularioField
            End Get
            Set
                Me.formularioField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property archivo() As String
            Get
                Return Me.archivoField
            End Get
            Set
                Me.archivoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flattened the same way as in indexarArchivoFisico: each valor item becomes one atributos
        ''' element placed directly under the request element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("atributos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property atributos() As valor()
            Get
                Return Me.atributosField
            End Get
            Set
                Me.atributosField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Repeated roles elements with no wrapper. Nothing and an empty array both produce no
        ''' roles output.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("roles", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property roles() As Long()
            Get
                Return Me.rolesField
            End Get
            Set
                Me.rolesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One hit inside resultadoBusqueda.items, filled only by deserialization of a buscar reply.
    ''' Here formulario is a String, whereas the request classes send formulario or idFormulario as
    ''' a Long.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class itemBusqueda
        
        Private extractoField As String
        
        Private formularioField As String
        
        Private idDocumentoField As String
        
        Private nombreArchivoField As String
        
        Private pathArchivoField As String
        
        ''' <summary>
        ''' Holds 0 both for a real zero and for a missing element. tamanoArchivoFieldSpecified is
        ''' what tells the two apart.
        ''' </summary>
        Private tamanoArchivoField As Long
        
        ''' <summary>
        ''' Becomes True only when the reply contains a tamanoArchivo element.
        ''' </summary>
        Private tamanoArchivoFieldSpecified As Boolean
        
        Private valoresAtributosField() As valor
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property extracto() As String
            Get
                Return Me.extractoField
            End Get
            Set
                Me.extractoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property formulario() As String
            Get
                Return Me.formularioField
            End Get
            Set
                Me.formularioField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property idDocumento() As String
            Get
                Return Me.idDocumentoField
            End Get
            Set
                Me.idDocumentoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nombreArchivo() As String
            Get
                Return Me.nombreArchivoField
            End Get
            Set
                Me.nombreArchivoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property pathArchivo() As String
            Get
                Return Me.pathArchivoField
            End Get
            Set
                Me.pathArchivoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property tamanoArchivo() As Long
            Get
                Return Me.tamanoArchivoField
            End Get
            Set
                Me.tamanoArchivoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Check this before trusting tamanoArchivo. A reply without the size element and a reply
        ''' with a size of 0 both leave the Long at 0, and only this flag differs: False in the
        ''' first case, True in the second.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tamanoArchivoSpecified() As Boolean
            Get
                Return Me.tamanoArchivoFieldSpecified
            End Get
            Set
                Me.tamanoArchivoFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' With IsNullable True, an entry can arrive as an element marked xsi:nil, and it
        ''' deserializes to a Nothing item inside the array. Code walking valoresAtributos must
        ''' handle Nothing entries as well as a Nothing array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("valoresAtributos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)>  _
        Public Property valoresAtributos() As valor()
            Get
                Return Me.valoresAtributosField
            End Get
            Set
                Me.valoresAtributosField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Payload of buscarResponse: three Integers, the items array, and two Longs. None of the
    ''' numeric fields has a Specified flag, so any element missing from the reply leaves its field
    ''' at 0.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class resultadoBusqueda
        
        Private cantidadField As Integer
        
        Private disponiblesField As Integer
        
        Private inicioField As Integer
        
        ''' <summary>
        ''' Search hits as an array of itemBusqueda. It can be Nothing, and individual entries can
        ''' be Nothing because of IsNullable on the items property.
        ''' </summary>
        Private itemsField() As itemBusqueda
        
        Private tiempoDeEjecucionField As Long
        
        Private totalDeItemsField As Long
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property cantidad() As Integer
            Get
                Return Me.cantidadField
            End Get
            Set
                Me.cantidadField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property disponibles() As Integer
            Get
                Return Me.disponiblesField
            End Get
            Set
                Me.disponiblesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property inicio() As Integer
            Get
                Return Me.inicioField
            End Get
            Set
                Me.inicioField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each hit is a repeated items element. A nil-marked items element becomes a Nothing
        ''' entry, so an array of length 3 may hold fewer than 3 usable hits.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("items", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)>  _
        Public Property items() As itemBusqueda()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Long read as-is from the reply. Nothing here converts or checks the value, and 0
        ''' results when the element is absent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property tiempoDeEjecucion() As Long
            Get
                Return Me.tiempoDeEjecucionField
            End Get
            Set
                Me.tiempoDeEjecucionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property totalDeItems() As Long
            Get
                Return Me.totalDeItemsField
            End Get
            Set
                Me.totalDeItemsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to buscar. If the reply has no return element, [return] stays Nothing, so callers must
    ''' test it before reading items or the counters.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class buscarResponse
        
        Private returnField As resultadoBusqueda
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [return]() As resultadoBusqueda
            Get
                Return Me.returnField
            End Get
            Set
                Me.returnField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request body for buscar: token, Long idFormulario, free text, repeated criterios, two
    ''' Integers and two Booleans. Every value-type member is always written.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class buscar
        
        Private tokenField As String
        
        Private idFormularioField As Long
        
        Private textoField As String
        
        ''' <summary>
        ''' Search criteria, each sent as one criterios element. A Nothing array sends none.
        ''' </summary>
        Private criteriosField() As criterioBusqueda
        
        ''' <summary>
        ''' Both Integers are always serialized, so leaving them unset sends explicit zeros for
        ''' inicio and cantidad.
        ''' </summary>
        Private inicioField As Integer
        
        Private cantidadField As Integer
        
        ''' <summary>
        ''' Both Booleans are always written. Unset flags are sent as false, never omitted.
        ''' </summary>
        Private incluirExtractoField As Boolean
        
        Private incluirAtributosField As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property idFormulario() As Long
            Get
                Return Me.idFormularioField
            End Get
            Set
                Me.idFormularioField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property texto() As String
            Get
                Return Me.textoField
            End Get
            Set
                Me.textoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flattened array: three criteria produce three sibling criterios elements under buscar,
        ''' each holding condicion, nombreAtributo, valor1 and valor2.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("criterios", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property criterios() As criterioBusqueda()
            Get
                Return Me.criteriosField
            End Get
            Set
                Me.criteriosField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property inicio() As Integer
            Get
                Return Me.inicioField
            End Get
            Set
                Me.inicioField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property cantidad() As Integer
            Get
                Return Me.cantidadField
            End Get
            Set
                Me.cantidadField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property incluirExtracto() As Boolean
            Get
                Return Me.incluirExtractoField
            End Get
            Set
                Me.incluirExtractoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property incluirAtributos() As Boolean
            Get
                Return Me.incluirAtributosField
            End Get
            Set
                Me.incluirAtributosField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One search criterion: an optional condicion of type condicionCriterioBusqueda, an attribute
    ''' name, and two value strings. It is used by both buscar and obtenerResumenBusqueda.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class criterioBusqueda
        
        ''' <summary>
        ''' Written only when condicionFieldSpecified is True. Setting condicion alone leaves the
        ''' criterion without a condicion element.
        ''' </summary>
        Private condicionField As condicionCriterioBusqueda
        
        ''' <summary>
        ''' Defaults to False. A caller must set condicionSpecified to True along with condicion, or
        ''' the chosen condition is dropped from the request.
        ''' </summary>
        Private condicionFieldSpecified As Boolean
        
        Private nombreAtributoField As String
        
        ''' <summary>
        ''' Both value strings are optional on the wire: a Nothing value omits that element, so a
        ''' criterion may carry one, both or neither.
        ''' </summary>
        Private valor1Field As String
        
        Private valor2Field As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property condicion() As condicionCriterioBusqueda
            Get
                Return Me.condicionField
            End Get
            Set
                Me.condicionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Ignored by XML itself, this flag gates serialization of condicion and is set True when a
        ''' condicion element is read.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property condicionSpecified() As Boolean
            Get
                Return Me.condicionFieldSpecified
            End Get
            Set
                Me.condicionFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nombreAtributo() As String
            Get
                Return Me.nombreAtributoField
            End Get
            Set
                Me.nombreAtributoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property valor1() As String
            Get
                Return Me.valor1Field
            End Get
            Set
                Me.valor1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property valor2() As String
            Get
                Return Me.valor2Field
            End Get
            Set
                Me.valor2Field = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries a single message string. It does not inherit from System.Exception, so it cannot be
    ''' thrown or caught; it only holds text read from or written to XML.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class AuthorizationException
        
        ''' <summary>
        ''' Message text, which stays Nothing when the XML has no message element.
        ''' </summary>
        Private messageField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Data-only class with one message string, not derived from System.Exception, so it is read
    ''' like any other message class rather than thrown.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class InvalidTokenException
        
        Private messageField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Payload of obtenerResumenBusquedaResponse, made of two Longs. Both read 0 when missing from
    ''' the reply, because neither has a Specified flag.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class resumenBusqueda
        
        Private cantidadField As Long
        
        Private tiempoEjecucionField As Long
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property cantidad() As Long
            Get
                Return Me.cantidadField
            End Get
            Set
                Me.cantidadField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property tiempoEjecucion() As Long
            Get
                Return Me.tiempoEjecucionField
            End Get
            Set
                Me.tiempoEjecucionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to obtenerResumenBusqueda. [return] is Nothing when the reply lacks the element, so
    ''' check it before reading cantidad or tiempoEjecucion.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class obtenerResumenBusquedaResponse
        
        Private returnField As resumenBusqueda
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [return]() As resumenBusqueda
            Get
                Return Me.returnField
            End Get
            Set
                Me.returnField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request body for obtenerResumenBusqueda. It has the same first four members as buscar,
    ''' without inicio, cantidad or the two include flags.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class obtenerResumenBusqueda
        
        Private tokenField As String
        
        ''' <summary>
        ''' Always written, so an unset value sends 0.
        ''' </summary>
        Private idFormularioField As Long
        
        Private textoField As String
        
        Private criteriosField() As criterioBusqueda
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property idFormulario() As Long
            Get
                Return Me.idFormularioField
            End Get
            Set
                Me.idFormularioField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property texto() As String
            Get
                Return Me.textoField
            End Get
            Set
                Me.textoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flattened into repeated criterios elements, the same as in buscar. Each criterion still
        ''' needs condicionSpecified set for its condicion to be sent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("criterios", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property criterios() As criterioBusqueda()
            Get
                Return Me.criteriosField
            End Get
            Set
                Me.criteriosField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Plain data class holding a message string. It has no System.Exception base type and no
    ''' behavior beyond the property.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class AuthenticationException
        
        Private messageField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a message string only. Like the other exception-named classes here, it is an XML data
    ''' shape, not a throwable exception.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class DataScanWebServiceException
        
        Private messageField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to autenticar with a String result that stays Nothing when the return element is
    ''' absent.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class autenticarResponse
        
        Private returnField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [return]() As String
            Get
                Return Me.returnField
            End Get
            Set
                Me.returnField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' User and password pair, serialized as the credenciales element nested inside autenticar. A
    ''' Nothing string omits its own element.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class credenciales
        
        Private passwordField As String
        
        Private userField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property user() As String
            Get
                Return Me.userField
            End Get
            Set
                Me.userField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request body for autenticar: a nested credenciales object and an aplicacion string.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Class autenticar
        
        ''' <summary>
        ''' When Nothing, the whole credenciales element is left out, because the property is not
        ''' marked nullable.
        ''' </summary>
        Private credencialesField As credenciales
        
        Private aplicacionField As String
        
        ''' <summary>
        ''' The property shares its name with its type. In the As clause the name resolves to the
        ''' credenciales class, while inside this class the bare name refers to the property.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property credenciales() As credenciales
            Get
                Return Me.credencialesField
            End Get
            Set
                Me.credencialesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property aplicacion() As String
            Get
                Return Me.aplicacionField
            End Get
            Set
                Me.aplicacionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Passed to handlers when an asynchronous actualizar call finishes. The base class holds the
    ''' error, the cancellation flag and the user state, and this class adds the raw results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class actualizarCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of the finished call. Result reads only index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build instances. The base constructor records
        ''' error, cancellation and user state before the results array is kept.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As actualizarResponse
            Get
                ' RaiseExceptionIfNecessary throws an InvalidOperationException when the call was
                ' cancelled, or a TargetInvocationException wrapping Error when it failed. The
                ' cast below therefore runs only for a call that completed.
                Me.RaiseExceptionIfNecessary
                ' A Nothing first item yields Nothing, and an item of another type throws
                ' InvalidCastException.
                Return CType(Me.results(0),actualizarResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for an asynchronous autenticar call, built the same way as
    ''' actualizarCompletedEventArgs but typed to autenticarResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class autenticarCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As autenticarResponse
            Get
                ' Reading Result after a failed or cancelled call throws here instead of returning
                ' a partial reply.
                Me.RaiseExceptionIfNecessary
                ' Casts the first result to autenticarResponse. A Nothing first item yields
                ' Nothing.
                Return CType(Me.results(0),autenticarResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for an asynchronous buscar call. The event's Result exposes the
    ''' buscarResponse whose [return] holds the resultadoBusqueda.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class buscarCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As buscarResponse
            Get
                ' Rethrows a stored error or signals cancellation before any result is read, so
                ' handlers should check Error or Cancelled first, or catch the exception.
                Me.RaiseExceptionIfNecessary
                ' Casts the first results entry to buscarResponse. The search hits are then
                ' reached through [return].items, which can be Nothing.
                Return CType(Me.results(0),buscarResponse)
            End Get
        End Property
    End Class
    
End Namespace
