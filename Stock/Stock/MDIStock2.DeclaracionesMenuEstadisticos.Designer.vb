Namespace Stock
Partial Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents MovimientoToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResumenToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EstadisticosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComprasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorCantidadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorImporteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorCantidadToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorImporteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorUtilidadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RankingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentasToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductosToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorCantidadToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorImporteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorCantidadToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorImporteToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MejorHoraDeVentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MejorDíaDeVentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResumenToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComprasToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AProveedorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentasToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorClienteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NorvodorMovilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PedidosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PedidosPorEnvíoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecorridoDelVendedorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificaciónDePedidosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PedidosPorEnvíoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecorridoDelVendedorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentasToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VentasPorEnvíoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecorridoDelVendedorToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificaciónDeVentasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CensoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CerrarTodasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
