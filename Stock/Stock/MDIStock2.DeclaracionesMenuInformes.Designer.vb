Namespace Stock
Partial Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents MovimientoToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComprasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargaToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimientoToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResumenPorComprobanteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResumenPorCuentaContableToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResumenPorFechaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormasDePagoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GastosDeImportaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlDeCostosDeImportaciónToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlDeCargaToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents PresupuestosToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargaToolStripMenuItem5 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimientoToolStripMenuItem5 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentasToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargaToolStripMenuItem6 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargaConCriteriosDeOrdenaciónToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimientoToolStripMenuItem6 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResumenToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResumenDeIvaToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents FacturasEmitidasConUtilidadNetaToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentasPorVendedorToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents FacturasEmitidasToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents FacturasAnuladasToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComisionesPorProductosToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents LiquidaciónDeComisionesToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentasPorVendedorListaDePrecioToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformeComisionPorFamiliaVendedorToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformeCargaVentaDescargaToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformeDeDescuentosToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComisiónDeVendedoresPorPrdoctosToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents DevolucionesDeVentasToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargaToolStripMenuItem7 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimientoToolStripMenuItem7 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResumenToolStripMenuItem1 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents DevolucionesDeComprasToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargaToolStripMenuItem8 As Windows.Forms.ToolStripMenuItem
End Class
End Namespace
