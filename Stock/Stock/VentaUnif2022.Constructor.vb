' Builds the sales form by running the designer's InitializeComponent, releases its component
' container when disposed, and declares the form-level state it works with: data tables for sale
' lines, collections, prices, advances and remissions, data-access objects, and flags and counters
' that start at zero, False or an empty string.
Imports System.Windows.Forms
Imports TxtMoneda
Imports Funcion
Imports vb = Microsoft.VisualBasic

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports SentAutorizacion
Imports SentDetallePc

Imports System.Data.SqlClient
Imports Emailer
Imports WPP = WinPopup

Namespace stock
Partial Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call, while the base Dispose runs in
        ' both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Dim actualizaStockTxt As New TextBox
    Dim PorcentajeAnticipo As Decimal = 0
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable
    ''' <summary>
    ''' The table is named Anticipo rather than after the field, so any lookup by table name must
    ''' use that word.
    ''' </summary>
    Dim dtPresupuestos As New DataTable("Anticipo")
    Dim sentVentas As New SentVentas.Ventas
    Dim SentCierreCaja As New SentCierreCaja.CierreCaja
    Dim sentautorizacion As New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim Tipoventaneta As Integer = 0
    Dim MonedaPredeterminada As Integer = 0
    Dim VentaAnticipo As Boolean = False
    Dim VentaConAnticipo As Integer = 0
    Dim AplicarAnticipo As Boolean = False
    Dim DecimalesSet2 As Integer = 0
    ''' <summary>
    ''' Starts True, unlike the other Boolean flags declared here, which start False.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim dtRecorrer As New DataTable
    Dim dtMoverVentas As New DataTable

    Dim nroserie As String = ""

    ''' <summary>
    ''' An upper bound of 3 gives four elements, indices 0 through 3.
    ''' </summary>
    Dim Codigos(3) As Long


    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim autorizavenci As Integer = 0
    Dim autorizalimi As Integer = 0
    Dim autorizadescu As Integer = 0
    Dim TablaIva As New DataTable
    Dim TablaDescuento As New DataTable
    Dim textomsj As String = ""

    Dim IMPDESC As Integer = 0
    Dim facneta As Integer = 0
    Dim presuParaRemision As String = ""
    Dim dtRemision As New DataTable
    Dim sentfuncion As New Funcion.Funcion

End Class
End Namespace
