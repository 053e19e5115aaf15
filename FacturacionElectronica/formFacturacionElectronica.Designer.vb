<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formFacturacionElectronica
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Friend WithEvents FacturaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NotaDeCreditoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NotaDeRemisionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NotaDeDebitoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AutoFacturaToolStripMenuItem As ToolStripMenuItem
    Public WithEvents MenuCancelacionFactura As ToolStripMenuItem
    Public WithEvents MenuCancelacionNotaDeCredito As ToolStripMenuItem
    Public WithEvents MenuCancelacionNotaDeRemision As ToolStripMenuItem
    Public WithEvents MenuCancelacionNotaDeDebito As ToolStripMenuItem
    Public WithEvents MenuCancelacionAutoFactura As ToolStripMenuItem
    Friend WithEvents T_EnvioAUT As System.Windows.Forms.Timer
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formFacturacionElectronica))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ConfiguracionDEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MotivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultasToolStripButton8 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CirugiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaDeCreditoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaDeRemisionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaDeDebitoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoFacturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultarRUCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultarPorCDCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProcesosToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.EventosToolStripDropDownButton4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.EmisorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCancelacionFactura = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCancelacionNotaDeCredito = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCancelacionNotaDeRemision = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCancelacionNotaDeDebito = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCancelacionAutoFactura = New System.Windows.Forms.ToolStripMenuItem()
        Me.InutilizaciónDeRangoDeComprobantesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReceptorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformesToolStripDropDownButton3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripLabel9 = New System.Windows.Forms.ToolStripLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.T_EnvioAUT = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel7, Me.ToolStripSeparator7, Me.ToolStripButton1, Me.ToolStripSeparator6, Me.ToolStripLabel1, Me.ToolStripSeparator12, Me.ToolStripButton2, Me.ToolStripSeparator2, Me.ToolStripLabel2, Me.ToolStripSeparator5, Me.ConsultasToolStripButton8, Me.ToolStripSeparator9, Me.ToolStripLabel3, Me.ToolStripSeparator1, Me.ProcesosToolStripDropDownButton1, Me.ToolStripSeparator8, Me.ToolStripLabel4, Me.ToolStripSeparator4, Me.EventosToolStripDropDownButton4, Me.ToolStripSeparator11, Me.ToolStripLabel5, Me.ToolStripSeparator3, Me.InformesToolStripDropDownButton3, Me.ToolStripLabel9})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(107, 605)
        Me.ToolStrip1.TabIndex = 300
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel7.Text = "Configuración"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.AutoSize = False
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(65, 8)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguracionDEToolStripMenuItem})
        Me.ToolStripButton1.ForeColor = System.Drawing.Color.DimGray
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(60, 50)
        Me.ToolStripButton1.Text = "Configuracion"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ConfiguracionDEToolStripMenuItem
        '
        Me.ConfiguracionDEToolStripMenuItem.Name = "ConfiguracionDEToolStripMenuItem"
        Me.ConfiguracionDEToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.ConfiguracionDEToolStripMenuItem.Text = "Configuracion Documento Electronico"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(105, 6)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel1.Text = "Archivos"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.AutoSize = False
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(65, 8)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoSize = False
        Me.ToolStripButton2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButton2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MotivoToolStripMenuItem})
        Me.ToolStripButton2.ForeColor = System.Drawing.Color.DimGray
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(60, 50)
        Me.ToolStripButton2.Text = "Archivos"
        Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.ToolStripButton2.ToolTipText = "Archivos"
        '
        'MotivoToolStripMenuItem
        '
        Me.MotivoToolStripMenuItem.Name = "MotivoToolStripMenuItem"
        Me.MotivoToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.MotivoToolStripMenuItem.Text = "Motivo Facturacion Electronica"
        Me.MotivoToolStripMenuItem.ToolTipText = "Motivo Facturacion Electronica"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(105, 6)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel2.Text = "Consultas"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AutoSize = False
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(65, 8)
        '
        'ConsultasToolStripButton8
        '
        Me.ConsultasToolStripButton8.AutoSize = False
        Me.ConsultasToolStripButton8.BackColor = System.Drawing.Color.Transparent
        Me.ConsultasToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ConsultasToolStripButton8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CirugiaToolStripMenuItem, Me.ConsultarRUCToolStripMenuItem, Me.ConsultarPorCDCToolStripMenuItem})
        Me.ConsultasToolStripButton8.ForeColor = System.Drawing.Color.DimGray
        Me.ConsultasToolStripButton8.Image = CType(resources.GetObject("ConsultasToolStripButton8.Image"), System.Drawing.Image)
        Me.ConsultasToolStripButton8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ConsultasToolStripButton8.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ConsultasToolStripButton8.Name = "ConsultasToolStripButton8"
        Me.ConsultasToolStripButton8.Size = New System.Drawing.Size(60, 50)
        Me.ConsultasToolStripButton8.Text = "Consultas"
        Me.ConsultasToolStripButton8.ToolTipText = "Consultas"
        '
        'CirugiaToolStripMenuItem
        '
        Me.CirugiaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacturaToolStripMenuItem, Me.NotaDeCreditoToolStripMenuItem, Me.NotaDeRemisionToolStripMenuItem, Me.NotaDeDebitoToolStripMenuItem, Me.AutoFacturaToolStripMenuItem})
        Me.CirugiaToolStripMenuItem.Name = "CirugiaToolStripMenuItem"
        Me.CirugiaToolStripMenuItem.Size = New System.Drawing.Size(340, 22)
        Me.CirugiaToolStripMenuItem.Text = "Consultar Comprobantes Pendientes de Respuesta"
        '
        'FacturaToolStripMenuItem
        '
        Me.FacturaToolStripMenuItem.Name = "FacturaToolStripMenuItem"
        Me.FacturaToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.FacturaToolStripMenuItem.Text = "Factura"
        '
        'NotaDeCreditoToolStripMenuItem
        '
        Me.NotaDeCreditoToolStripMenuItem.Name = "NotaDeCreditoToolStripMenuItem"
        Me.NotaDeCreditoToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.NotaDeCreditoToolStripMenuItem.Text = "Nota de Credito"
        '
        'NotaDeRemisionToolStripMenuItem
        '
        Me.NotaDeRemisionToolStripMenuItem.Name = "NotaDeRemisionToolStripMenuItem"
        Me.NotaDeRemisionToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.NotaDeRemisionToolStripMenuItem.Text = "Nota de Remision"
        '
        'NotaDeDebitoToolStripMenuItem
        '
        Me.NotaDeDebitoToolStripMenuItem.Name = "NotaDeDebitoToolStripMenuItem"
        Me.NotaDeDebitoToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.NotaDeDebitoToolStripMenuItem.Text = "Nota de Debito"
        '
        'AutoFacturaToolStripMenuItem
        '
        Me.AutoFacturaToolStripMenuItem.Name = "AutoFacturaToolStripMenuItem"
        Me.AutoFacturaToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.AutoFacturaToolStripMenuItem.Text = "AutoFactura"
        '
        'ConsultarRUCToolStripMenuItem
        '
        Me.ConsultarRUCToolStripMenuItem.Name = "ConsultarRUCToolStripMenuItem"
        Me.ConsultarRUCToolStripMenuItem.Size = New System.Drawing.Size(340, 22)
        Me.ConsultarRUCToolStripMenuItem.Text = "Consultar RUC"
        Me.ConsultarRUCToolStripMenuItem.Visible = False
        '
        'ConsultarPorCDCToolStripMenuItem
        '
        Me.ConsultarPorCDCToolStripMenuItem.Name = "ConsultarPorCDCToolStripMenuItem"
        Me.ConsultarPorCDCToolStripMenuItem.Size = New System.Drawing.Size(340, 22)
        Me.ConsultarPorCDCToolStripMenuItem.Text = "Consultar por CDC"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(105, 6)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel3.Text = "Procesos"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(65, 8)
        '
        'ProcesosToolStripDropDownButton1
        '
        Me.ProcesosToolStripDropDownButton1.AutoSize = False
        Me.ProcesosToolStripDropDownButton1.BackColor = System.Drawing.Color.Transparent
        Me.ProcesosToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ProcesosToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem, Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem1, Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem2, Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem3})
        Me.ProcesosToolStripDropDownButton1.ForeColor = System.Drawing.Color.DimGray
        Me.ProcesosToolStripDropDownButton1.Image = CType(resources.GetObject("ProcesosToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ProcesosToolStripDropDownButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ProcesosToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ProcesosToolStripDropDownButton1.Name = "ProcesosToolStripDropDownButton1"
        Me.ProcesosToolStripDropDownButton1.Size = New System.Drawing.Size(60, 50)
        Me.ProcesosToolStripDropDownButton1.Text = "Procesos"
        Me.ProcesosToolStripDropDownButton1.ToolTipText = "Procesos"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(253, 22)
        Me.ToolStripMenuItem3.Text = "Procesar Facturas Por Lote"
        '
        'ProcesarNotaDeCreditoPorLoteToolStripMenuItem
        '
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem.Name = "ProcesarNotaDeCreditoPorLoteToolStripMenuItem"
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem.Text = "Procesar Nota de Credito Por Lote"
        '
        'ProcesarNotaDeCreditoPorLoteToolStripMenuItem1
        '
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem1.Name = "ProcesarNotaDeCreditoPorLoteToolStripMenuItem1"
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem1.Size = New System.Drawing.Size(253, 22)
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem1.Text = "Procesar Nota de Debito Por Lote"
        '
        'ProcesarNotaDeCreditoPorLoteToolStripMenuItem2
        '
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem2.Name = "ProcesarNotaDeCreditoPorLoteToolStripMenuItem2"
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem2.Size = New System.Drawing.Size(253, 22)
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem2.Text = "Procesar Remisiones Por Lote"
        '
        'ProcesarNotaDeCreditoPorLoteToolStripMenuItem3
        '
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem3.Name = "ProcesarNotaDeCreditoPorLoteToolStripMenuItem3"
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem3.Size = New System.Drawing.Size(253, 22)
        Me.ProcesarNotaDeCreditoPorLoteToolStripMenuItem3.Text = "Procesar Autofactura Por Lote"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(105, 6)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel4.Text = "Eventos"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AutoSize = False
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(65, 8)
        '
        'EventosToolStripDropDownButton4
        '
        Me.EventosToolStripDropDownButton4.AutoSize = False
        Me.EventosToolStripDropDownButton4.BackColor = System.Drawing.Color.Transparent
        Me.EventosToolStripDropDownButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EventosToolStripDropDownButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmisorToolStripMenuItem, Me.ReceptorToolStripMenuItem})
        Me.EventosToolStripDropDownButton4.ForeColor = System.Drawing.Color.DimGray
        Me.EventosToolStripDropDownButton4.Image = CType(resources.GetObject("EventosToolStripDropDownButton4.Image"), System.Drawing.Image)
        Me.EventosToolStripDropDownButton4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EventosToolStripDropDownButton4.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.EventosToolStripDropDownButton4.Name = "EventosToolStripDropDownButton4"
        Me.EventosToolStripDropDownButton4.Size = New System.Drawing.Size(60, 50)
        Me.EventosToolStripDropDownButton4.Text = "Eventos"
        Me.EventosToolStripDropDownButton4.ToolTipText = "Eventos"
        '
        'EmisorToolStripMenuItem
        '
        Me.EmisorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CancelacionToolStripMenuItem, Me.InutilizaciónDeRangoDeComprobantesToolStripMenuItem1})
        Me.EmisorToolStripMenuItem.Name = "EmisorToolStripMenuItem"
        Me.EmisorToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.EmisorToolStripMenuItem.Text = "Emisor"
        '
        'CancelacionToolStripMenuItem
        '
        Me.CancelacionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuCancelacionFactura, Me.MenuCancelacionNotaDeCredito, Me.MenuCancelacionNotaDeRemision, Me.MenuCancelacionNotaDeDebito, Me.MenuCancelacionAutoFactura})
        Me.CancelacionToolStripMenuItem.Name = "CancelacionToolStripMenuItem"
        Me.CancelacionToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.CancelacionToolStripMenuItem.Text = "Cancelacion Documento Electronico"
        '
        'MenuCancelacionFactura
        '
        Me.MenuCancelacionFactura.Name = "MenuCancelacionFactura"
        Me.MenuCancelacionFactura.Size = New System.Drawing.Size(168, 22)
        Me.MenuCancelacionFactura.Text = "Factura"
        '
        'MenuCancelacionNotaDeCredito
        '
        Me.MenuCancelacionNotaDeCredito.Name = "MenuCancelacionNotaDeCredito"
        Me.MenuCancelacionNotaDeCredito.Size = New System.Drawing.Size(168, 22)
        Me.MenuCancelacionNotaDeCredito.Text = "Nota de Credito"
        '
        'MenuCancelacionNotaDeRemision
        '
        Me.MenuCancelacionNotaDeRemision.Name = "MenuCancelacionNotaDeRemision"
        Me.MenuCancelacionNotaDeRemision.Size = New System.Drawing.Size(168, 22)
        Me.MenuCancelacionNotaDeRemision.Text = "Nota de Remision"
        '
        'MenuCancelacionNotaDeDebito
        '
        Me.MenuCancelacionNotaDeDebito.Name = "MenuCancelacionNotaDeDebito"
        Me.MenuCancelacionNotaDeDebito.Size = New System.Drawing.Size(168, 22)
        Me.MenuCancelacionNotaDeDebito.Text = "Nota de Debito"
        '
        'MenuCancelacionAutoFactura
        '
        Me.MenuCancelacionAutoFactura.Name = "MenuCancelacionAutoFactura"
        Me.MenuCancelacionAutoFactura.Size = New System.Drawing.Size(168, 22)
        Me.MenuCancelacionAutoFactura.Text = "AutoFactura"
        '
        'InutilizaciónDeRangoDeComprobantesToolStripMenuItem1
        '
        Me.InutilizaciónDeRangoDeComprobantesToolStripMenuItem1.Name = "InutilizaciónDeRangoDeComprobantesToolStripMenuItem1"
        Me.InutilizaciónDeRangoDeComprobantesToolStripMenuItem1.Size = New System.Drawing.Size(289, 22)
        Me.InutilizaciónDeRangoDeComprobantesToolStripMenuItem1.Text = "Inutilización de Rango de Comprobantes"
        '
        'ReceptorToolStripMenuItem
        '
        Me.ReceptorToolStripMenuItem.Name = "ReceptorToolStripMenuItem"
        Me.ReceptorToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.ReceptorToolStripMenuItem.Text = "Receptor"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(105, 6)
        Me.ToolStripSeparator11.Visible = False
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel5.Text = "Informes"
        Me.ToolStripLabel5.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(65, 8)
        Me.ToolStripSeparator3.Visible = False
        '
        'InformesToolStripDropDownButton3
        '
        Me.InformesToolStripDropDownButton3.AutoSize = False
        Me.InformesToolStripDropDownButton3.BackColor = System.Drawing.Color.Transparent
        Me.InformesToolStripDropDownButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.InformesToolStripDropDownButton3.ForeColor = System.Drawing.Color.DimGray
        Me.InformesToolStripDropDownButton3.Image = CType(resources.GetObject("InformesToolStripDropDownButton3.Image"), System.Drawing.Image)
        Me.InformesToolStripDropDownButton3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InformesToolStripDropDownButton3.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.InformesToolStripDropDownButton3.Name = "InformesToolStripDropDownButton3"
        Me.InformesToolStripDropDownButton3.Size = New System.Drawing.Size(60, 50)
        Me.InformesToolStripDropDownButton3.Text = "Informes"
        Me.InformesToolStripDropDownButton3.ToolTipText = "Informes"
        Me.InformesToolStripDropDownButton3.Visible = False
        '
        'ToolStripLabel9
        '
        Me.ToolStripLabel9.Name = "ToolStripLabel9"
        Me.ToolStripLabel9.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel9.Text = "ToolStripLabel9"
        Me.ToolStripLabel9.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.ImagenesFacturacionElectronica.FondoNandeTkuatia
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(107, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(799, 605)
        Me.PictureBox1.TabIndex = 301
        Me.PictureBox1.TabStop = False
        '
        'formFacturacionElectronica
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(906, 605)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "formFacturacionElectronica"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FacturacionElectronica"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripLabel7 As ToolStripLabel
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripButton1 As ToolStripDropDownButton
    Friend WithEvents ConfiguracionDEToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolStripButton2 As ToolStripDropDownButton
    Friend WithEvents MotivoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripLabel4 As ToolStripLabel
    Friend WithEvents ConsultasToolStripButton8 As ToolStripDropDownButton
    Friend WithEvents CirugiaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripLabel9 As ToolStripLabel
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ProcesosToolStripDropDownButton1 As ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ProcesarNotaDeCreditoPorLoteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProcesarNotaDeCreditoPorLoteToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ProcesarNotaDeCreditoPorLoteToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ProcesarNotaDeCreditoPorLoteToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ConsultarRUCToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConsultarPorCDCToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents EventosToolStripDropDownButton4 As ToolStripDropDownButton
    Friend WithEvents EmisorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CancelacionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InutilizaciónDeRangoDeComprobantesToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripLabel5 As ToolStripLabel
    Friend WithEvents InformesToolStripDropDownButton3 As ToolStripDropDownButton
    Friend WithEvents ReceptorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PictureBox1 As PictureBox
End Class
