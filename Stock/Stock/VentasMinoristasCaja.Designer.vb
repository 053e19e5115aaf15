Imports TxtMoneda

Namespace Stock
Partial Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents btn_ReenvioVenta As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        sentVentas = New SentVentas.Ventas()
        sentIva = New SentIva.IVA()
        Me.SentCierreCaja = New SentCierreCaja.CierreCaja()
        FacturacionElectronicaServices = New JalreNix.Ws(Principal.FAC_URL)
        ConsultaFactura = New JalreNix.ReEnvio_ReConsulta(Principal.URL)
        validated_forzado = False
        mensajeBw = ""
        cant_impresion = ""
        vueltalista = False
        RucConsulta = New JalreNix.RucConsulta(Principal.URL)
        eliminardetallesgrilla = 0
        cantidadAcumulada = 0D
        SentTransf = New SentTransferencias.Transferencias()
        sentFuncion = New Funcion.Funcion()
        precioglobal = 0D
        sentCliente = New SentClientes.Clientes()
        dtDatos = New System.Data.DataTable()
        dtDatosCliente = New System.Data.DataTable()
        vueltaregalo = 0
        sentFormaPago = New SentCobroFacturas.CobroFacturas()
        modificaPagos = 0
        CargarDatos = True
        Me.Sucursal = ""
        Ip = ""
        txtPrecio = New TxtMoneda.TxtMoneda()
        cotizacion1 = New TxtMoneda.TxtMoneda()
        cotizacion2 = New TxtMoneda.TxtMoneda()
        CodTicket = 0
        codPOS = 0
        NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
        banIgnorarFocusPorStock = False
        cantidadVueltas = 0

        InitializeComponent()

        MakeTable()
        MakeTableFpago()
        MakeTablePresupuestoVenta()
        MakeTableEnvase()
        MakeTableTicket()
        MakeTableTDJ()
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MakeTableRetencion()
        limpiar()
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(Panel1)
        Principal.AsignarEventos(Panel2)
        Principal.AsignarEventos(Panel3)
        Principal.AsignarEventos(Panel4)
        reintentoEnvios = 0
        Configuraciones()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda

End Class
End Namespace
