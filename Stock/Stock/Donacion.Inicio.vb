Namespace Stock
''' <summary>
''' What Donacion's parts use and none holds, as its sibling ApoyoSocial has it: its fields and its
''' Sub New (the lines' table made and the screen cleared before Load starts a new donation).
''' </summary>
Partial Public Class Donacion
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>Reload the donations to move through (set by save, delete, cancel and search).</summary>
    Dim CargarDatos As Boolean = True
    Dim dtCodigo As DataTable
    Dim dtDatos As DataTable

    Public Sub New()
        InitializeComponent()
        MakeTable()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>The branch of the voucher's numbering range: the branch chosen on the screen.</summary>
    Private ReadOnly Property codSucursalPertenece As Long
        Get
            Return CLng(Val(txtNumSucursal.Tag))
        End Get
    End Property
End Class
End Namespace
