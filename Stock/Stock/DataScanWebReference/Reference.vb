' Plain data classes that XmlSerializer maps to and from XML elements, each class tagged with the
' same XML type namespace and each property a direct pass-through to a private backing field, with
' no logic or shared state. Request shapes such as actualizar, reemplazar, vincular and
' preImportarArchivo are filled in by the caller and written out. Reply shapes either wrap an
' optional Boolean under a return element or, in obtenerCatalogoResponse, a whole catalogo. Nested
' types form trees: catalogo holds catalogoItem entries, formulario holds atributo definitions and
' a permiso, and actualizar holds valor entries. Optional elements use the XmlSerializer
' Specified-flag convention, so a caller must set each flag for its paired value to be written at
' all.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Stock.DataScanWebReference

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class actualizar

        ''' <summary>
        ''' Update request carrying a token, a uuid, a list of valor entries and a list of role ids.
        ''' None of its members has a Specified flag, so each one is written whenever it is not
        ''' Nothing, and a Nothing string or array is left out of the XML.
        ''' </summary>
        Private tokenField As String

        Private uuidField As String

        Private atributosField() As valor

        ''' <summary>
        ''' Role ids travel as 64-bit numbers, so any id outside the Int64 range fails to read back.
        ''' </summary>
        Private rolesField() As Long

        ''' <summary>
        ''' Unqualified form writes this child element with no namespace prefix, while the enclosing
        ''' type carries the namespace set on the class. Every element in the file uses this form,
        ''' so changing it on one property would make that element differ from all its siblings.
        ''' </summary>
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
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set
                Me.uuidField = value
            End Set
        End Property

        ''' <summary>
        ''' Giving the array an explicit element name makes XmlSerializer write each valor as its
        ''' own repeated &lt;atributos&gt; sibling with no wrapping container element. An empty
        ''' array and a Nothing array both produce no elements, so the receiver sees the same thing
        ''' for both.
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
        ''' Each Long becomes one &lt;roles&gt; element holding its decimal text, written in array
        ''' order; for example roles = {3, 7} produces two &lt;roles&gt; elements, 3 then 7.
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

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class valor

        ''' <summary>
        ''' One named value sent inside actualizar.atributos: a name, an optional tipo and a payload
        ''' of any runtime type.
        ''' </summary>
        Private nombreField As String

        Private tipoField As tipo

        Private tipoFieldSpecified As Boolean

        ''' <summary>
        ''' Typed Object so one valor can carry strings, numbers or other values the serializer can
        ''' describe.
        ''' </summary>
        Private valor1Field As Object

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nombre() As String
            Get
                Return Me.nombreField
            End Get
            Set
                Me.nombreField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property tipo() As tipo
            Get
                Return Me.tipoField
            End Get
            Set
                Me.tipoField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer pairs a Boolean property named tipoSpecified with tipo: while it is False
        ''' the tipo element is left out on writing, and on reading it becomes True only when the
        ''' element was present. XmlIgnore keeps the flag itself from being written. A caller that
        ''' sets tipo but leaves this flag False sends no tipo element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tipoSpecified() As Boolean
            Get
                Return Me.tipoFieldSpecified
            End Get
            Set
                Me.tipoFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Written under the element name valor, not valor1, because the attribute string fixes the
        ''' name. Being Object, the value is written with an xsi:type attribute naming its runtime
        ''' type, and a runtime type the serializer cannot map makes serialization fail. An incoming
        ''' element without xsi:type is read as raw XML nodes rather than as a typed value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("valor", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property valor1() As Object
            Get
                Return Me.valor1Field
            End Get
            Set
                Me.valor1Field = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class clasificacion

        ''' <summary>
        ''' Classification record with description, id, name and position. Neither id nor posicion
        ''' has a Specified flag, so both are always written and an unset one goes out as 0.
        ''' </summary>
        Private descripcionField As String

        Private idField As Long

        Private nombreField As String

        Private posicionField As Integer

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property descripcion() As String
            Get
                Return Me.descripcionField
            End Get
            Set
                Me.descripcionField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nombre() As String
            Get
                Return Me.nombreField
            End Get
            Set
                Me.nombreField = value
            End Set
        End Property

        ''' <summary>
        ''' An Integer, unlike the Long ids, so a position above Int32 range in incoming XML fails
        ''' to read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property posicion() As Integer
            Get
                Return Me.posicionField
            End Get
            Set
                Me.posicionField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class actualizarResponse

        ''' <summary>
        ''' Reply for the update request whose Boolean result is optional and paired with
        ''' returnFieldSpecified.
        ''' </summary>
        Private returnField As Boolean

        Private returnFieldSpecified As Boolean

        ''' <summary>
        ''' Brackets escape the Return keyword so the property can be named return and map to a
        ''' &lt;return&gt; element. When the reply omits that element, this reads False and
        ''' returnSpecified stays False, so a caller must check returnSpecified to tell a missing
        ''' answer from an explicit False.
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
        ''' Set True by XmlSerializer when a &lt;return&gt; element is read; when this object is
        ''' written instead, it must be True for [return] to appear at all.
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

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class reemplazarResponse

        ''' <summary>
        ''' Same optional Boolean return pattern as actualizarResponse: check returnSpecified before
        ''' trusting [return].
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

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class reemplazar

        ''' <summary>
        ''' Replace request made of three strings. archivo here is a String, unlike the Byte()
        ''' archivo of preImportarArchivo, so no base64 conversion is applied to it and its text is
        ''' written as is.
        ''' </summary>
        Private tokenField As String

        Private uuidField As String

        Private archivoField As String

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
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set
                Me.uuidField = value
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
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class catalogoItem

        ''' <summary>
        ''' One entry of a catalogo: an optional numeric id and a string value.
        ''' </summary>
        Private idField As Long

        Private idFieldSpecified As Boolean

        Private valorField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        ''' <summary>
        ''' id is written only while this is True. On reading, an item with no &lt;id&gt; element
        ''' keeps id at 0 with this flag False, so a 0 alone does not show that the sender actually
        ''' sent id 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                Return Me.idFieldSpecified
            End Get
            Set
                Me.idFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property valor() As String
            Get
                Return Me.valorField
            End Get
            Set
                Me.valorField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class catalogo

        ''' <summary>
        ''' A named catalogue with one default entry and a list of entries. defaultItem is a
        ''' separate catalogoItem reference, and nothing here ties it to any member of the items
        ''' array.
        ''' </summary>
        Private defaultItemField As catalogoItem

        Private descripcionField As String

        Private idField As Long

        Private idFieldSpecified As Boolean

        Private itemsField() As catalogoItem

        Private nombreField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property defaultItem() As catalogoItem
            Get
                Return Me.defaultItemField
            End Get
            Set
                Me.defaultItemField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property descripcion() As String
            Get
                Return Me.descripcionField
            End Get
            Set
                Me.descripcionField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                Return Me.idFieldSpecified
            End Get
            Set
                Me.idFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Written as repeated &lt;items&gt; elements with no wrapper. IsNullable True makes a
        ''' Nothing entry inside the array come out as an empty &lt;items&gt; element marked xsi:nil
        ''' instead of being dropped, so the array length survives the trip; for example {a,
        ''' Nothing, b} yields three elements. Readers should therefore expect Nothing entries.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("items", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property items() As catalogoItem()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nombre() As String
            Get
                Return Me.nombreField
            End Get
            Set
                Me.nombreField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class obtenerCatalogoResponse

        ''' <summary>
        ''' Wraps a whole catalogo under &lt;return&gt;. With no Specified flag, a missing element
        ''' just leaves [return] as Nothing, so callers should test for Nothing before reading its
        ''' members.
        ''' </summary>
        Private returnField As catalogo

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [return]() As catalogo
            Get
                Return Me.returnField
            End Get
            Set
                Me.returnField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class preImportarArchivo

        ''' <summary>
        ''' Upload request carrying file bytes together with form and classification ids, a file
        ''' name, two block counters and an md5 string. idFormulario, cantidadBloques and
        ''' bloqueActual have no Specified flags and are always written, 0 included, while
        ''' idClasificacion is the only optional number.
        ''' </summary>
        Private tokenField As String

        Private idFormularioField As Long

        Private idClasificacionField As Long

        Private idClasificacionFieldSpecified As Boolean

        Private archivoField() As Byte

        Private nombreArchivoField As String

        Private cantidadBloquesField As Integer

        Private bloqueActualField As Integer

        Private md5Field As String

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
        Public Property idClasificacion() As Long
            Get
                Return Me.idClasificacionField
            End Get
            Set
                Me.idClasificacionField = value
            End Set
        End Property

        ''' <summary>
        ''' Leave False to omit idClasificacion completely; setting idClasificacion while this stays
        ''' False sends no element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idClasificacionSpecified() As Boolean
            Get
                Return Me.idClasificacionFieldSpecified
            End Get
            Set
                Me.idClasificacionFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' DataType base64Binary makes XmlSerializer write the byte array as a single base64 text
        ''' node, which is about a third larger than the raw bytes: 3 bytes become 4 characters, and
        ''' 3000 bytes become 4000. A Nothing array is left out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property archivo() As Byte()
            Get
                Return Me.archivoField
            End Get
            Set
                Me.archivoField = value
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

        ''' <summary>
        ''' The block count and the block index below are passed through untouched; this class does
        ''' not relate bloqueActual to cantidadBloques, nor does it fix whether counting starts at 0
        ''' or 1.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property cantidadBloques() As Integer
            Get
                Return Me.cantidadBloquesField
            End Get
            Set
                Me.cantidadBloquesField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property bloqueActual() As Integer
            Get
                Return Me.bloqueActualField
            End Get
            Set
                Me.bloqueActualField = value
            End Set
        End Property

        ''' <summary>
        ''' Sent as whatever text is assigned. This class neither computes it from archivo nor
        ''' checks it, so any link between the two is up to the caller.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property md5() As String
            Get
                Return Me.md5Field
            End Get
            Set
                Me.md5Field = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class vincularResponse

        ''' <summary>
        ''' Optional Boolean reply for the link request; as with the other replies, read
        ''' returnSpecified before [return].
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

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class vincular

        ''' <summary>
        ''' Link request naming a parent and a child record. Unlike the Long ids elsewhere, both ids
        ''' are strings here, so they are sent exactly as given with no numeric parsing or range
        ''' check.
        ''' </summary>
        Private tokenField As String

        Private idPadreField As String

        Private idHijoField As String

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
        Public Property idPadre() As String
            Get
                Return Me.idPadreField
            End Get
            Set
                Me.idPadreField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property idHijo() As String
            Get
                Return Me.idHijoField
            End Get
            Set
                Me.idHijoField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class eliminarDocumentoResponse

        ''' <summary>
        ''' Boolean reply with the same optional-return pattern; a False [return] with
        ''' returnSpecified False means the element was absent.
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

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class grupo

        ''' <summary>
        ''' Group description with an optional active flag plus two strings that are written
        ''' whenever they are not Nothing.
        ''' </summary>
        Private activoField As Boolean

        Private activoFieldSpecified As Boolean

        Private descripcionField As String

        Private nombreField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property activo() As Boolean
            Get
                Return Me.activoField
            End Get
            Set
                Me.activoField = value
            End Set
        End Property

        ''' <summary>
        ''' With this False, activo is not written even when it is True. For example, activo = True
        ''' with activoSpecified = False sends only descripcion and nombre, and no activo element at
        ''' all.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property activoSpecified() As Boolean
            Get
                Return Me.activoFieldSpecified
            End Get
            Set
                Me.activoFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property descripcion() As String
            Get
                Return Me.descripcionField
            End Get
            Set
                Me.descripcionField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nombre() As String
            Get
                Return Me.nombreField
            End Get
            Set
                Me.nombreField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class permiso

        ''' <summary>
        ''' Wrapper around a single Long that is always written, so once a permiso object exists an
        ''' unset valor goes out as 0. A Nothing permiso on formulario drops the whole element
        ''' instead.
        ''' </summary>
        Private valorField As Long

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property valor() As Long
            Get
                Return Me.valorField
            End Get
            Set
                Me.valorField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class atributo

        ''' <summary>
        ''' Field definition used inside formulario.atributos. Every member here other than
        ''' descripcion and nombre has its own Specified flag, so each of those members is written
        ''' only when its flag is True.
        ''' </summary>
        Private catagoloIdField As Long

        Private catagoloIdFieldSpecified As Boolean

        Private descripcionField As String

        Private idField As Long

        Private idFieldSpecified As Boolean

        Private nombreField As String

        Private ordenField As Integer

        Private ordenFieldSpecified As Boolean

        Private requeridoField As Boolean

        Private requeridoFieldSpecified As Boolean

        Private tipoField As tipo

        Private tipoFieldSpecified As Boolean

        ''' <summary>
        ''' The element name comes from the property name exactly as spelled, and XmlSerializer
        ''' matches element names exactly and case-sensitively, so renaming this property changes
        ''' which element it reads and writes.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property catagoloId() As Long
            Get
                Return Me.catagoloIdField
            End Get
            Set
                Me.catagoloIdField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property catagoloIdSpecified() As Boolean
            Get
                Return Me.catagoloIdFieldSpecified
            End Get
            Set
                Me.catagoloIdFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property descripcion() As String
            Get
                Return Me.descripcionField
            End Get
            Set
                Me.descripcionField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                Return Me.idFieldSpecified
            End Get
            Set
                Me.idFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nombre() As String
            Get
                Return Me.nombreField
            End Get
            Set
                Me.nombreField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer ordering value; a reader should check ordenSpecified first, since an absent
        ''' element also reads as 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property orden() As Integer
            Get
                Return Me.ordenField
            End Get
            Set
                Me.ordenField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ordenSpecified() As Boolean
            Get
                Return Me.ordenFieldSpecified
            End Get
            Set
                Me.ordenFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' requerido = False with requeridoSpecified = True sends an explicit false. With the flag
        ''' False the element is absent, which a reader sees as the same False value unless it
        ''' checks requeridoSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property requerido() As Boolean
            Get
                Return Me.requeridoField
            End Get
            Set
                Me.requeridoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property requeridoSpecified() As Boolean
            Get
                Return Me.requeridoFieldSpecified
            End Get
            Set
                Me.requeridoFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property tipo() As tipo
            Get
                Return Me.tipoField
            End Get
            Set
                Me.tipoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tipoSpecified() As Boolean
            Get
                Return Me.tipoFieldSpecified
            End Get
            Set
                Me.tipoFieldSpecified = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class formulario

        ''' <summary>
        ''' Form description holding its attribute definitions, an optional numeric id and a permiso
        ''' reference.
        ''' </summary>
        Private atributosField() As atributo

        Private descripcionField As String

        Private idField As Long

        Private idFieldSpecified As Boolean

        Private nombreField As String

        Private permisoField As permiso

        ''' <summary>
        ''' Written as repeated &lt;atributos&gt; elements, with xsi:nil for Nothing entries, just
        ''' like catalogo.items. The element name atributos is the same as in actualizar, but there
        ''' each element holds a valor while here each holds an atributo, so the two lists cannot be
        ''' swapped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("atributos", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property atributos() As atributo()
            Get
                Return Me.atributosField
            End Get
            Set
                Me.atributosField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property descripcion() As String
            Get
                Return Me.descripcionField
            End Get
            Set
                Me.descripcionField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                Return Me.idFieldSpecified
            End Get
            Set
                Me.idFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nombre() As String
            Get
                Return Me.nombreField
            End Get
            Set
                Me.nombreField = value
            End Set
        End Property

        ''' <summary>
        ''' The property and its type share the name permiso, and the declaration still takes the
        ''' permiso class as its type. The element is written only while this reference is not
        ''' Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property permiso() As permiso
            Get
                Return Me.permisoField
            End Get
            Set
                Me.permisoField = value
            End Set
        End Property
    End Class

End Namespace
