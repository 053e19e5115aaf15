' Sets up a Windows form, declared as a partial class, that keeps helper objects, DataTables and
' DataSets as per-instance fields. The constructor builds the controls, resets cobrarmora and
' gathers seven controls into componentesmora. Disposal releases the designer component container
' and then runs the base form's cleanup.
Imports System.Data.SqlClient
Imports Stock.clases
Imports Stock.Funciones
Imports System.Xml.Serialization

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.IVA
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentautorizacion As New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim dtFormaCobro As New DataTable("dtFormaCobro")
    Dim dtCheque As New DataTable("dtCheque")
    Dim dtTarjeta As New DataTable("dtTarjeta")
    Dim dtNotaCredito As New DataTable("dtNotaCredito")
    Dim dtMaquina As New DataTable("dtMaquina")
    Dim SentMaquinaDetalle As New SentMaquinas.MaquinaCliente
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable()
    Dim detRemision As New DataTable("detRemision")
    Dim indexActual As Integer = 0
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet()
    Dim dsMoverVentas As New DataSet()
    Dim detVentas2 As New DataTable()
    Dim txtPrecio As New TxtMoneda.TxtMoneda()
    Dim autorizavenci As Long = 0
    Dim autorizalimi As Long = 0
    Dim estadotxt As New TextBox()
    Dim activotxt As New TextBox()
    Dim TablaIva As New DataTable
    Dim dsIva2 As New DataSet
    Dim TablaDescuento As New DataTable
    Dim dsDescuento As New DataSet
    Dim _iva As String = "11"

    Public Sub New()
        InitializeComponent()
        cobrarmora = False
        Me.componentesmora = New System.Collections.Generic.List(Of System.Windows.Forms.Control)
        Me.componentesmora.Add(Me.txtcodigomora)
        Me.componentesmora.Add(Me.txtdescripcionmora)
        Me.componentesmora.Add(Me.TxtMoneda205)
        Me.componentesmora.Add(Me.TxtMoneda206)
        Me.componentesmora.Add(Me.TxtMoneda207)
        Me.componentesmora.Add(Me.btncancelarmora)
        Me.componentesmora.Add(Me.btnconfirmarmora)
        ' This call comes after all seven Add calls, so every control in componentesmora goes
        ' through agregareventosfocus together.
        agregareventosfocus(Me.componentesmora)
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The designer container can be Nothing, so this guard avoids a
            ' NullReferenceException.
            If (Not (components) Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs whether disposing is True or False, so the base form's cleanup is never
        ' skipped.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
