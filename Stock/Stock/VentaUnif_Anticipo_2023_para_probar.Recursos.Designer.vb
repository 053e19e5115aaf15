Namespace stock
Partial Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    '''<summary>
    '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
    '''</summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend Shared ReadOnly Property ResourceManager() As System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As System.Resources.ResourceManager = New System.Resources.ResourceManager("stock.VentaUnif_Anticipo_2023_para_probar", GetType(VentaUnif_Anticipo_2023_para_probar).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Reemplaza la propiedad CurrentUICulture del subproceso actual para todas las búsquedas de recursos.
    '''</summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend Shared Property Culture() As System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Borrar1_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Borrar1.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Borrar2_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Borrar2.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CmdAnular_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CmdAnular.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CmdBuscar_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CmdBuscar.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CmdCancelar_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CmdCancelar.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CmdEliminar_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CmdEliminar.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CmdGrabar_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CmdGrabar.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CmdImprimir_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CmdImprimir.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CmdModificar_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CmdModificar.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CmdNuevo_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CmdNuevo.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Copiar1_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Copiar1.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Copiar2_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Copiar2.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Nuevo1_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Nuevo1.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Nuevo2_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Nuevo2.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Boolean.
    '''</summary>
    Friend Shared ReadOnly Property PRESUPUESTO_UserAddedColumn() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("PRESUPUESTO.UserAddedColumn", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Point.
    '''</summary>
    Friend Shared ReadOnly Property ToolTip1_TrayLocation() As System.Drawing.Point
        Get
            Dim obj As Object = ResourceManager.GetObject("ToolTip1.TrayLocation", resourceCulture)
            Return CType(obj,System.Drawing.Point)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Boolean.
    '''</summary>
    Friend Shared ReadOnly Property TOTAL_UserAddedColumn() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("TOTAL.UserAddedColumn", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Volcar1_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Volcar1.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Volcar2_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Volcar2.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Zoom1_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Zoom1.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Busca un recurso traducido de tipo System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Zoom2_Image() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Zoom2.Image", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
End Class
End Namespace
