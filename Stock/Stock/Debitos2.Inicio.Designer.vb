Namespace Stock
Partial Class Debitos2
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentVentas As New Global.SentVentas.Ventas
    Dim sentIva As New Global.SentIva.IVA
    Dim SentSaldoCliente As New Global.SentSaldoCliente.SaldoCliente
    Dim sentautorizacion As New Global.SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim dtFormaCobro As New DataTable("dtFormaCobro")
    Dim dtCheque As New DataTable("dtCheque")
    Dim dtTarjeta As New DataTable("dtTarjeta")
    Dim dtNotaCredito As New DataTable("dtNotaCredito")
    Dim dtMaquina As New DataTable("dtMaquina")
    Dim SentMaquinaDetalle As New Global.SentMaquinas.MaquinaCliente
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detPrecio As New DataTable
    Dim detRemision As New DataTable("detRemision")
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet
    Dim detVentas2 As New DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim autorizavenci As Long = 0
    Dim autorizalimi As Long = 0
    Dim estadotxt As New System.Windows.Forms.TextBox
    Dim activotxt As New System.Windows.Forms.TextBox
    Dim TablaIva As New DataTable
    Dim dsIva2 As New DataSet
    Dim TablaDescuento As New DataTable
    Dim dsDescuento As New DataSet
    Dim _iva As String = "11"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        cobrarmora = False
        componentesmora = New List(Of Windows.Forms.Control)
        componentesmora.Add(txtcodigomora)
        componentesmora.Add(txtdescripcionmora)
        componentesmora.Add(TxtMoneda205)
        componentesmora.Add(TxtMoneda206)
        componentesmora.Add(TxtMoneda207)
        componentesmora.Add(btncancelarmora)
        componentesmora.Add(btnconfirmarmora)
        agregareventosfocus(componentesmora)
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
