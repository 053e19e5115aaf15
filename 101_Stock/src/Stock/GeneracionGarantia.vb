Imports System.Windows.Forms
#Const SinCuenta = 0
#Const DESCRIPCIONALTERNATIVA = 1
#Const FACTURAPRODUCTO = 1 'si se hace en 2 pasos
#Const FACTURACLIENTE = 1
#Const MODIFICACIONCANT = 1


Namespace Stock
Partial Public Class GeneracionGarantia
    Inherits System.Windows.Forms.Form
    ' Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    'sentVentas
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.IVA
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentautorizacion As New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    'Variables de uso Interno normal
    Dim sentVtaGarantia As New sentVentasGarantia

    'Para grabar y usar datos
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid
    Dim hola As System.Data.DataSet
    Dim myDataSet As New System.Data.DataSet("myDataSet")
    Dim myDataSet2 As New System.Data.DataSet("myDataSet2")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable()
    Dim detRemision As New DataTable("detRemision")
    Dim CargarDatos As Boolean = True
    ' para proximo registro 
    Dim dsRecorrer As New DataSet
    'para regisros en foco
    Dim dsMoverVentas As New DataSet
    Dim detVentas2 As New DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim autorizavenci As Long = 0
    Dim autorizalimi As Long = 0
    Dim estadotxt As New TextBox()
    Dim activotxt As New TextBox()
    ' iva
    Dim TablaIva As New DataTable
    Dim dsIva2 As New DataSet
    'descuento
    Dim TablaDescuento As New DataTable
    Dim dsDescuento As New DataSet

    ''' <summary>
    ''' Field initializers above run before this body, so the helper objects and tables already
    ''' exist when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from the finalizer; managed components must be released
        ' only on an explicit Dispose, since they may already be finalized otherwise.
        If disposing Then
            ' components stays Nothing when the designer created no component that needs it, so
            ' this check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call must run whether or not disposing is set, so the form still releases its
        ' window handle and its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
