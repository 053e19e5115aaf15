Namespace Stock
Partial Class TintometricoJalralia
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.SentTintometrico = New Global.SentTintometrico.SentTintometrico()
        sentVentas = New Global.SentVentas.Ventas()
        Me.SentSaldoCliente = New Global.SentSaldoCliente.SaldoCliente()
        CargarDatos = True
        direccionTemporal = ""
        sentFuncion = New Funcion.Funcion()
        detVentas = New System.Data.DataTable("detVentas")
        myDataSet = New System.Data.DataSet("myDataSet")
        detPrecio = New System.Data.DataTable()
        sentdetpc = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle()
        dsRecorrer = New System.Data.DataSet()
        dsMoverVentas = New System.Data.DataSet()
        estadotxt = New System.Windows.Forms.TextBox()
        activotxt = New System.Windows.Forms.TextBox()
        txtprecio = New System.Windows.Forms.TextBox()
        dsIva2 = New System.Data.DataSet()
        TablaIva = New System.Data.DataTable()
        myDataSet2 = New System.Data.DataSet("myDataSet2")
        detCobranza = New System.Data.DataTable("detCobranza")
        Me.AccesoVentas = New AccesoVentas()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmdRemision As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdReporte As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents rbBase1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase7 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMedida13 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMedida14 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMedida15 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox100 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox101 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox103 As System.Windows.Forms.TextBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
End Class
End Namespace
