Namespace Stock
Partial Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents ContenidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcercaDEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SistemaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PcToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NúmeroDeTimbradoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorcentajeDeInterésToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificarActualizacionesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EjecutarScriptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificarMódulosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargarMódulosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmpresaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambiarDeEmpresaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnuladosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferenciasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorCantidadToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Elrivo As System.Windows.Forms.NotifyIcon
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ResumenPorFechaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VariaciónDePrecioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ProductosConStockMinimoOCeroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockValorizadoComprasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PruebaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductoEnFaltaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguracionDeCorreoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrPendientes As System.Windows.Forms.Timer
    Friend WithEvents InutilizarVentaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerPendientesFEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemisiónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemisiónToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlDeCargaDeRemisiónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorProveedorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MedidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
