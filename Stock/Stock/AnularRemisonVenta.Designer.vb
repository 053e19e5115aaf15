Namespace Stock
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class AnularRemisonVenta
    Inherits Global.System.Object

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub

    '''<summary>
    '''  Retorna la instancia de ResourceManager almacenada en caché utilizada por esta clase.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Stock.AnularRemisonVenta", GetType(AnularRemisonVenta).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Reemplaza la propiedad CurrentUICulture del subproceso actual para todas las
    '''  búsquedas de recursos mediante esta clase de recursos fuertemente tipados.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property BottomRightColor_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("BottomRightColor.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property BottomRightColor_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("BottomRightColor.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property BottomRightColor_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("BottomRightColor.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property cmdAnular_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("cmdAnular.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property cmdAnular_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("cmdAnular.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property cmdAnular_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("cmdAnular.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label1_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label1.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label1_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("Label1.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property Label1_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label1.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label2_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label2.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label2_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("Label2.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property Label2_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label2.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label20_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label20.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label20_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("Label20.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property Label20_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label20.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label3_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label3.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label3_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("Label3.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property Label3_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label3.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label4_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label4.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label4_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("Label4.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property Label4_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label4.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label5_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label5.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property Label5_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("Label5.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property Label5_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("Label5.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property TextBox1_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("TextBox1.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property TextBox1_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("TextBox1.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property TextBox1_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("TextBox1.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property TextBox3_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("TextBox3.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property TextBox3_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("TextBox3.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property TextBox3_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("TextBox3.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property TextBox4_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("TextBox4.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property TextBox4_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("TextBox4.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property TextBox4_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("TextBox4.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property TopLeftColor_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("TopLeftColor.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property TopLeftColor_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("TopLeftColor.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property TopLeftColor_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("TopLeftColor.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property TxtMoneda4_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("TxtMoneda4.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property TxtMoneda4_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("TxtMoneda4.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property TxtMoneda4_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("TxtMoneda4.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property WinPopup1_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("WinPopup1.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property

    Friend Shared ReadOnly Property WinPopup1_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("WinPopup1.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    Friend Shared ReadOnly Property WinPopup1_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("WinPopup1.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property
End Class
End Namespace
