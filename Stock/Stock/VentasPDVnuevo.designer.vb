Namespace Stock
Partial Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid

    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox


    Public Sub New()
        MyBase.New()
        PorcentajeUtilidadMinima = 0D
        contado = "CON"
        credito = "CRE"
        CostoPPPaquete = 0D
        UltimoCostoPaquete = 0D
        sentFuncion = New Global.Funcion.Funcion()
        sentfuncion2 = New Global.Funcion.Cadenas()
        sentVentas = New Global.SentVentas.VentasPDV()
        sentIva = New Global.SentIva.IVA()
        Me.SentSaldoCliente = New Global.SentSaldoCliente.SaldoCliente()
        sentautorizacion = New Global.SentAutorizacion.Autorizacion()
        sentdetpc = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle()
        dtFormaCobro = New System.Data.DataTable("dtFormaCobro")
        dtCheque = New System.Data.DataTable("dtCheque")
        dtTarjeta = New System.Data.DataTable("dtTarjeta")
        dtNotaCredito = New System.Data.DataTable("dtNotaCredito")
        myDataSet = New System.Data.DataSet("myDataSet")
        myDataSet2 = New System.Data.DataSet("myDataSet2")
        detVentas = New System.Data.DataTable("detVentas")
        detCobranza = New System.Data.DataTable("detCobranza")
        detPrecio = New System.Data.DataTable()
        detRemision = New System.Data.DataTable("detRemision")
        CargarDatos = True
        dsRecorrer = New System.Data.DataSet()
        dsMoverVentas = New System.Data.DataSet()
        detVentas2 = New System.Data.DataTable()
        txtPrecio = New Global.TxtMoneda.TxtMoneda()
        autorizavenci = 0L
        autorizalimi = 0L
        estadotxt = New System.Windows.Forms.TextBox()
        activotxt = New System.Windows.Forms.TextBox()
        TablaIva = New System.Data.DataTable()
        dsIva2 = New System.Data.DataSet()
        TablaDescuento = New System.Data.DataTable()
        dsDescuento = New System.Data.DataSet()
        activarLector = CStr(0)
        InitializeComponent()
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

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

End Class
End Namespace
