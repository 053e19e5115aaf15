' Declares the shared state of a Windows form, including helper objects, datasets and tables for
' collection details and prices, and defines how the form is built and torn down. The constructor
' builds the designer controls, and Dispose releases them before the base form cleans up.
Imports BD.Win.datos
Imports System.Environment
Imports Funcion.UtilCadenas
Namespace stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form


    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentDebitosProveedores As New sentFacturaAPagar.FacturaAPagar
    Dim mydataset As New DataSet("myDataSet")
    Dim mydataset2 As New DataSet("myDataSet2")
    Dim detcobranza As New DataTable("CobranzaDetalle")
    Dim detPrecio As New DataTable

#Region "Biable botones"

    Private CargarDatos As Boolean = True
#End Region


#Region " Constantes y variables del form"

    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet

    'Fin declaración de variables globales

#End Region

    ''' <summary>
    ''' InitializeComponent runs first, so the designer controls exist before any other code touches
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit dispose, and MyBase.Dispose
        ' runs on every path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
