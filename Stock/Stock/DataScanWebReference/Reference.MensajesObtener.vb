Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Stock.DataScanWebReference

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class obtenerRoles

        ''' <summary>
        ''' Message for obtenerRoles: the session token that autenticar returned.
        ''' </summary>
        Private tokenField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class obtenerRolesDelUsuario

        ''' <summary>
        ''' Message for obtenerRolesDelUsuario: the roles of the user of the session token.
        ''' </summary>
        Private tokenField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class obtenerGrupos

        ''' <summary>
        ''' Message for obtenerGrupos: the session token.
        ''' </summary>
        Private tokenField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class obtenerClasificaciones

        ''' <summary>
        ''' Message for obtenerClasificaciones: the session token.
        ''' </summary>
        Private tokenField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class obtenerFormularios

        ''' <summary>
        ''' Message for obtenerFormularios: the forms of one classification (clasificacion.id),
        ''' as preImportarArchivo names both.
        ''' </summary>
        Private tokenField As String

        Private idClasificacionField As Long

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
        Public Property idClasificacion() As Long
            Get
                Return Me.idClasificacionField
            End Get
            Set
                Me.idClasificacionField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class obtenerCatalogo

        ''' <summary>
        ''' Message for obtenerCatalogo: the catalogue that an attribute names (atributo.catagoloId).
        ''' </summary>
        Private tokenField As String

        Private idCatalogoField As Long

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
        Public Property idCatalogo() As Long
            Get
                Return Me.idCatalogoField
            End Get
            Set
                Me.idCatalogoField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class obtenerValoresAtributos

        ''' <summary>
        ''' Message for obtenerValoresAtributos: the attribute values of the document with this
        ''' uuid, as actualizar and reemplazar name a document.
        ''' </summary>
        Private tokenField As String

        Private uuidField As String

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
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class eliminarDocumento

        ''' <summary>
        ''' Message for eliminarDocumento: the document with this uuid.
        ''' </summary>
        Private tokenField As String

        Private uuidField As String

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
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class logImportacionLotes

        ''' <summary>
        ''' Message for logImportacionLotes: the log of the import of the batch with this id.
        ''' </summary>
        Private tokenField As String

        Private idLoteField As String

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
        Public Property idLote() As String
            Get
                Return Me.idLoteField
            End Get
            Set
                Me.idLoteField = value
            End Set
        End Property
    End Class

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class logImportacionLotesResponse

        ''' <summary>
        ''' The log of the batch's import as text; Nothing when the reply holds no return element.
        ''' </summary>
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

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class preImportarArchivoResponse

        ''' <summary>
        ''' The id the service gives the file being imported, as transferirArchivoResponse does;
        ''' Nothing when the reply holds no return element.
        ''' </summary>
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

    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Partial Public Class rol

        ''' <summary>
        ''' One role of the repository, as obtenerRoles and obtenerRolesDelUsuario list them; its id
        ''' is what actualizar, indexar and indexarArchivoFisico send in roles.
        ''' </summary>
        Private idField As Long

        Private nombreField As String

        Private descripcionField As String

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

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property descripcion() As String
            Get
                Return Me.descripcionField
            End Get
            Set
                Me.descripcionField = value
            End Set
        End Property
    End Class

    ''' <summary>The kind of value of an attribute (atributo.tipo, valor.tipo).</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://sodep.com.py/wsdl")>  _
    Public Enum tipo

        TEXTO

        NUMERO

        FECHA

        BOOLEANO

        CATALOGO
    End Enum
End Namespace
