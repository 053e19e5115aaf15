Namespace Stock
Partial Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIStock2))
        Me.MetroLabel1 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLink1 = New MetroFramework.Controls.MetroLink()
        Me.MetroLink2 = New MetroFramework.Controls.MetroLink()
        Me.MetroLink4 = New MetroFramework.Controls.MetroLink()
        Me.MenuLateral = New System.Windows.Forms.MenuStrip()
        Me.ArchivosMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClienteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProveedorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CobradoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VendedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResponsableDeCompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrecioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaDePreciosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MantenimientoDePreciosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrioridadDePreciosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorcentajePorProductoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TablasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeografíaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PaísToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DepartamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZonaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CiudadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SucursalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadoDelProductoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnidadDeMedidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DescuentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IVAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GruposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRODUCTO1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRODUCTO2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRODUCTO3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoríaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubCategoríaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarcaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRODUCTO4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRODUCTO5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeComprobanteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeClienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConceptoDeAjusteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CondiciónDeVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatosCtaBancariaClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DescuentoProductoPorClienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CuentaProductoSucursalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GastoDeCompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GastoContableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonedaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CotizaciónDeMonedasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RutasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepartidoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeTransporteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VehículosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadoRepartoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RubroDeClienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiposDeNotificacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MedidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TalleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PruebaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientosMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjusteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferenciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdenCompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DevolucionDeCompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentaMayoristaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowRoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasCuotasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DevolucionDeVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecetaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProduccionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PedidosNorvodorMovilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CocinaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemisiónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaProductosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultaPreciosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesosMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarLimiteDeCreditoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarPrecioDeVentaDeProductosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RangoDeComprobantesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnularFacturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnularRemisiónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InutilizarRemisiónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnularDevaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InutilizarVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarPromedioComisiónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CierreDeInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParcialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarListaDePreciosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneraciónDeGarantíasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DescargaVehículosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerificaciónProductosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerPendientesFEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonedasYCotizacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProveedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientesSinMovimientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CuentasPorSucursalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeAntigüedadDeStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeReposiciónDeStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeProductosSinMovimientosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaDePreciosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistenciaDeProductosPorSucursalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FichaDelArtículoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VariaciónDePrecioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductosConStockMinimoOCeroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockValorizadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockValorizadoComprasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductoEnFaltaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjustesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenPorCuentaContableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InventarioToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TomaDeInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiferenciaDeInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenPorCuentaContableToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaConCriteriosDeOrdenaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenDeIvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasEmitidasConUtilidadNetaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasPorVendedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasEmitidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasAnuladasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComisionesPorProductosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LiquidaciónDeComisionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasPorVendedorListaDePrecioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformeComisionPorFamiliaVendedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformeCargaVentaDescargaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformeDeDescuentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComisiónDeVendedoresPorPrdoctosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenPorFechaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdenDeCompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenPorComprobanteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenPorCuentaContableToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenPorFechaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormasDePagoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GastosDeImportaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeCostosDeImportaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeCargaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DevolucionesDeVentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PresupuestosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnuladosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DevolucionesDeComprasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargaToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimientoToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadisticosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorCantidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorImporteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorCantidadToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorImporteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorUtilidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorProveedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RankingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductosToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorCantidadToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorImporteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorCantidadToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorImporteToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MejorHoraDeVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MejorDíaDeVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferenciasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorCantidadToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumenToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AProveedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorClienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NorvodorMovilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PedidosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PedidosPorEnvíoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecorridoDelVendedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificaciónDePedidosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PedidosPorEnvíoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecorridoDelVendedorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasPorEnvíoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecorridoDelVendedorToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificaciónDeVentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CensoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemisiónToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeCargaDeRemisiónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguracionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CerrarTodasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SistemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PcToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NúmeroDeTimbradoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorcentajeDeInterésToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerificarActualizacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EjecutarScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguracionDeCorreoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContenidoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcercaDEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerificarMódulosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargarMódulosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarDeEmpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Logo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Elrivo = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPendientes = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.MenuLateral.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MetroLabel1
        '
        Me.MetroLabel1.AutoSize = True
        Me.MetroLabel1.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel1.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.MetroLabel1.Location = New System.Drawing.Point(307, 27)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(257, 19)
        Me.MetroLabel1.TabIndex = 14
        Me.MetroLabel1.Text = "Elrivo - Stock - Version : 31.12.2018.1545"
        '
        'MetroLink1
        '
        Me.MetroLink1.BackColor = System.Drawing.Color.Transparent
        Me.MetroLink1.BackgroundImage = CType(resources.GetObject("MetroLink1.BackgroundImage"), System.Drawing.Image)
        Me.MetroLink1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MetroLink1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MetroLink1.Location = New System.Drawing.Point(973, 14)
        Me.MetroLink1.Name = "MetroLink1"
        Me.MetroLink1.Size = New System.Drawing.Size(241, 44)
        Me.MetroLink1.TabIndex = 16
        Me.MetroLink1.Text = "PC 001"
        Me.MetroLink1.UseSelectable = True
        '
        'MetroLink2
        '
        Me.MetroLink2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MetroLink2.BackColor = System.Drawing.Color.Transparent
        Me.MetroLink2.BackgroundImage = CType(resources.GetObject("MetroLink2.BackgroundImage"), System.Drawing.Image)
        Me.MetroLink2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MetroLink2.ForeColor = System.Drawing.Color.AliceBlue
        Me.MetroLink2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MetroLink2.Location = New System.Drawing.Point(697, 12)
        Me.MetroLink2.Name = "MetroLink2"
        Me.MetroLink2.Size = New System.Drawing.Size(229, 43)
        Me.MetroLink2.TabIndex = 17
        Me.MetroLink2.Text = "Sucursal"
        Me.MetroLink2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MetroLink2.UseSelectable = True
        '
        'MetroLink4
        '
        Me.MetroLink4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MetroLink4.BackColor = System.Drawing.Color.Transparent
        Me.MetroLink4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MetroLink4.FontSize = MetroFramework.MetroLinkSize.Tall
        Me.MetroLink4.FontWeight = MetroFramework.MetroLinkWeight.Regular
        Me.MetroLink4.ForeColor = System.Drawing.SystemColors.Desktop
        Me.MetroLink4.Location = New System.Drawing.Point(3, 12)
        Me.MetroLink4.Name = "MetroLink4"
        Me.MetroLink4.Size = New System.Drawing.Size(147, 45)
        Me.MetroLink4.TabIndex = 18
        Me.MetroLink4.Text = "Empresa"
        Me.MetroLink4.UseCustomBackColor = True
        Me.MetroLink4.UseCustomForeColor = True
        Me.MetroLink4.UseSelectable = True
        Me.MetroLink4.Visible = False
        '
        'MenuLateral
        '
        Me.MenuLateral.AutoSize = False
        Me.MenuLateral.BackColor = System.Drawing.Color.Turquoise
        Me.MenuLateral.BackgroundImage = CType(resources.GetObject("MenuLateral.BackgroundImage"), System.Drawing.Image)
        Me.MenuLateral.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MenuLateral.Dock = System.Windows.Forms.DockStyle.Left
        Me.MenuLateral.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuLateral.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.MenuLateral.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivosMenuItem, Me.MovimientosMenuItem, Me.InformesMenuItem, Me.ProcesosMenuItem, Me.ToolStripMenuItem1, Me.ConfiguracionMenuItem, Me.ToolStripMenuItem2, Me.ToolStripMenuItem9, Me.Logo})
        Me.MenuLateral.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.MenuLateral.Location = New System.Drawing.Point(0, 60)
        Me.MenuLateral.Name = "MenuLateral"
        Me.MenuLateral.Padding = New System.Windows.Forms.Padding(3, 2, 0, 0)
        Me.MenuLateral.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuLateral.Size = New System.Drawing.Size(188, 720)
        Me.MenuLateral.TabIndex = 19
        Me.MenuLateral.Text = "MenuStrip1"
        '
        'ArchivosMenuItem
        '
        Me.ArchivosMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClienteToolStripMenuItem1, Me.ProveedorToolStripMenuItem1, Me.CobradoToolStripMenuItem, Me.VendedorToolStripMenuItem, Me.ResponsableDeCompraToolStripMenuItem, Me.ProductoToolStripMenuItem1, Me.PrecioToolStripMenuItem, Me.TablasToolStripMenuItem, Me.PruebaToolStripMenuItem})
        Me.ArchivosMenuItem.Name = "ArchivosMenuItem"
        Me.ArchivosMenuItem.Padding = New System.Windows.Forms.Padding(0, 15, 0, 15)
        Me.ArchivosMenuItem.Size = New System.Drawing.Size(184, 51)
        Me.ArchivosMenuItem.Text = "Archivos"
        '
        'ClienteToolStripMenuItem1
        '
        Me.ClienteToolStripMenuItem1.Name = "ClienteToolStripMenuItem1"
        Me.ClienteToolStripMenuItem1.Size = New System.Drawing.Size(210, 22)
        Me.ClienteToolStripMenuItem1.Text = "Cliente"
        '
        'ProveedorToolStripMenuItem1
        '
        Me.ProveedorToolStripMenuItem1.Name = "ProveedorToolStripMenuItem1"
        Me.ProveedorToolStripMenuItem1.Size = New System.Drawing.Size(210, 22)
        Me.ProveedorToolStripMenuItem1.Text = "Proveedor"
        '
        'CobradoToolStripMenuItem
        '
        Me.CobradoToolStripMenuItem.Name = "CobradoToolStripMenuItem"
        Me.CobradoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CobradoToolStripMenuItem.Text = "Cobrador"
        '
        'VendedorToolStripMenuItem
        '
        Me.VendedorToolStripMenuItem.Name = "VendedorToolStripMenuItem"
        Me.VendedorToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.VendedorToolStripMenuItem.Text = "Vendedor"
        '
        'ResponsableDeCompraToolStripMenuItem
        '
        Me.ResponsableDeCompraToolStripMenuItem.Name = "ResponsableDeCompraToolStripMenuItem"
        Me.ResponsableDeCompraToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ResponsableDeCompraToolStripMenuItem.Text = "Responsable de Compra"
        '
        'ProductoToolStripMenuItem1
        '
        Me.ProductoToolStripMenuItem1.Name = "ProductoToolStripMenuItem1"
        Me.ProductoToolStripMenuItem1.Size = New System.Drawing.Size(210, 22)
        Me.ProductoToolStripMenuItem1.Text = "Producto"
        '
        'PrecioToolStripMenuItem
        '
        Me.PrecioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListaDePreciosToolStripMenuItem1, Me.MantenimientoDePreciosToolStripMenuItem, Me.PrioridadDePreciosToolStripMenuItem, Me.PorcentajePorProductoToolStripMenuItem})
        Me.PrecioToolStripMenuItem.Name = "PrecioToolStripMenuItem"
        Me.PrecioToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.PrecioToolStripMenuItem.Text = "Precio"
        '
        'ListaDePreciosToolStripMenuItem1
        '
        Me.ListaDePreciosToolStripMenuItem1.Name = "ListaDePreciosToolStripMenuItem1"
        Me.ListaDePreciosToolStripMenuItem1.Size = New System.Drawing.Size(224, 22)
        Me.ListaDePreciosToolStripMenuItem1.Text = "Lista de Precios"
        '
        'MantenimientoDePreciosToolStripMenuItem
        '
        Me.MantenimientoDePreciosToolStripMenuItem.Name = "MantenimientoDePreciosToolStripMenuItem"
        Me.MantenimientoDePreciosToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.MantenimientoDePreciosToolStripMenuItem.Text = "Mantenimiento de Precios"
        '
        'PrioridadDePreciosToolStripMenuItem
        '
        Me.PrioridadDePreciosToolStripMenuItem.Name = "PrioridadDePreciosToolStripMenuItem"
        Me.PrioridadDePreciosToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.PrioridadDePreciosToolStripMenuItem.Text = "Prioridad de Precios"
        '
        'PorcentajePorProductoToolStripMenuItem
        '
        Me.PorcentajePorProductoToolStripMenuItem.Name = "PorcentajePorProductoToolStripMenuItem"
        Me.PorcentajePorProductoToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.PorcentajePorProductoToolStripMenuItem.Text = "Porcentaje por producto"
        '
        'TablasToolStripMenuItem
        '
        Me.TablasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeografíaToolStripMenuItem, Me.EstadoDelProductoToolStripMenuItem, Me.UnidadDeMedidaToolStripMenuItem, Me.DescuentoToolStripMenuItem, Me.IVAToolStripMenuItem, Me.GruposToolStripMenuItem, Me.PRODUCTO4ToolStripMenuItem, Me.PRODUCTO5ToolStripMenuItem, Me.TipoDeComprobanteToolStripMenuItem, Me.TipoDeClienteToolStripMenuItem, Me.ConceptoDeAjusteToolStripMenuItem, Me.CondiciónDeVentaToolStripMenuItem, Me.DatosCtaBancariaClientesToolStripMenuItem, Me.DescuentoProductoPorClienteToolStripMenuItem, Me.CuentaProductoSucursalToolStripMenuItem, Me.GastoDeCompraToolStripMenuItem, Me.GastoContableToolStripMenuItem, Me.MonedaToolStripMenuItem, Me.CotizaciónDeMonedasToolStripMenuItem, Me.RutasToolStripMenuItem, Me.RepartidoresToolStripMenuItem, Me.TipoDeTransporteToolStripMenuItem, Me.VehículosToolStripMenuItem, Me.EstadoRepartoToolStripMenuItem, Me.RubroDeClienteToolStripMenuItem, Me.TiposDeNotificacionesToolStripMenuItem, Me.MedidaToolStripMenuItem, Me.TalleToolStripMenuItem})
        Me.TablasToolStripMenuItem.Name = "TablasToolStripMenuItem"
        Me.TablasToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.TablasToolStripMenuItem.Text = "Tablas"
        '
        'GeografíaToolStripMenuItem
        '
        Me.GeografíaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PaísToolStripMenuItem, Me.DepartamentoToolStripMenuItem, Me.ZonaToolStripMenuItem, Me.CiudadToolStripMenuItem, Me.SucursalToolStripMenuItem})
        Me.GeografíaToolStripMenuItem.Name = "GeografíaToolStripMenuItem"
        Me.GeografíaToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.GeografíaToolStripMenuItem.Text = "Geografía"
        '
        'PaísToolStripMenuItem
        '
        Me.PaísToolStripMenuItem.Name = "PaísToolStripMenuItem"
        Me.PaísToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.PaísToolStripMenuItem.Text = "País"
        '
        'DepartamentoToolStripMenuItem
        '
        Me.DepartamentoToolStripMenuItem.Name = "DepartamentoToolStripMenuItem"
        Me.DepartamentoToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.DepartamentoToolStripMenuItem.Text = "Departamento"
        '
        'ZonaToolStripMenuItem
        '
        Me.ZonaToolStripMenuItem.Name = "ZonaToolStripMenuItem"
        Me.ZonaToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ZonaToolStripMenuItem.Text = "Zona"
        '
        'CiudadToolStripMenuItem
        '
        Me.CiudadToolStripMenuItem.Name = "CiudadToolStripMenuItem"
        Me.CiudadToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.CiudadToolStripMenuItem.Text = "Ciudad"
        '
        'SucursalToolStripMenuItem
        '
        Me.SucursalToolStripMenuItem.Name = "SucursalToolStripMenuItem"
        Me.SucursalToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SucursalToolStripMenuItem.Text = "Sucursal"
        '
        'EstadoDelProductoToolStripMenuItem
        '
        Me.EstadoDelProductoToolStripMenuItem.Name = "EstadoDelProductoToolStripMenuItem"
        Me.EstadoDelProductoToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.EstadoDelProductoToolStripMenuItem.Text = "Estado del Producto"
        '
        'UnidadDeMedidaToolStripMenuItem
        '
        Me.UnidadDeMedidaToolStripMenuItem.Name = "UnidadDeMedidaToolStripMenuItem"
        Me.UnidadDeMedidaToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.UnidadDeMedidaToolStripMenuItem.Text = "Unidad de Medida"
        '
        'DescuentoToolStripMenuItem
        '
        Me.DescuentoToolStripMenuItem.Name = "DescuentoToolStripMenuItem"
        Me.DescuentoToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.DescuentoToolStripMenuItem.Text = "%Descuento"
        '
        'IVAToolStripMenuItem
        '
        Me.IVAToolStripMenuItem.Name = "IVAToolStripMenuItem"
        Me.IVAToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.IVAToolStripMenuItem.Text = "IVA"
        '
        'GruposToolStripMenuItem
        '
        Me.GruposToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PRODUCTO1ToolStripMenuItem, Me.PRODUCTO2ToolStripMenuItem, Me.PRODUCTO3ToolStripMenuItem, Me.CategoríaToolStripMenuItem, Me.SubCategoríaToolStripMenuItem, Me.MarcaToolStripMenuItem})
        Me.GruposToolStripMenuItem.Name = "GruposToolStripMenuItem"
        Me.GruposToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.GruposToolStripMenuItem.Text = "Grupos"
        '
        'PRODUCTO1ToolStripMenuItem
        '
        Me.PRODUCTO1ToolStripMenuItem.Name = "PRODUCTO1ToolStripMenuItem"
        Me.PRODUCTO1ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.PRODUCTO1ToolStripMenuItem.Text = "Familia"
        '
        'PRODUCTO2ToolStripMenuItem
        '
        Me.PRODUCTO2ToolStripMenuItem.Name = "PRODUCTO2ToolStripMenuItem"
        Me.PRODUCTO2ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.PRODUCTO2ToolStripMenuItem.Text = "Linea"
        '
        'PRODUCTO3ToolStripMenuItem
        '
        Me.PRODUCTO3ToolStripMenuItem.Name = "PRODUCTO3ToolStripMenuItem"
        Me.PRODUCTO3ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.PRODUCTO3ToolStripMenuItem.Text = "Rubro"
        '
        'CategoríaToolStripMenuItem
        '
        Me.CategoríaToolStripMenuItem.Name = "CategoríaToolStripMenuItem"
        Me.CategoríaToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.CategoríaToolStripMenuItem.Text = "Categoría"
        '
        'SubCategoríaToolStripMenuItem
        '
        Me.SubCategoríaToolStripMenuItem.Name = "SubCategoríaToolStripMenuItem"
        Me.SubCategoríaToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.SubCategoríaToolStripMenuItem.Text = "Sub Categoría"
        '
        'MarcaToolStripMenuItem
        '
        Me.MarcaToolStripMenuItem.Name = "MarcaToolStripMenuItem"
        Me.MarcaToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.MarcaToolStripMenuItem.Text = "Marca"
        '
        'PRODUCTO4ToolStripMenuItem
        '
        Me.PRODUCTO4ToolStripMenuItem.Name = "PRODUCTO4ToolStripMenuItem"
        Me.PRODUCTO4ToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.PRODUCTO4ToolStripMenuItem.Text = "PRODUCTO4"
        Me.PRODUCTO4ToolStripMenuItem.Visible = False
        '
        'PRODUCTO5ToolStripMenuItem
        '
        Me.PRODUCTO5ToolStripMenuItem.Name = "PRODUCTO5ToolStripMenuItem"
        Me.PRODUCTO5ToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.PRODUCTO5ToolStripMenuItem.Text = "PRODUCTO5"
        Me.PRODUCTO5ToolStripMenuItem.Visible = False
        '
        'TipoDeComprobanteToolStripMenuItem
        '
        Me.TipoDeComprobanteToolStripMenuItem.Name = "TipoDeComprobanteToolStripMenuItem"
        Me.TipoDeComprobanteToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.TipoDeComprobanteToolStripMenuItem.Text = "Tipo de Comprobante"
        '
        'TipoDeClienteToolStripMenuItem
        '
        Me.TipoDeClienteToolStripMenuItem.Name = "TipoDeClienteToolStripMenuItem"
        Me.TipoDeClienteToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.TipoDeClienteToolStripMenuItem.Text = "Tipo de Cliente"
        '
        'ConceptoDeAjusteToolStripMenuItem
        '
        Me.ConceptoDeAjusteToolStripMenuItem.Name = "ConceptoDeAjusteToolStripMenuItem"
        Me.ConceptoDeAjusteToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.ConceptoDeAjusteToolStripMenuItem.Text = "Concepto de Ajuste"
        '
        'CondiciónDeVentaToolStripMenuItem
        '
        Me.CondiciónDeVentaToolStripMenuItem.Name = "CondiciónDeVentaToolStripMenuItem"
        Me.CondiciónDeVentaToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.CondiciónDeVentaToolStripMenuItem.Text = "Condición de Venta"
        '
        'DatosCtaBancariaClientesToolStripMenuItem
        '
        Me.DatosCtaBancariaClientesToolStripMenuItem.Name = "DatosCtaBancariaClientesToolStripMenuItem"
        Me.DatosCtaBancariaClientesToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.DatosCtaBancariaClientesToolStripMenuItem.Text = "Datos Cta. Bancaria - Clientes"
        '
        'DescuentoProductoPorClienteToolStripMenuItem
        '
        Me.DescuentoProductoPorClienteToolStripMenuItem.Name = "DescuentoProductoPorClienteToolStripMenuItem"
        Me.DescuentoProductoPorClienteToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.DescuentoProductoPorClienteToolStripMenuItem.Text = "Descuento Producto por Cliente"
        '
        'CuentaProductoSucursalToolStripMenuItem
        '
        Me.CuentaProductoSucursalToolStripMenuItem.Name = "CuentaProductoSucursalToolStripMenuItem"
        Me.CuentaProductoSucursalToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.CuentaProductoSucursalToolStripMenuItem.Text = "Cuenta-Producto Sucursal"
        '
        'GastoDeCompraToolStripMenuItem
        '
        Me.GastoDeCompraToolStripMenuItem.Name = "GastoDeCompraToolStripMenuItem"
        Me.GastoDeCompraToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.GastoDeCompraToolStripMenuItem.Text = "Gasto de Compra"
        '
        'GastoContableToolStripMenuItem
        '
        Me.GastoContableToolStripMenuItem.Name = "GastoContableToolStripMenuItem"
        Me.GastoContableToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.GastoContableToolStripMenuItem.Text = "Gasto Contable"
        '
        'MonedaToolStripMenuItem
        '
        Me.MonedaToolStripMenuItem.Name = "MonedaToolStripMenuItem"
        Me.MonedaToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.MonedaToolStripMenuItem.Text = "Moneda"
        '
        'CotizaciónDeMonedasToolStripMenuItem
        '
        Me.CotizaciónDeMonedasToolStripMenuItem.Name = "CotizaciónDeMonedasToolStripMenuItem"
        Me.CotizaciónDeMonedasToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.CotizaciónDeMonedasToolStripMenuItem.Text = "Cotización de Monedas"
        '
        'RutasToolStripMenuItem
        '
        Me.RutasToolStripMenuItem.Name = "RutasToolStripMenuItem"
        Me.RutasToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.RutasToolStripMenuItem.Text = "Rutas"
        '
        'RepartidoresToolStripMenuItem
        '
        Me.RepartidoresToolStripMenuItem.Name = "RepartidoresToolStripMenuItem"
        Me.RepartidoresToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.RepartidoresToolStripMenuItem.Text = "Repartidores"
        '
        'TipoDeTransporteToolStripMenuItem
        '
        Me.TipoDeTransporteToolStripMenuItem.Name = "TipoDeTransporteToolStripMenuItem"
        Me.TipoDeTransporteToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.TipoDeTransporteToolStripMenuItem.Text = "Tipo de Transporte"
        '
        'VehículosToolStripMenuItem
        '
        Me.VehículosToolStripMenuItem.Name = "VehículosToolStripMenuItem"
        Me.VehículosToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.VehículosToolStripMenuItem.Text = "Vehículos"
        '
        'EstadoRepartoToolStripMenuItem
        '
        Me.EstadoRepartoToolStripMenuItem.Name = "EstadoRepartoToolStripMenuItem"
        Me.EstadoRepartoToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.EstadoRepartoToolStripMenuItem.Text = "Estado Reparto"
        '
        'RubroDeClienteToolStripMenuItem
        '
        Me.RubroDeClienteToolStripMenuItem.Name = "RubroDeClienteToolStripMenuItem"
        Me.RubroDeClienteToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.RubroDeClienteToolStripMenuItem.Text = "Rubro de Cliente"
        '
        'TiposDeNotificacionesToolStripMenuItem
        '
        Me.TiposDeNotificacionesToolStripMenuItem.Name = "TiposDeNotificacionesToolStripMenuItem"
        Me.TiposDeNotificacionesToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.TiposDeNotificacionesToolStripMenuItem.Text = "Tipos de Notificaciones"
        Me.TiposDeNotificacionesToolStripMenuItem.Visible = False
        '
        'MedidaToolStripMenuItem
        '
        Me.MedidaToolStripMenuItem.Name = "MedidaToolStripMenuItem"
        Me.MedidaToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.MedidaToolStripMenuItem.Text = "Medida"
        Me.MedidaToolStripMenuItem.Visible = False
        '
        'TalleToolStripMenuItem
        '
        Me.TalleToolStripMenuItem.Name = "TalleToolStripMenuItem"
        Me.TalleToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.TalleToolStripMenuItem.Text = "Medida"
        '
        'PruebaToolStripMenuItem
        '
        Me.PruebaToolStripMenuItem.Name = "PruebaToolStripMenuItem"
        Me.PruebaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.PruebaToolStripMenuItem.Text = "Stock en falta"
        '
        'MovimientosMenuItem
        '
        Me.MovimientosMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AjusteToolStripMenuItem, Me.InventarioToolStripMenuItem, Me.TransferenciaToolStripMenuItem, Me.OrdenCompraToolStripMenuItem, Me.CompraToolStripMenuItem, Me.DevolucionDeCompraToolStripMenuItem, Me.VentaToolStripMenuItem, Me.DevolucionDeVentaToolStripMenuItem, Me.RecetaToolStripMenuItem, Me.ProduccionToolStripMenuItem, Me.CocinaToolStripMenuItem, Me.RemisiónToolStripMenuItem})
        Me.MovimientosMenuItem.Name = "MovimientosMenuItem"
        Me.MovimientosMenuItem.Padding = New System.Windows.Forms.Padding(0, 15, 0, 15)
        Me.MovimientosMenuItem.Size = New System.Drawing.Size(184, 51)
        Me.MovimientosMenuItem.Text = "Movimientos"
        '
        'AjusteToolStripMenuItem
        '
        Me.AjusteToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.AjusteToolStripMenuItem.Name = "AjusteToolStripMenuItem"
        Me.AjusteToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.AjusteToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.AjusteToolStripMenuItem.Text = "Ajuste"
        '
        'InventarioToolStripMenuItem
        '
        Me.InventarioToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.InventarioToolStripMenuItem.Name = "InventarioToolStripMenuItem"
        Me.InventarioToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.InventarioToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.InventarioToolStripMenuItem.Text = "Inventario"
        '
        'TransferenciaToolStripMenuItem
        '
        Me.TransferenciaToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.TransferenciaToolStripMenuItem.Name = "TransferenciaToolStripMenuItem"
        Me.TransferenciaToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.TransferenciaToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.TransferenciaToolStripMenuItem.Text = "Transferencia de Productos"
        '
        'OrdenCompraToolStripMenuItem
        '
        Me.OrdenCompraToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.OrdenCompraToolStripMenuItem.Name = "OrdenCompraToolStripMenuItem"
        Me.OrdenCompraToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.OrdenCompraToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.OrdenCompraToolStripMenuItem.Text = "Orden Compra"
        '
        'CompraToolStripMenuItem
        '
        Me.CompraToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.CompraToolStripMenuItem.Name = "CompraToolStripMenuItem"
        Me.CompraToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.CompraToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.CompraToolStripMenuItem.Text = "Compra"
        '
        'DevolucionDeCompraToolStripMenuItem
        '
        Me.DevolucionDeCompraToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.DevolucionDeCompraToolStripMenuItem.Name = "DevolucionDeCompraToolStripMenuItem"
        Me.DevolucionDeCompraToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.DevolucionDeCompraToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.DevolucionDeCompraToolStripMenuItem.Text = "Compra de Importación"
        '
        'VentaToolStripMenuItem
        '
        Me.VentaToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.VentaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentaMayoristaToolStripMenuItem, Me.ShowRoomToolStripMenuItem, Me.VentasCuotasToolStripMenuItem})
        Me.VentaToolStripMenuItem.Name = "VentaToolStripMenuItem"
        Me.VentaToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.VentaToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.VentaToolStripMenuItem.Text = "Ventas"
        '
        'VentaMayoristaToolStripMenuItem
        '
        Me.VentaMayoristaToolStripMenuItem.Name = "VentaMayoristaToolStripMenuItem"
        Me.VentaMayoristaToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.VentaMayoristaToolStripMenuItem.Text = "Venta Mayorista"
        Me.VentaMayoristaToolStripMenuItem.Visible = False
        '
        'ShowRoomToolStripMenuItem
        '
        Me.ShowRoomToolStripMenuItem.Name = "ShowRoomToolStripMenuItem"
        Me.ShowRoomToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ShowRoomToolStripMenuItem.Text = "Show Room"
        '
        'VentasCuotasToolStripMenuItem
        '
        Me.VentasCuotasToolStripMenuItem.Name = "VentasCuotasToolStripMenuItem"
        Me.VentasCuotasToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.VentasCuotasToolStripMenuItem.Text = "Ventas Cuotas"
        Me.VentasCuotasToolStripMenuItem.Visible = False
        '
        'DevolucionDeVentaToolStripMenuItem
        '
        Me.DevolucionDeVentaToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.DevolucionDeVentaToolStripMenuItem.Name = "DevolucionDeVentaToolStripMenuItem"
        Me.DevolucionDeVentaToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.DevolucionDeVentaToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.DevolucionDeVentaToolStripMenuItem.Text = "Devolucion de Venta"
        '
        'RecetaToolStripMenuItem
        '
        Me.RecetaToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.RecetaToolStripMenuItem.Name = "RecetaToolStripMenuItem"
        Me.RecetaToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.RecetaToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.RecetaToolStripMenuItem.Text = "Devolución de Compra"
        '
        'ProduccionToolStripMenuItem
        '
        Me.ProduccionToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.ProduccionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PedidosNorvodorMovilToolStripMenuItem})
        Me.ProduccionToolStripMenuItem.Name = "ProduccionToolStripMenuItem"
        Me.ProduccionToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.ProduccionToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.ProduccionToolStripMenuItem.Text = "Pedidos de Clientes"
        Me.ProduccionToolStripMenuItem.Visible = False
        '
        'PedidosNorvodorMovilToolStripMenuItem
        '
        Me.PedidosNorvodorMovilToolStripMenuItem.Name = "PedidosNorvodorMovilToolStripMenuItem"
        Me.PedidosNorvodorMovilToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.PedidosNorvodorMovilToolStripMenuItem.Text = "Pedidos[Norvodor Movil]"
        '
        'CocinaToolStripMenuItem
        '
        Me.CocinaToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.CocinaToolStripMenuItem.Name = "CocinaToolStripMenuItem"
        Me.CocinaToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.CocinaToolStripMenuItem.Size = New System.Drawing.Size(228, 30)
        Me.CocinaToolStripMenuItem.Text = "Presupuesto de Ventas"
        '
        'RemisiónToolStripMenuItem
        '
        Me.RemisiónToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.RemisiónToolStripMenuItem.Name = "RemisiónToolStripMenuItem"
        Me.RemisiónToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.RemisiónToolStripMenuItem.Text = "Remisión"
        '
        'InformesMenuItem
        '
        Me.InformesMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultaProductosToolStripMenuItem, Me.ConsultaPreciosToolStripMenuItem})
        Me.InformesMenuItem.Name = "InformesMenuItem"
        Me.InformesMenuItem.Padding = New System.Windows.Forms.Padding(0, 15, 0, 15)
        Me.InformesMenuItem.Size = New System.Drawing.Size(184, 51)
        Me.InformesMenuItem.Text = "Consulta"
        '
        'ConsultaProductosToolStripMenuItem
        '
        Me.ConsultaProductosToolStripMenuItem.Name = "ConsultaProductosToolStripMenuItem"
        Me.ConsultaProductosToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ConsultaProductosToolStripMenuItem.Text = "Consulta Productos"
        '
        'ConsultaPreciosToolStripMenuItem
        '
        Me.ConsultaPreciosToolStripMenuItem.Name = "ConsultaPreciosToolStripMenuItem"
        Me.ConsultaPreciosToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ConsultaPreciosToolStripMenuItem.Text = "Consulta Precios"
        '
        'ProcesosMenuItem
        '
        Me.ProcesosMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActualizarLimiteDeCreditoToolStripMenuItem, Me.ActualizarPrecioDeVentaDeProductosToolStripMenuItem, Me.RangoDeComprobantesToolStripMenuItem, Me.ToolStripMenuItem13, Me.AnularFacturaToolStripMenuItem, Me.AnularRemisiónToolStripMenuItem, Me.InutilizarRemisiónToolStripMenuItem, Me.AnularDevaToolStripMenuItem, Me.InutilizarVentaToolStripMenuItem, Me.ActualizarPromedioComisiónToolStripMenuItem, Me.CierreDeInventarioToolStripMenuItem, Me.ActualizarListaDePreciosToolStripMenuItem, Me.GeneraciónDeGarantíasToolStripMenuItem, Me.DescargaVehículosToolStripMenuItem, Me.VerificaciónProductosToolStripMenuItem, Me.VerPendientesFEToolStripMenuItem})
        Me.ProcesosMenuItem.Name = "ProcesosMenuItem"
        Me.ProcesosMenuItem.Padding = New System.Windows.Forms.Padding(0, 15, 0, 15)
        Me.ProcesosMenuItem.Size = New System.Drawing.Size(184, 51)
        Me.ProcesosMenuItem.Text = "Procesos"
        '
        'ActualizarLimiteDeCreditoToolStripMenuItem
        '
        Me.ActualizarLimiteDeCreditoToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.ActualizarLimiteDeCreditoToolStripMenuItem.Name = "ActualizarLimiteDeCreditoToolStripMenuItem"
        Me.ActualizarLimiteDeCreditoToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.ActualizarLimiteDeCreditoToolStripMenuItem.Size = New System.Drawing.Size(243, 30)
        Me.ActualizarLimiteDeCreditoToolStripMenuItem.Text = "Actualizar Limite de Credito"
        '
        'ActualizarPrecioDeVentaDeProductosToolStripMenuItem
        '
        Me.ActualizarPrecioDeVentaDeProductosToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.ActualizarPrecioDeVentaDeProductosToolStripMenuItem.Name = "ActualizarPrecioDeVentaDeProductosToolStripMenuItem"
        Me.ActualizarPrecioDeVentaDeProductosToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.ActualizarPrecioDeVentaDeProductosToolStripMenuItem.Size = New System.Drawing.Size(243, 30)
        Me.ActualizarPrecioDeVentaDeProductosToolStripMenuItem.Text = "Rango de Comprobantes"
        '
        'RangoDeComprobantesToolStripMenuItem
        '
        Me.RangoDeComprobantesToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.RangoDeComprobantesToolStripMenuItem.Name = "RangoDeComprobantesToolStripMenuItem"
        Me.RangoDeComprobantesToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.RangoDeComprobantesToolStripMenuItem.Size = New System.Drawing.Size(243, 30)
        Me.RangoDeComprobantesToolStripMenuItem.Text = "Anular Pedido"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.BackColor = System.Drawing.Color.LightGray
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(243, 30)
        Me.ToolStripMenuItem13.Text = "Anular Venta"
        '
        'AnularFacturaToolStripMenuItem
        '
        Me.AnularFacturaToolStripMenuItem.BackColor = System.Drawing.Color.LightGray
        Me.AnularFacturaToolStripMenuItem.Name = "AnularFacturaToolStripMenuItem"
        Me.AnularFacturaToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.AnularFacturaToolStripMenuItem.Size = New System.Drawing.Size(243, 30)
        Me.AnularFacturaToolStripMenuItem.Text = "Inutilizar Venta"
        '
        'AnularRemisiónToolStripMenuItem
        '
        Me.AnularRemisiónToolStripMenuItem.Name = "AnularRemisiónToolStripMenuItem"
        Me.AnularRemisiónToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.AnularRemisiónToolStripMenuItem.Text = "Anular Remisión"
        '
        'InutilizarRemisiónToolStripMenuItem
        '
        Me.InutilizarRemisiónToolStripMenuItem.Name = "InutilizarRemisiónToolStripMenuItem"
        Me.InutilizarRemisiónToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.InutilizarRemisiónToolStripMenuItem.Text = "Inutilizar Remisión"
        '
        'AnularDevaToolStripMenuItem
        '
        Me.AnularDevaToolStripMenuItem.Name = "AnularDevaToolStripMenuItem"
        Me.AnularDevaToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.AnularDevaToolStripMenuItem.Text = "Anular Devoluciones"
        '
        'InutilizarVentaToolStripMenuItem
        '
        Me.InutilizarVentaToolStripMenuItem.Name = "InutilizarVentaToolStripMenuItem"
        Me.InutilizarVentaToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.InutilizarVentaToolStripMenuItem.Text = "Inutilizar Devolucion"
        '
        'ActualizarPromedioComisiónToolStripMenuItem
        '
        Me.ActualizarPromedioComisiónToolStripMenuItem.Name = "ActualizarPromedioComisiónToolStripMenuItem"
        Me.ActualizarPromedioComisiónToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.ActualizarPromedioComisiónToolStripMenuItem.Text = "Actualizar Promedio Comisión"
        '
        'CierreDeInventarioToolStripMenuItem
        '
        Me.CierreDeInventarioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneralToolStripMenuItem, Me.ParcialToolStripMenuItem})
        Me.CierreDeInventarioToolStripMenuItem.Name = "CierreDeInventarioToolStripMenuItem"
        Me.CierreDeInventarioToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.CierreDeInventarioToolStripMenuItem.Text = "Cierre de Inventario"
        '
        'GeneralToolStripMenuItem
        '
        Me.GeneralToolStripMenuItem.Name = "GeneralToolStripMenuItem"
        Me.GeneralToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.GeneralToolStripMenuItem.Text = "General"
        '
        'ParcialToolStripMenuItem
        '
        Me.ParcialToolStripMenuItem.Name = "ParcialToolStripMenuItem"
        Me.ParcialToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.ParcialToolStripMenuItem.Text = "Parcial"
        '
        'ActualizarListaDePreciosToolStripMenuItem
        '
        Me.ActualizarListaDePreciosToolStripMenuItem.Name = "ActualizarListaDePreciosToolStripMenuItem"
        Me.ActualizarListaDePreciosToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.ActualizarListaDePreciosToolStripMenuItem.Text = "Actualizar Lista de Precios"
        '
        'GeneraciónDeGarantíasToolStripMenuItem
        '
        Me.GeneraciónDeGarantíasToolStripMenuItem.Name = "GeneraciónDeGarantíasToolStripMenuItem"
        Me.GeneraciónDeGarantíasToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.GeneraciónDeGarantíasToolStripMenuItem.Text = "Generación de Garantías"
        '
        'DescargaVehículosToolStripMenuItem
        '
        Me.DescargaVehículosToolStripMenuItem.Name = "DescargaVehículosToolStripMenuItem"
        Me.DescargaVehículosToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.DescargaVehículosToolStripMenuItem.Text = "Descarga Vehículos"
        Me.DescargaVehículosToolStripMenuItem.Visible = False
        '
        'VerificaciónProductosToolStripMenuItem
        '
        Me.VerificaciónProductosToolStripMenuItem.Name = "VerificaciónProductosToolStripMenuItem"
        Me.VerificaciónProductosToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.VerificaciónProductosToolStripMenuItem.Text = "Verificación Productos"
        '
        'VerPendientesFEToolStripMenuItem
        '
        Me.VerPendientesFEToolStripMenuItem.Name = "VerPendientesFEToolStripMenuItem"
        Me.VerPendientesFEToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.VerPendientesFEToolStripMenuItem.Text = "Ver Pendientes FE"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListadosToolStripMenuItem, Me.ProductosToolStripMenuItem1, Me.AjustesToolStripMenuItem, Me.InventarioToolStripMenuItem1, Me.TransferenciasToolStripMenuItem, Me.VentasToolStripMenuItem, Me.OrdenDeCompraToolStripMenuItem, Me.ComprasToolStripMenuItem, Me.DevolucionesDeVentasToolStripMenuItem, Me.PresupuestosToolStripMenuItem, Me.DevolucionesDeComprasToolStripMenuItem, Me.EstadisticosToolStripMenuItem, Me.RankingToolStripMenuItem, Me.ResumenToolStripMenuItem3, Me.NorvodorMovilToolStripMenuItem, Me.RemisiónToolStripMenuItem1})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Padding = New System.Windows.Forms.Padding(0, 15, 0, 15)
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(184, 51)
        Me.ToolStripMenuItem1.Text = "Informes"
        '
        'ListadosToolStripMenuItem
        '
        Me.ListadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MonedasYCotizacionesToolStripMenuItem, Me.ClientesToolStripMenuItem, Me.ProductosToolStripMenuItem, Me.ProveedoresToolStripMenuItem, Me.ClientesSinMovimientoToolStripMenuItem, Me.CuentasPorSucursalToolStripMenuItem})
        Me.ListadosToolStripMenuItem.Name = "ListadosToolStripMenuItem"
        Me.ListadosToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ListadosToolStripMenuItem.Text = "Listados"
        '
        'MonedasYCotizacionesToolStripMenuItem
        '
        Me.MonedasYCotizacionesToolStripMenuItem.Name = "MonedasYCotizacionesToolStripMenuItem"
        Me.MonedasYCotizacionesToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.MonedasYCotizacionesToolStripMenuItem.Text = "Monedas y Cotizaciones"
        '
        'ClientesToolStripMenuItem
        '
        Me.ClientesToolStripMenuItem.Name = "ClientesToolStripMenuItem"
        Me.ClientesToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ClientesToolStripMenuItem.Text = "Clientes"
        '
        'ProductosToolStripMenuItem
        '
        Me.ProductosToolStripMenuItem.Name = "ProductosToolStripMenuItem"
        Me.ProductosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ProductosToolStripMenuItem.Text = "Productos"
        '
        'ProveedoresToolStripMenuItem
        '
        Me.ProveedoresToolStripMenuItem.Name = "ProveedoresToolStripMenuItem"
        Me.ProveedoresToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ProveedoresToolStripMenuItem.Text = "Proveedores"
        '
        'ClientesSinMovimientoToolStripMenuItem
        '
        Me.ClientesSinMovimientoToolStripMenuItem.Name = "ClientesSinMovimientoToolStripMenuItem"
        Me.ClientesSinMovimientoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ClientesSinMovimientoToolStripMenuItem.Text = "Clientes sin Movimiento"
        '
        'CuentasPorSucursalToolStripMenuItem
        '
        Me.CuentasPorSucursalToolStripMenuItem.Name = "CuentasPorSucursalToolStripMenuItem"
        Me.CuentasPorSucursalToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CuentasPorSucursalToolStripMenuItem.Text = "Cuentas por Sucursal"
        '
        'ProductosToolStripMenuItem1
        '
        Me.ProductosToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ControlDeAntigüedadDeStockToolStripMenuItem, Me.ControlDeReposiciónDeStockToolStripMenuItem, Me.ControlDeProductosSinMovimientosToolStripMenuItem, Me.ListaDePreciosToolStripMenuItem, Me.ExistenciaDeProductosPorSucursalToolStripMenuItem, Me.FichaDelArtículoToolStripMenuItem, Me.VariaciónDePrecioToolStripMenuItem, Me.ProductosConStockMinimoOCeroToolStripMenuItem, Me.StockValorizadoToolStripMenuItem, Me.StockValorizadoComprasToolStripMenuItem, Me.ProductoEnFaltaToolStripMenuItem})
        Me.ProductosToolStripMenuItem1.Name = "ProductosToolStripMenuItem1"
        Me.ProductosToolStripMenuItem1.Size = New System.Drawing.Size(219, 22)
        Me.ProductosToolStripMenuItem1.Text = "Productos"
        '
        'ControlDeAntigüedadDeStockToolStripMenuItem
        '
        Me.ControlDeAntigüedadDeStockToolStripMenuItem.Name = "ControlDeAntigüedadDeStockToolStripMenuItem"
        Me.ControlDeAntigüedadDeStockToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.ControlDeAntigüedadDeStockToolStripMenuItem.Text = "Control de Antigüedad de Stock"
        '
        'ControlDeReposiciónDeStockToolStripMenuItem
        '
        Me.ControlDeReposiciónDeStockToolStripMenuItem.Name = "ControlDeReposiciónDeStockToolStripMenuItem"
        Me.ControlDeReposiciónDeStockToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.ControlDeReposiciónDeStockToolStripMenuItem.Text = "Control de Reposición de Stock"
        '
        'ControlDeProductosSinMovimientosToolStripMenuItem
        '
        Me.ControlDeProductosSinMovimientosToolStripMenuItem.Name = "ControlDeProductosSinMovimientosToolStripMenuItem"
        Me.ControlDeProductosSinMovimientosToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.ControlDeProductosSinMovimientosToolStripMenuItem.Text = "Control de Productos sin Movimientos"
        '
        'ListaDePreciosToolStripMenuItem
        '
        Me.ListaDePreciosToolStripMenuItem.Name = "ListaDePreciosToolStripMenuItem"
        Me.ListaDePreciosToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.ListaDePreciosToolStripMenuItem.Text = "Lista de Precios"
        '
        'ExistenciaDeProductosPorSucursalToolStripMenuItem
        '
        Me.ExistenciaDeProductosPorSucursalToolStripMenuItem.Name = "ExistenciaDeProductosPorSucursalToolStripMenuItem"
        Me.ExistenciaDeProductosPorSucursalToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.ExistenciaDeProductosPorSucursalToolStripMenuItem.Text = "Existencia de Productos por Sucursal"
        '
        'FichaDelArtículoToolStripMenuItem
        '
        Me.FichaDelArtículoToolStripMenuItem.Name = "FichaDelArtículoToolStripMenuItem"
        Me.FichaDelArtículoToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.FichaDelArtículoToolStripMenuItem.Text = "Ficha del Artículo"
        '
        'VariaciónDePrecioToolStripMenuItem
        '
        Me.VariaciónDePrecioToolStripMenuItem.Name = "VariaciónDePrecioToolStripMenuItem"
        Me.VariaciónDePrecioToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.VariaciónDePrecioToolStripMenuItem.Text = "Productos con Variación de Precio"
        '
        'ProductosConStockMinimoOCeroToolStripMenuItem
        '
        Me.ProductosConStockMinimoOCeroToolStripMenuItem.Name = "ProductosConStockMinimoOCeroToolStripMenuItem"
        Me.ProductosConStockMinimoOCeroToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.ProductosConStockMinimoOCeroToolStripMenuItem.Text = "Productos con Stock Minimo o Cero"
        '
        'StockValorizadoToolStripMenuItem
        '
        Me.StockValorizadoToolStripMenuItem.Name = "StockValorizadoToolStripMenuItem"
        Me.StockValorizadoToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.StockValorizadoToolStripMenuItem.Text = "Stock Valorizado"
        '
        'StockValorizadoComprasToolStripMenuItem
        '
        Me.StockValorizadoComprasToolStripMenuItem.Name = "StockValorizadoComprasToolStripMenuItem"
        Me.StockValorizadoComprasToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.StockValorizadoComprasToolStripMenuItem.Text = "Stock Valorizado - Compras"
        '
        'ProductoEnFaltaToolStripMenuItem
        '
        Me.ProductoEnFaltaToolStripMenuItem.Name = "ProductoEnFaltaToolStripMenuItem"
        Me.ProductoEnFaltaToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.ProductoEnFaltaToolStripMenuItem.Text = "Producto en Falta"
        '
        'AjustesToolStripMenuItem
        '
        Me.AjustesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargaToolStripMenuItem, Me.MovimientoToolStripMenuItem, Me.ResumenPorCuentaContableToolStripMenuItem})
        Me.AjustesToolStripMenuItem.Name = "AjustesToolStripMenuItem"
        Me.AjustesToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.AjustesToolStripMenuItem.Text = "Ajustes"
        '
        'CargaToolStripMenuItem
        '
        Me.CargaToolStripMenuItem.Name = "CargaToolStripMenuItem"
        Me.CargaToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.CargaToolStripMenuItem.Text = "Carga"
        '
        'MovimientoToolStripMenuItem
        '
        Me.MovimientoToolStripMenuItem.Name = "MovimientoToolStripMenuItem"
        Me.MovimientoToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.MovimientoToolStripMenuItem.Text = "Movimiento"
        '
        'ResumenPorCuentaContableToolStripMenuItem
        '
        Me.ResumenPorCuentaContableToolStripMenuItem.Name = "ResumenPorCuentaContableToolStripMenuItem"
        Me.ResumenPorCuentaContableToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ResumenPorCuentaContableToolStripMenuItem.Text = "Resumen por Cuenta Contable"
        '
        'InventarioToolStripMenuItem1
        '
        Me.InventarioToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TomaDeInventarioToolStripMenuItem, Me.CargaToolStripMenuItem1, Me.MovimientoToolStripMenuItem1, Me.DiferenciaDeInventarioToolStripMenuItem})
        Me.InventarioToolStripMenuItem1.Name = "InventarioToolStripMenuItem1"
        Me.InventarioToolStripMenuItem1.Size = New System.Drawing.Size(219, 22)
        Me.InventarioToolStripMenuItem1.Text = "Inventario"
        '
        'TomaDeInventarioToolStripMenuItem
        '
        Me.TomaDeInventarioToolStripMenuItem.Name = "TomaDeInventarioToolStripMenuItem"
        Me.TomaDeInventarioToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.TomaDeInventarioToolStripMenuItem.Text = "Toma de Inventario"
        '
        'CargaToolStripMenuItem1
        '
        Me.CargaToolStripMenuItem1.Name = "CargaToolStripMenuItem1"
        Me.CargaToolStripMenuItem1.Size = New System.Drawing.Size(212, 22)
        Me.CargaToolStripMenuItem1.Text = "Carga"
        '
        'MovimientoToolStripMenuItem1
        '
        Me.MovimientoToolStripMenuItem1.Name = "MovimientoToolStripMenuItem1"
        Me.MovimientoToolStripMenuItem1.Size = New System.Drawing.Size(212, 22)
        Me.MovimientoToolStripMenuItem1.Text = "Movimiento"
        '
        'DiferenciaDeInventarioToolStripMenuItem
        '
        Me.DiferenciaDeInventarioToolStripMenuItem.Name = "DiferenciaDeInventarioToolStripMenuItem"
        Me.DiferenciaDeInventarioToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.DiferenciaDeInventarioToolStripMenuItem.Text = "Diferencia de Inventario"
        '
        'TransferenciasToolStripMenuItem
        '
        Me.TransferenciasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargaToolStripMenuItem2, Me.MovimientoToolStripMenuItem2, Me.ResumenPorCuentaContableToolStripMenuItem1})
        Me.TransferenciasToolStripMenuItem.Name = "TransferenciasToolStripMenuItem"
        Me.TransferenciasToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.TransferenciasToolStripMenuItem.Text = "Transferencias"
        '
        'CargaToolStripMenuItem2
        '
        Me.CargaToolStripMenuItem2.Name = "CargaToolStripMenuItem2"
        Me.CargaToolStripMenuItem2.Size = New System.Drawing.Size(246, 22)
        Me.CargaToolStripMenuItem2.Text = "Carga"
        '
        'MovimientoToolStripMenuItem2
        '
        Me.MovimientoToolStripMenuItem2.Name = "MovimientoToolStripMenuItem2"
        Me.MovimientoToolStripMenuItem2.Size = New System.Drawing.Size(246, 22)
        Me.MovimientoToolStripMenuItem2.Text = "Movimiento"
        '
        'ResumenPorCuentaContableToolStripMenuItem1
        '
        Me.ResumenPorCuentaContableToolStripMenuItem1.Name = "ResumenPorCuentaContableToolStripMenuItem1"
        Me.ResumenPorCuentaContableToolStripMenuItem1.Size = New System.Drawing.Size(246, 22)
        Me.ResumenPorCuentaContableToolStripMenuItem1.Text = "Resumen por Cuenta Contable"
        '
        'VentasToolStripMenuItem
        '
        Me.VentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargaToolStripMenuItem6, Me.CargaConCriteriosDeOrdenaciónToolStripMenuItem, Me.CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem, Me.MovimientoToolStripMenuItem6, Me.ResumenToolStripMenuItem, Me.ResumenDeIvaToolStripMenuItem, Me.FacturasEmitidasConUtilidadNetaToolStripMenuItem, Me.VentasPorVendedorToolStripMenuItem, Me.FacturasEmitidasToolStripMenuItem, Me.FacturasAnuladasToolStripMenuItem, Me.ComisionesPorProductosToolStripMenuItem, Me.LiquidaciónDeComisionesToolStripMenuItem, Me.VentasPorVendedorListaDePrecioToolStripMenuItem, Me.InformeComisionPorFamiliaVendedorToolStripMenuItem, Me.InformeCargaVentaDescargaToolStripMenuItem, Me.InformeDeDescuentosToolStripMenuItem, Me.ComisiónDeVendedoresPorPrdoctosToolStripMenuItem, Me.ResumenPorFechaToolStripMenuItem1})
        Me.VentasToolStripMenuItem.Name = "VentasToolStripMenuItem"
        Me.VentasToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.VentasToolStripMenuItem.Text = "Ventas"
        '
        'CargaToolStripMenuItem6
        '
        Me.CargaToolStripMenuItem6.Name = "CargaToolStripMenuItem6"
        Me.CargaToolStripMenuItem6.Size = New System.Drawing.Size(300, 22)
        Me.CargaToolStripMenuItem6.Text = "Carga"
        '
        'CargaConCriteriosDeOrdenaciónToolStripMenuItem
        '
        Me.CargaConCriteriosDeOrdenaciónToolStripMenuItem.Name = "CargaConCriteriosDeOrdenaciónToolStripMenuItem"
        Me.CargaConCriteriosDeOrdenaciónToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.CargaConCriteriosDeOrdenaciónToolStripMenuItem.Text = "Carga con Criterios de ordenación"
        '
        'CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem
        '
        Me.CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem.Name = "CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem"
        Me.CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem.Text = "Carga por Diferencia de precio de venta"
        '
        'MovimientoToolStripMenuItem6
        '
        Me.MovimientoToolStripMenuItem6.Name = "MovimientoToolStripMenuItem6"
        Me.MovimientoToolStripMenuItem6.Size = New System.Drawing.Size(300, 22)
        Me.MovimientoToolStripMenuItem6.Text = "Movimiento"
        '
        'ResumenToolStripMenuItem
        '
        Me.ResumenToolStripMenuItem.Name = "ResumenToolStripMenuItem"
        Me.ResumenToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ResumenToolStripMenuItem.Text = "Resumen"
        '
        'ResumenDeIvaToolStripMenuItem
        '
        Me.ResumenDeIvaToolStripMenuItem.Name = "ResumenDeIvaToolStripMenuItem"
        Me.ResumenDeIvaToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ResumenDeIvaToolStripMenuItem.Text = "Resumen de Iva"
        '
        'FacturasEmitidasConUtilidadNetaToolStripMenuItem
        '
        Me.FacturasEmitidasConUtilidadNetaToolStripMenuItem.Name = "FacturasEmitidasConUtilidadNetaToolStripMenuItem"
        Me.FacturasEmitidasConUtilidadNetaToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.FacturasEmitidasConUtilidadNetaToolStripMenuItem.Text = "Facturas Emitidas con Utilidad Neta"
        '
        'VentasPorVendedorToolStripMenuItem
        '
        Me.VentasPorVendedorToolStripMenuItem.Name = "VentasPorVendedorToolStripMenuItem"
        Me.VentasPorVendedorToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.VentasPorVendedorToolStripMenuItem.Text = "Ventas por Vendedor"
        '
        'FacturasEmitidasToolStripMenuItem
        '
        Me.FacturasEmitidasToolStripMenuItem.Name = "FacturasEmitidasToolStripMenuItem"
        Me.FacturasEmitidasToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.FacturasEmitidasToolStripMenuItem.Text = "Facturas Emitidas"
        '
        'FacturasAnuladasToolStripMenuItem
        '
        Me.FacturasAnuladasToolStripMenuItem.Name = "FacturasAnuladasToolStripMenuItem"
        Me.FacturasAnuladasToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.FacturasAnuladasToolStripMenuItem.Text = "Facturas Anuladas"
        '
        'ComisionesPorProductosToolStripMenuItem
        '
        Me.ComisionesPorProductosToolStripMenuItem.Name = "ComisionesPorProductosToolStripMenuItem"
        Me.ComisionesPorProductosToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ComisionesPorProductosToolStripMenuItem.Text = "Comisiones Por Productos"
        '
        'LiquidaciónDeComisionesToolStripMenuItem
        '
        Me.LiquidaciónDeComisionesToolStripMenuItem.Name = "LiquidaciónDeComisionesToolStripMenuItem"
        Me.LiquidaciónDeComisionesToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.LiquidaciónDeComisionesToolStripMenuItem.Text = "Liquidación de Comisiones"
        '
        'VentasPorVendedorListaDePrecioToolStripMenuItem
        '
        Me.VentasPorVendedorListaDePrecioToolStripMenuItem.Name = "VentasPorVendedorListaDePrecioToolStripMenuItem"
        Me.VentasPorVendedorListaDePrecioToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.VentasPorVendedorListaDePrecioToolStripMenuItem.Text = "Ventas por Vendedor - Lista de Precio"
        '
        'InformeComisionPorFamiliaVendedorToolStripMenuItem
        '
        Me.InformeComisionPorFamiliaVendedorToolStripMenuItem.Name = "InformeComisionPorFamiliaVendedorToolStripMenuItem"
        Me.InformeComisionPorFamiliaVendedorToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.InformeComisionPorFamiliaVendedorToolStripMenuItem.Text = "Informe Comision por Familia- Vendedor"
        '
        'InformeCargaVentaDescargaToolStripMenuItem
        '
        Me.InformeCargaVentaDescargaToolStripMenuItem.Name = "InformeCargaVentaDescargaToolStripMenuItem"
        Me.InformeCargaVentaDescargaToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.InformeCargaVentaDescargaToolStripMenuItem.Text = "Informe Carga Venta Descarga"
        '
        'InformeDeDescuentosToolStripMenuItem
        '
        Me.InformeDeDescuentosToolStripMenuItem.Name = "InformeDeDescuentosToolStripMenuItem"
        Me.InformeDeDescuentosToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.InformeDeDescuentosToolStripMenuItem.Text = "Informe de Descuentos"
        '
        'ComisiónDeVendedoresPorPrdoctosToolStripMenuItem
        '
        Me.ComisiónDeVendedoresPorPrdoctosToolStripMenuItem.Name = "ComisiónDeVendedoresPorPrdoctosToolStripMenuItem"
        Me.ComisiónDeVendedoresPorPrdoctosToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ComisiónDeVendedoresPorPrdoctosToolStripMenuItem.Text = "Comision de Vendedores Por Productos"
        '
        'ResumenPorFechaToolStripMenuItem1
        '
        Me.ResumenPorFechaToolStripMenuItem1.Name = "ResumenPorFechaToolStripMenuItem1"
        Me.ResumenPorFechaToolStripMenuItem1.Size = New System.Drawing.Size(300, 22)
        Me.ResumenPorFechaToolStripMenuItem1.Text = "Libro de Ventas"
        '
        'OrdenDeCompraToolStripMenuItem
        '
        Me.OrdenDeCompraToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargaToolStripMenuItem3, Me.MovimientoToolStripMenuItem3})
        Me.OrdenDeCompraToolStripMenuItem.Name = "OrdenDeCompraToolStripMenuItem"
        Me.OrdenDeCompraToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.OrdenDeCompraToolStripMenuItem.Text = "Orden de Compra"
        '
        'CargaToolStripMenuItem3
        '
        Me.CargaToolStripMenuItem3.Name = "CargaToolStripMenuItem3"
        Me.CargaToolStripMenuItem3.Size = New System.Drawing.Size(144, 22)
        Me.CargaToolStripMenuItem3.Text = "Carga"
        '
        'MovimientoToolStripMenuItem3
        '
        Me.MovimientoToolStripMenuItem3.Name = "MovimientoToolStripMenuItem3"
        Me.MovimientoToolStripMenuItem3.Size = New System.Drawing.Size(144, 22)
        Me.MovimientoToolStripMenuItem3.Text = "Movimiento"
        '
        'ComprasToolStripMenuItem
        '
        Me.ComprasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargaToolStripMenuItem4, Me.MovimientoToolStripMenuItem4, Me.ResumenPorComprobanteToolStripMenuItem, Me.ResumenPorCuentaContableToolStripMenuItem2, Me.ResumenPorFechaToolStripMenuItem, Me.FormasDePagoToolStripMenuItem, Me.GastosDeImportaciónToolStripMenuItem, Me.ControlDeCostosDeImportaciónToolStripMenuItem, Me.ControlDeCargaToolStripMenuItem})
        Me.ComprasToolStripMenuItem.Name = "ComprasToolStripMenuItem"
        Me.ComprasToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ComprasToolStripMenuItem.Text = "Compras"
        '
        'CargaToolStripMenuItem4
        '
        Me.CargaToolStripMenuItem4.Name = "CargaToolStripMenuItem4"
        Me.CargaToolStripMenuItem4.Size = New System.Drawing.Size(262, 22)
        Me.CargaToolStripMenuItem4.Text = "Carga"
        '
        'MovimientoToolStripMenuItem4
        '
        Me.MovimientoToolStripMenuItem4.Name = "MovimientoToolStripMenuItem4"
        Me.MovimientoToolStripMenuItem4.Size = New System.Drawing.Size(262, 22)
        Me.MovimientoToolStripMenuItem4.Text = "Movimiento"
        '
        'ResumenPorComprobanteToolStripMenuItem
        '
        Me.ResumenPorComprobanteToolStripMenuItem.Name = "ResumenPorComprobanteToolStripMenuItem"
        Me.ResumenPorComprobanteToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.ResumenPorComprobanteToolStripMenuItem.Text = "Resumen por Comprobante"
        '
        'ResumenPorCuentaContableToolStripMenuItem2
        '
        Me.ResumenPorCuentaContableToolStripMenuItem2.Name = "ResumenPorCuentaContableToolStripMenuItem2"
        Me.ResumenPorCuentaContableToolStripMenuItem2.Size = New System.Drawing.Size(262, 22)
        Me.ResumenPorCuentaContableToolStripMenuItem2.Text = "Resumen por Cuenta Contable"
        '
        'ResumenPorFechaToolStripMenuItem
        '
        Me.ResumenPorFechaToolStripMenuItem.Name = "ResumenPorFechaToolStripMenuItem"
        Me.ResumenPorFechaToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.ResumenPorFechaToolStripMenuItem.Text = "Resumen por Fecha"
        '
        'FormasDePagoToolStripMenuItem
        '
        Me.FormasDePagoToolStripMenuItem.Name = "FormasDePagoToolStripMenuItem"
        Me.FormasDePagoToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.FormasDePagoToolStripMenuItem.Text = "Formas de Pago"
        '
        'GastosDeImportaciónToolStripMenuItem
        '
        Me.GastosDeImportaciónToolStripMenuItem.Name = "GastosDeImportaciónToolStripMenuItem"
        Me.GastosDeImportaciónToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.GastosDeImportaciónToolStripMenuItem.Text = "Gastos de Importación"
        '
        'ControlDeCostosDeImportaciónToolStripMenuItem
        '
        Me.ControlDeCostosDeImportaciónToolStripMenuItem.Name = "ControlDeCostosDeImportaciónToolStripMenuItem"
        Me.ControlDeCostosDeImportaciónToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.ControlDeCostosDeImportaciónToolStripMenuItem.Text = "Control de Costos de Importación"
        '
        'ControlDeCargaToolStripMenuItem
        '
        Me.ControlDeCargaToolStripMenuItem.Name = "ControlDeCargaToolStripMenuItem"
        Me.ControlDeCargaToolStripMenuItem.Size = New System.Drawing.Size(262, 22)
        Me.ControlDeCargaToolStripMenuItem.Text = "Control de Carga"
        '
        'DevolucionesDeVentasToolStripMenuItem
        '
        Me.DevolucionesDeVentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargaToolStripMenuItem7, Me.MovimientoToolStripMenuItem7, Me.ResumenToolStripMenuItem1})
        Me.DevolucionesDeVentasToolStripMenuItem.Name = "DevolucionesDeVentasToolStripMenuItem"
        Me.DevolucionesDeVentasToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DevolucionesDeVentasToolStripMenuItem.Text = "Devoluciones de Ventas"
        '
        'CargaToolStripMenuItem7
        '
        Me.CargaToolStripMenuItem7.Name = "CargaToolStripMenuItem7"
        Me.CargaToolStripMenuItem7.Size = New System.Drawing.Size(144, 22)
        Me.CargaToolStripMenuItem7.Text = "Carga"
        '
        'MovimientoToolStripMenuItem7
        '
        Me.MovimientoToolStripMenuItem7.Name = "MovimientoToolStripMenuItem7"
        Me.MovimientoToolStripMenuItem7.Size = New System.Drawing.Size(144, 22)
        Me.MovimientoToolStripMenuItem7.Text = "Movimiento"
        '
        'ResumenToolStripMenuItem1
        '
        Me.ResumenToolStripMenuItem1.Name = "ResumenToolStripMenuItem1"
        Me.ResumenToolStripMenuItem1.Size = New System.Drawing.Size(144, 22)
        Me.ResumenToolStripMenuItem1.Text = "Resumen"
        '
        'PresupuestosToolStripMenuItem
        '
        Me.PresupuestosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargaToolStripMenuItem5, Me.MovimientoToolStripMenuItem5, Me.AnuladosToolStripMenuItem})
        Me.PresupuestosToolStripMenuItem.Name = "PresupuestosToolStripMenuItem"
        Me.PresupuestosToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.PresupuestosToolStripMenuItem.Text = "Presupuestos"
        '
        'CargaToolStripMenuItem5
        '
        Me.CargaToolStripMenuItem5.Name = "CargaToolStripMenuItem5"
        Me.CargaToolStripMenuItem5.Size = New System.Drawing.Size(144, 22)
        Me.CargaToolStripMenuItem5.Text = "Carga"
        '
        'MovimientoToolStripMenuItem5
        '
        Me.MovimientoToolStripMenuItem5.Name = "MovimientoToolStripMenuItem5"
        Me.MovimientoToolStripMenuItem5.Size = New System.Drawing.Size(144, 22)
        Me.MovimientoToolStripMenuItem5.Text = "Movimiento"
        '
        'AnuladosToolStripMenuItem
        '
        Me.AnuladosToolStripMenuItem.Name = "AnuladosToolStripMenuItem"
        Me.AnuladosToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.AnuladosToolStripMenuItem.Text = "Anulados"
        '
        'DevolucionesDeComprasToolStripMenuItem
        '
        Me.DevolucionesDeComprasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargaToolStripMenuItem8, Me.MovimientoToolStripMenuItem8, Me.ResumenToolStripMenuItem2})
        Me.DevolucionesDeComprasToolStripMenuItem.Name = "DevolucionesDeComprasToolStripMenuItem"
        Me.DevolucionesDeComprasToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DevolucionesDeComprasToolStripMenuItem.Text = "Devoluciones de Compras"
        '
        'CargaToolStripMenuItem8
        '
        Me.CargaToolStripMenuItem8.Name = "CargaToolStripMenuItem8"
        Me.CargaToolStripMenuItem8.Size = New System.Drawing.Size(144, 22)
        Me.CargaToolStripMenuItem8.Text = "Carga "
        '
        'MovimientoToolStripMenuItem8
        '
        Me.MovimientoToolStripMenuItem8.Name = "MovimientoToolStripMenuItem8"
        Me.MovimientoToolStripMenuItem8.Size = New System.Drawing.Size(144, 22)
        Me.MovimientoToolStripMenuItem8.Text = "Movimiento"
        '
        'ResumenToolStripMenuItem2
        '
        Me.ResumenToolStripMenuItem2.Name = "ResumenToolStripMenuItem2"
        Me.ResumenToolStripMenuItem2.Size = New System.Drawing.Size(144, 22)
        Me.ResumenToolStripMenuItem2.Text = "Resumen"
        '
        'EstadisticosToolStripMenuItem
        '
        Me.EstadisticosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComprasToolStripMenuItem1, Me.VentasToolStripMenuItem1})
        Me.EstadisticosToolStripMenuItem.Name = "EstadisticosToolStripMenuItem"
        Me.EstadisticosToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.EstadisticosToolStripMenuItem.Text = "Estadisticos"
        '
        'ComprasToolStripMenuItem1
        '
        Me.ComprasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorCantidadToolStripMenuItem, Me.PorImporteToolStripMenuItem, Me.ToolStripMenuItem14})
        Me.ComprasToolStripMenuItem1.Name = "ComprasToolStripMenuItem1"
        Me.ComprasToolStripMenuItem1.Size = New System.Drawing.Size(125, 22)
        Me.ComprasToolStripMenuItem1.Text = "Compras"
        '
        'PorCantidadToolStripMenuItem
        '
        Me.PorCantidadToolStripMenuItem.Name = "PorCantidadToolStripMenuItem"
        Me.PorCantidadToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.PorCantidadToolStripMenuItem.Text = "Por Cantidad"
        '
        'PorImporteToolStripMenuItem
        '
        Me.PorImporteToolStripMenuItem.Name = "PorImporteToolStripMenuItem"
        Me.PorImporteToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.PorImporteToolStripMenuItem.Text = "Por Importe"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripMenuItem14.Text = "Por Proveedores"
        '
        'VentasToolStripMenuItem1
        '
        Me.VentasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorCantidadToolStripMenuItem1, Me.PorImporteToolStripMenuItem1, Me.PorUtilidadToolStripMenuItem, Me.PorProveedorToolStripMenuItem})
        Me.VentasToolStripMenuItem1.Name = "VentasToolStripMenuItem1"
        Me.VentasToolStripMenuItem1.Size = New System.Drawing.Size(125, 22)
        Me.VentasToolStripMenuItem1.Text = "Ventas"
        '
        'PorCantidadToolStripMenuItem1
        '
        Me.PorCantidadToolStripMenuItem1.Name = "PorCantidadToolStripMenuItem1"
        Me.PorCantidadToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.PorCantidadToolStripMenuItem1.Text = "Por Cantidad"
        '
        'PorImporteToolStripMenuItem1
        '
        Me.PorImporteToolStripMenuItem1.Name = "PorImporteToolStripMenuItem1"
        Me.PorImporteToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.PorImporteToolStripMenuItem1.Text = "Por Importe"
        '
        'PorUtilidadToolStripMenuItem
        '
        Me.PorUtilidadToolStripMenuItem.Name = "PorUtilidadToolStripMenuItem"
        Me.PorUtilidadToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.PorUtilidadToolStripMenuItem.Text = "Por Utilidad"
        '
        'PorProveedorToolStripMenuItem
        '
        Me.PorProveedorToolStripMenuItem.Name = "PorProveedorToolStripMenuItem"
        Me.PorProveedorToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.PorProveedorToolStripMenuItem.Text = "Por Proveedor"
        '
        'RankingToolStripMenuItem
        '
        Me.RankingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentasToolStripMenuItem2, Me.TransferenciasToolStripMenuItem1})
        Me.RankingToolStripMenuItem.Name = "RankingToolStripMenuItem"
        Me.RankingToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.RankingToolStripMenuItem.Text = "Ranking"
        '
        'VentasToolStripMenuItem2
        '
        Me.VentasToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProductosToolStripMenuItem2, Me.ClientesToolStripMenuItem1, Me.MejorHoraDeVentaToolStripMenuItem, Me.MejorDíaDeVentaToolStripMenuItem})
        Me.VentasToolStripMenuItem2.Name = "VentasToolStripMenuItem2"
        Me.VentasToolStripMenuItem2.Size = New System.Drawing.Size(157, 22)
        Me.VentasToolStripMenuItem2.Text = "Ventas"
        '
        'ProductosToolStripMenuItem2
        '
        Me.ProductosToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorCantidadToolStripMenuItem2, Me.PorImporteToolStripMenuItem2})
        Me.ProductosToolStripMenuItem2.Name = "ProductosToolStripMenuItem2"
        Me.ProductosToolStripMenuItem2.Size = New System.Drawing.Size(192, 22)
        Me.ProductosToolStripMenuItem2.Text = "Productos"
        '
        'PorCantidadToolStripMenuItem2
        '
        Me.PorCantidadToolStripMenuItem2.Name = "PorCantidadToolStripMenuItem2"
        Me.PorCantidadToolStripMenuItem2.Size = New System.Drawing.Size(148, 22)
        Me.PorCantidadToolStripMenuItem2.Text = "Por Cantidad"
        '
        'PorImporteToolStripMenuItem2
        '
        Me.PorImporteToolStripMenuItem2.Name = "PorImporteToolStripMenuItem2"
        Me.PorImporteToolStripMenuItem2.Size = New System.Drawing.Size(148, 22)
        Me.PorImporteToolStripMenuItem2.Text = "Por Importe"
        '
        'ClientesToolStripMenuItem1
        '
        Me.ClientesToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorCantidadToolStripMenuItem3, Me.PorImporteToolStripMenuItem3})
        Me.ClientesToolStripMenuItem1.Name = "ClientesToolStripMenuItem1"
        Me.ClientesToolStripMenuItem1.Size = New System.Drawing.Size(192, 22)
        Me.ClientesToolStripMenuItem1.Text = "Clientes"
        '
        'PorCantidadToolStripMenuItem3
        '
        Me.PorCantidadToolStripMenuItem3.Name = "PorCantidadToolStripMenuItem3"
        Me.PorCantidadToolStripMenuItem3.Size = New System.Drawing.Size(148, 22)
        Me.PorCantidadToolStripMenuItem3.Text = "Por Cantidad"
        '
        'PorImporteToolStripMenuItem3
        '
        Me.PorImporteToolStripMenuItem3.Name = "PorImporteToolStripMenuItem3"
        Me.PorImporteToolStripMenuItem3.Size = New System.Drawing.Size(148, 22)
        Me.PorImporteToolStripMenuItem3.Text = "Por Importe"
        '
        'MejorHoraDeVentaToolStripMenuItem
        '
        Me.MejorHoraDeVentaToolStripMenuItem.Name = "MejorHoraDeVentaToolStripMenuItem"
        Me.MejorHoraDeVentaToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.MejorHoraDeVentaToolStripMenuItem.Text = "Mejor hora de Venta"
        '
        'MejorDíaDeVentaToolStripMenuItem
        '
        Me.MejorDíaDeVentaToolStripMenuItem.Name = "MejorDíaDeVentaToolStripMenuItem"
        Me.MejorDíaDeVentaToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.MejorDíaDeVentaToolStripMenuItem.Text = "Mejor día de Venta"
        '
        'TransferenciasToolStripMenuItem1
        '
        Me.TransferenciasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorCantidadToolStripMenuItem4})
        Me.TransferenciasToolStripMenuItem1.Name = "TransferenciasToolStripMenuItem1"
        Me.TransferenciasToolStripMenuItem1.Size = New System.Drawing.Size(157, 22)
        Me.TransferenciasToolStripMenuItem1.Text = "Transferencias"
        '
        'PorCantidadToolStripMenuItem4
        '
        Me.PorCantidadToolStripMenuItem4.Name = "PorCantidadToolStripMenuItem4"
        Me.PorCantidadToolStripMenuItem4.Size = New System.Drawing.Size(148, 22)
        Me.PorCantidadToolStripMenuItem4.Text = "Por Cantidad"
        '
        'ResumenToolStripMenuItem3
        '
        Me.ResumenToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComprasToolStripMenuItem2, Me.VentasToolStripMenuItem3})
        Me.ResumenToolStripMenuItem3.Name = "ResumenToolStripMenuItem3"
        Me.ResumenToolStripMenuItem3.Size = New System.Drawing.Size(219, 22)
        Me.ResumenToolStripMenuItem3.Text = "Resumen"
        '
        'ComprasToolStripMenuItem2
        '
        Me.ComprasToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AProveedorToolStripMenuItem})
        Me.ComprasToolStripMenuItem2.Name = "ComprasToolStripMenuItem2"
        Me.ComprasToolStripMenuItem2.Size = New System.Drawing.Size(125, 22)
        Me.ComprasToolStripMenuItem2.Text = "Compras"
        '
        'AProveedorToolStripMenuItem
        '
        Me.AProveedorToolStripMenuItem.Name = "AProveedorToolStripMenuItem"
        Me.AProveedorToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.AProveedorToolStripMenuItem.Text = "A proveedor"
        '
        'VentasToolStripMenuItem3
        '
        Me.VentasToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorClienteToolStripMenuItem})
        Me.VentasToolStripMenuItem3.Name = "VentasToolStripMenuItem3"
        Me.VentasToolStripMenuItem3.Size = New System.Drawing.Size(125, 22)
        Me.VentasToolStripMenuItem3.Text = "Ventas"
        '
        'PorClienteToolStripMenuItem
        '
        Me.PorClienteToolStripMenuItem.Name = "PorClienteToolStripMenuItem"
        Me.PorClienteToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.PorClienteToolStripMenuItem.Text = "Por Cliente"
        '
        'NorvodorMovilToolStripMenuItem
        '
        Me.NorvodorMovilToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PedidosToolStripMenuItem, Me.PedidosPorEnvíoToolStripMenuItem1, Me.RecorridoDelVendedorToolStripMenuItem1, Me.VentasToolStripMenuItem4, Me.NotificaciónToolStripMenuItem, Me.CensoToolStripMenuItem})
        Me.NorvodorMovilToolStripMenuItem.Name = "NorvodorMovilToolStripMenuItem"
        Me.NorvodorMovilToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.NorvodorMovilToolStripMenuItem.Text = "Norvodor Movil"
        Me.NorvodorMovilToolStripMenuItem.Visible = False
        '
        'PedidosToolStripMenuItem
        '
        Me.PedidosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PedidosPorEnvíoToolStripMenuItem, Me.RecorridoDelVendedorToolStripMenuItem, Me.NotificaciónDePedidosToolStripMenuItem})
        Me.PedidosToolStripMenuItem.Name = "PedidosToolStripMenuItem"
        Me.PedidosToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.PedidosToolStripMenuItem.Text = "Pedidos"
        '
        'PedidosPorEnvíoToolStripMenuItem
        '
        Me.PedidosPorEnvíoToolStripMenuItem.Name = "PedidosPorEnvíoToolStripMenuItem"
        Me.PedidosPorEnvíoToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.PedidosPorEnvíoToolStripMenuItem.Text = "Pedidos por envío"
        '
        'RecorridoDelVendedorToolStripMenuItem
        '
        Me.RecorridoDelVendedorToolStripMenuItem.Name = "RecorridoDelVendedorToolStripMenuItem"
        Me.RecorridoDelVendedorToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.RecorridoDelVendedorToolStripMenuItem.Text = "Recorrido del Vendedor"
        '
        'NotificaciónDePedidosToolStripMenuItem
        '
        Me.NotificaciónDePedidosToolStripMenuItem.Name = "NotificaciónDePedidosToolStripMenuItem"
        Me.NotificaciónDePedidosToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.NotificaciónDePedidosToolStripMenuItem.Text = "Notificación de Pedidos"
        '
        'PedidosPorEnvíoToolStripMenuItem1
        '
        Me.PedidosPorEnvíoToolStripMenuItem1.Name = "PedidosPorEnvíoToolStripMenuItem1"
        Me.PedidosPorEnvíoToolStripMenuItem1.Size = New System.Drawing.Size(208, 22)
        Me.PedidosPorEnvíoToolStripMenuItem1.Text = "Pedidos por envío"
        '
        'RecorridoDelVendedorToolStripMenuItem1
        '
        Me.RecorridoDelVendedorToolStripMenuItem1.Name = "RecorridoDelVendedorToolStripMenuItem1"
        Me.RecorridoDelVendedorToolStripMenuItem1.Size = New System.Drawing.Size(208, 22)
        Me.RecorridoDelVendedorToolStripMenuItem1.Text = "Recorrido del Vendedor"
        '
        'VentasToolStripMenuItem4
        '
        Me.VentasToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentasPorEnvíoToolStripMenuItem, Me.RecorridoDelVendedorToolStripMenuItem2, Me.NotificaciónDeVentasToolStripMenuItem})
        Me.VentasToolStripMenuItem4.Name = "VentasToolStripMenuItem4"
        Me.VentasToolStripMenuItem4.Size = New System.Drawing.Size(208, 22)
        Me.VentasToolStripMenuItem4.Text = "Ventas"
        '
        'VentasPorEnvíoToolStripMenuItem
        '
        Me.VentasPorEnvíoToolStripMenuItem.Name = "VentasPorEnvíoToolStripMenuItem"
        Me.VentasPorEnvíoToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.VentasPorEnvíoToolStripMenuItem.Text = "Ventas por envío"
        '
        'RecorridoDelVendedorToolStripMenuItem2
        '
        Me.RecorridoDelVendedorToolStripMenuItem2.Name = "RecorridoDelVendedorToolStripMenuItem2"
        Me.RecorridoDelVendedorToolStripMenuItem2.Size = New System.Drawing.Size(208, 22)
        Me.RecorridoDelVendedorToolStripMenuItem2.Text = "Recorrido del Vendedor"
        '
        'NotificaciónDeVentasToolStripMenuItem
        '
        Me.NotificaciónDeVentasToolStripMenuItem.Name = "NotificaciónDeVentasToolStripMenuItem"
        Me.NotificaciónDeVentasToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.NotificaciónDeVentasToolStripMenuItem.Text = "Notificación de Ventas"
        '
        'NotificaciónToolStripMenuItem
        '
        Me.NotificaciónToolStripMenuItem.Name = "NotificaciónToolStripMenuItem"
        Me.NotificaciónToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.NotificaciónToolStripMenuItem.Text = "Notificación"
        '
        'CensoToolStripMenuItem
        '
        Me.CensoToolStripMenuItem.Name = "CensoToolStripMenuItem"
        Me.CensoToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.CensoToolStripMenuItem.Text = "Censo"
        '
        'RemisiónToolStripMenuItem1
        '
        Me.RemisiónToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ControlDeCargaDeRemisiónToolStripMenuItem})
        Me.RemisiónToolStripMenuItem1.Name = "RemisiónToolStripMenuItem1"
        Me.RemisiónToolStripMenuItem1.Size = New System.Drawing.Size(219, 22)
        Me.RemisiónToolStripMenuItem1.Text = "Remisión"
        '
        'ControlDeCargaDeRemisiónToolStripMenuItem
        '
        Me.ControlDeCargaDeRemisiónToolStripMenuItem.Name = "ControlDeCargaDeRemisiónToolStripMenuItem"
        Me.ControlDeCargaDeRemisiónToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.ControlDeCargaDeRemisiónToolStripMenuItem.Text = "Control de Carga de Remisión"
        '
        'ConfiguracionMenuItem
        '
        Me.ConfiguracionMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CerrarTodasToolStripMenuItem, Me.ConfiguracionDeCorreoToolStripMenuItem, Me.ContenidoToolStripMenuItem, Me.AcercaDEToolStripMenuItem, Me.EmpresaToolStripMenuItem, Me.CambiarDeEmpresaToolStripMenuItem, Me.SalirToolStripMenuItem})
        Me.ConfiguracionMenuItem.Name = "ConfiguracionMenuItem"
        Me.ConfiguracionMenuItem.Padding = New System.Windows.Forms.Padding(0, 15, 0, 15)
        Me.ConfiguracionMenuItem.ShowShortcutKeys = False
        Me.ConfiguracionMenuItem.Size = New System.Drawing.Size(184, 51)
        Me.ConfiguracionMenuItem.Text = "Stock"
        '
        'CerrarTodasToolStripMenuItem
        '
        Me.CerrarTodasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SistemaToolStripMenuItem, Me.PcToolStripMenuItem, Me.NúmeroDeTimbradoToolStripMenuItem, Me.StockToolStripMenuItem, Me.PorcentajeDeInterésToolStripMenuItem, Me.VerificarActualizacionesToolStripMenuItem, Me.EjecutarScriptToolStripMenuItem})
        Me.CerrarTodasToolStripMenuItem.Name = "CerrarTodasToolStripMenuItem"
        Me.CerrarTodasToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.CerrarTodasToolStripMenuItem.Text = "Configuración"
        '
        'SistemaToolStripMenuItem
        '
        Me.SistemaToolStripMenuItem.Name = "SistemaToolStripMenuItem"
        Me.SistemaToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.SistemaToolStripMenuItem.Text = "Sistema"
        '
        'PcToolStripMenuItem
        '
        Me.PcToolStripMenuItem.Name = "PcToolStripMenuItem"
        Me.PcToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.PcToolStripMenuItem.Text = "Pc"
        '
        'NúmeroDeTimbradoToolStripMenuItem
        '
        Me.NúmeroDeTimbradoToolStripMenuItem.Name = "NúmeroDeTimbradoToolStripMenuItem"
        Me.NúmeroDeTimbradoToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.NúmeroDeTimbradoToolStripMenuItem.Text = "Número de Timbrado"
        '
        'StockToolStripMenuItem
        '
        Me.StockToolStripMenuItem.Name = "StockToolStripMenuItem"
        Me.StockToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.StockToolStripMenuItem.Text = "Stock"
        '
        'PorcentajeDeInterésToolStripMenuItem
        '
        Me.PorcentajeDeInterésToolStripMenuItem.Name = "PorcentajeDeInterésToolStripMenuItem"
        Me.PorcentajeDeInterésToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.PorcentajeDeInterésToolStripMenuItem.Text = "Porcentaje de Interés"
        '
        'VerificarActualizacionesToolStripMenuItem
        '
        Me.VerificarActualizacionesToolStripMenuItem.Name = "VerificarActualizacionesToolStripMenuItem"
        Me.VerificarActualizacionesToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.VerificarActualizacionesToolStripMenuItem.Text = "Verificar Actualizaciones"
        '
        'EjecutarScriptToolStripMenuItem
        '
        Me.EjecutarScriptToolStripMenuItem.Name = "EjecutarScriptToolStripMenuItem"
        Me.EjecutarScriptToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.EjecutarScriptToolStripMenuItem.Text = "Ejecutar Script"
        '
        'ConfiguracionDeCorreoToolStripMenuItem
        '
        Me.ConfiguracionDeCorreoToolStripMenuItem.Name = "ConfiguracionDeCorreoToolStripMenuItem"
        Me.ConfiguracionDeCorreoToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ConfiguracionDeCorreoToolStripMenuItem.Text = "Configuracion de Correo"
        '
        'ContenidoToolStripMenuItem
        '
        Me.ContenidoToolStripMenuItem.Name = "ContenidoToolStripMenuItem"
        Me.ContenidoToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ContenidoToolStripMenuItem.Text = "Madre"
        '
        'AcercaDEToolStripMenuItem
        '
        Me.AcercaDEToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerificarMódulosToolStripMenuItem, Me.CargarMódulosToolStripMenuItem})
        Me.AcercaDEToolStripMenuItem.Name = "AcercaDEToolStripMenuItem"
        Me.AcercaDEToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.AcercaDEToolStripMenuItem.Text = "Módulos"
        '
        'VerificarMódulosToolStripMenuItem
        '
        Me.VerificarMódulosToolStripMenuItem.Name = "VerificarMódulosToolStripMenuItem"
        Me.VerificarMódulosToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.VerificarMódulosToolStripMenuItem.Text = "Verificar Módulos"
        '
        'CargarMódulosToolStripMenuItem
        '
        Me.CargarMódulosToolStripMenuItem.Name = "CargarMódulosToolStripMenuItem"
        Me.CargarMódulosToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CargarMódulosToolStripMenuItem.Text = "Cargar Módulos"
        '
        'EmpresaToolStripMenuItem
        '
        Me.EmpresaToolStripMenuItem.Name = "EmpresaToolStripMenuItem"
        Me.EmpresaToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.EmpresaToolStripMenuItem.Text = "Empresa"
        '
        'CambiarDeEmpresaToolStripMenuItem
        '
        Me.CambiarDeEmpresaToolStripMenuItem.Name = "CambiarDeEmpresaToolStripMenuItem"
        Me.CambiarDeEmpresaToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.CambiarDeEmpresaToolStripMenuItem.Text = "Cambiar de Empresa"
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.SalirToolStripMenuItem.Text = "Salir"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Checked = True
        Me.ToolStripMenuItem2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Padding = New System.Windows.Forms.Padding(0, 15, 0, 15)
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(184, 51)
        Me.ToolStripMenuItem2.Text = "Ventana"
        Me.ToolStripMenuItem2.Visible = False
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(147, 22)
        Me.ToolStripMenuItem3.Text = "Cerrar Todas"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.ToolStripMenuItem6})
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(147, 22)
        Me.ToolStripMenuItem4.Text = "Organizar"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripMenuItem5.Text = "Cascada"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem7, Me.ToolStripMenuItem8})
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripMenuItem6.Text = "Mosaico"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem7.Text = "Horizontal"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem8.Text = "Vertical"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem10, Me.ToolStripMenuItem11, Me.ToolStripMenuItem12})
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Padding = New System.Windows.Forms.Padding(0, 15, 0, 15)
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(184, 51)
        Me.ToolStripMenuItem9.Text = "Ayuda"
        Me.ToolStripMenuItem9.Visible = False
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(146, 22)
        Me.ToolStripMenuItem10.Text = "Elrivo"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(146, 22)
        Me.ToolStripMenuItem11.Text = "Contenido"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(146, 22)
        Me.ToolStripMenuItem12.Text = "Acerca De..."
        '
        'Logo
        '
        Me.Logo.AutoSize = False
        Me.Logo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Logo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Logo.Enabled = False
        Me.Logo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Logo.Margin = New System.Windows.Forms.Padding(0, 170, 0, 0)
        Me.Logo.Name = "Logo"
        Me.Logo.ShowShortcutKeys = False
        Me.Logo.Size = New System.Drawing.Size(211, 100)
        Me.Logo.Text = "                                                                                                        "
        '
        'Elrivo
        '
        Me.Elrivo.Icon = CType(resources.GetObject("Elrivo.Icon"), System.Drawing.Icon)
        Me.Elrivo.Text = "Elrivo"
        Me.Elrivo.Visible = True
        '
        'tmrPendientes
        '
        Me.tmrPendientes.Interval = 3600000
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(188, 53)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.Location = New System.Drawing.Point(980, 670)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 22
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'MDIStock2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Mesa_de_trabajo_6_Stock
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BackMaxSize = 1200
        Me.ClientSize = New System.Drawing.Size(1217, 780)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.MenuLateral)
        Me.Controls.Add(Me.MetroLabel1)
        Me.Controls.Add(Me.MetroLink1)
        Me.Controls.Add(Me.MetroLink2)
        Me.Controls.Add(Me.MetroLink4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "MDIStock2"
        Me.Padding = New System.Windows.Forms.Padding(0, 60, 0, 0)
        Me.Style = MetroFramework.MetroColorStyle.Green
        Me.TransparencyKey = System.Drawing.Color.Empty
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuLateral.ResumeLayout(False)
        Me.MenuLateral.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
