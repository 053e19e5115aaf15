Namespace Stock
Partial Class FormulaProduccionFabrica
    Inherits System.Windows.Forms.Form

    Friend WithEvents Volcar3 As System.Windows.Forms.PictureBox
    Friend WithEvents dgDetalleProducto As System.Windows.Forms.DataGrid
End Class
End Namespace
