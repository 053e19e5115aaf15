' Partial Windows Forms class that declares the state of a sale form: data tables, helper objects
' from other namespaces, counters and flags, with a constructor that builds the designer controls
' and a Dispose override that releases them.
Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    Dim actualizaStockTxt As New TextBox
    ''' <summary>
    ''' Public fields such as this one start at zero or False and can be set from outside the form.
    ''' </summary>
    Public PorcenAnticipo As Decimal = 0
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable
    Dim dtPresupuestos As New DataTable("Anticipo")
    Dim sentVentas As New SentVentas.Ventas
    Dim SentCierreCaja As New SentCierreCaja.CierreCaja
    Dim sentautorizacion As New SentAutorizacion.Autorizacion

    Dim sentdetpc As New SentDetallePc.DetPc

    Dim Tipoventaneta As Integer = 0
    Dim MonedaPredeterminada As Integer = 0

    Public VentaAnticipo As Boolean = False
    Public VentaConAnticipo As Integer = 0
    Public AplicarAnticipo As Boolean = False
    Dim DecimalesSet2 As Integer = 0


    Dim CargarDatos As Boolean = True
    Dim dtRecorrer As New DataTable
    Dim dtMoverVentas As New DataTable

    Dim nroserie As String = ""
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds four elements, indexes 0 to 3.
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

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The components container is released only when disposing is True, meaning an explicit
    ''' Dispose call rather than finalization.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
