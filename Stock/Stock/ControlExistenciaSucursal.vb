' Windows Forms form that declares fields for its methods to share and a constructor that runs the
' base Form setup before calling InitializeComponent.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Drawing.Color
Namespace Stock
Partial Public Class ControlExistenciaSucursal
    Inherits System.Windows.Forms.Form
#Region "Declaraciones Variables"
    Dim SentSucursal As New SentSucursal.Sucursal
    ''' <summary>
    ''' Starts as True for each new instance.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim dtCodigo, dtDescripcion, dtZona As DataTable
    Dim tipo As Integer
    Dim Color1, Color2 As String
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
End Namespace
