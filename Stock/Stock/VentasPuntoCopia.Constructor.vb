Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()


        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
    End Sub


    ''' <summary>
    ''' WithEvents lets handlers bind with Handles clauses; assigning a new grid moves those
    ''' handlers to the new instance.
    ''' </summary>
    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Public, unlike most controls, so code outside the assembly can read or set the purchase
    ''' order text.
    ''' </summary>
    Public WithEvents txtOrdenCompra As TextBox


    'el Dispose del formulario invalida a dispose de la clase base para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only on an explicit Dispose; when called from a finalizer
        ' only the base class cleanup runs.
        If disposing Then
            ' components stays Nothing when no component needing a container was added, so it is
            ' checked first.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the form's handle and controls are released.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms

    Public WithEvents WinPopup1 As WinPopup.WinPopup

    Public WithEvents txtCliente As System.Windows.Forms.TextBox
#End Region

End Class
End Namespace
