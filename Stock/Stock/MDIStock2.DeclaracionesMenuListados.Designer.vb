Namespace Stock
Partial Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents AnularDevaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ActualizarPromedioComisiónToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CierreDeInventarioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GeneralToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ParcialToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ActualizarListaDePreciosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GeneraciónDeGarantíasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DescargaVehículosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VerificaciónProductosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ListadosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MonedasYCotizacionesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClientesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProductosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProveedoresToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClientesSinMovimientoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CuentasPorSucursalToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProductosToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ControlDeAntigüedadDeStockToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ControlDeReposiciónDeStockToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ControlDeProductosSinMovimientosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ListaDePreciosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExistenciaDeProductosPorSucursalToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StockValorizadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FichaDelArtículoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AjustesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CargaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MovimientoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResumenPorCuentaContableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InventarioToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents TomaDeInventarioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CargaToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents MovimientoToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents DiferenciaDeInventarioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TransferenciasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CargaToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents MovimientoToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ResumenPorCuentaContableToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents OrdenDeCompraToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CargaToolStripMenuItem3 As ToolStripMenuItem
End Class
End Namespace
