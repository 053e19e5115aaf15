Imports System.Drawing.Printing
Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "
    ''' <summary>
    ''' Declared WithEvents, so any Handles clauses follow the field. Assigning a different grid
    ''' here detaches the handlers from the old grid and attaches them to the new one.
    ''' </summary>
    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid ' del primer DG
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid 'del DG para cobros
    ''' <summary>
    ''' Field initializers like this run right after MyBase.New() and before InitializeComponent, so
    ''' every helper object already exists when the designer code runs.
    ''' </summary>
    Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion

    Dim sentfuncion2 As Funcion.Cadenas = New Funcion.Cadenas

    Dim sentVentas As SentVentas.VentasCobro = New SentVentas.VentasCobro

    Dim sentIva As SentIva.IVA = New SentIva.IVA

    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente

    Dim sentautorizacion As SentAutorizacion.Autorizacion = New SentAutorizacion.Autorizacion

    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle


    Dim dtFormaCobro As New DataTable("dtFormaCobro")

    Dim dtCheque As New DataTable("dtCheque")

    Dim dtTarjeta As New DataTable("dtTarjeta")

    Dim dtNotaCredito As New DataTable("dtNotaCredito")

    Dim myDataSet As New DataSet("myDataSet")

    Dim myDataSet2 As New DataSet("myDataSet2")

    Dim detVentas As New DataTable("detVentas")

    Dim detCobranza As New DataTable("detCobranza")

    Dim detPrecio As New DataTable

    Dim detRemision As New DataTable("detRemision")
    Dim CargarDatos As Boolean = True

    ''' <summary>
    ''' Designer controls are only created inside InitializeComponent, so no code in this
    ''' constructor may touch them before that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True. A finalizer call skips them
        ' because they may already have been collected.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is True, so Form can always release its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

#End Region

    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet
    Dim detVentas2 As New DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' These are instance fields, so each open copy of the form starts its own values at 0 and
    ''' shares nothing with the others.
    ''' </summary>
    Dim autorizavenci As Int64 = 0
    Dim autorizalimi As Int64 = 0
    Dim estadotxt As New TextBox ' para obtener el estado en cao de falta de final de rango
    Dim activotxt As New TextBox ' para obtener el activo en cao de falta de final de rango
    Dim TablaIva As New DataTable
    Dim dsIva2 As New DataSet
    Dim TablaDescuento As New DataTable
    Dim dsDescuento As New DataSet
    ''' <summary>
    ''' Like the fields above it, this is reset to 0 only when a new form instance is created, not
    ''' between sales on the same form.
    ''' </summary>
    Dim productoIgual As Integer = 0
End Class
End Namespace
