Namespace stock
Partial Class ComprasRecepcion
    Inherits System.Windows.Forms.Form

    Friend WithEvents CmdCargarFactura As System.Windows.Forms.Button
    Friend WithEvents Nuevo1 As PictureBox
    Friend WithEvents Nuevo2 As PictureBox
    Friend WithEvents Copiar1 As PictureBox
End Class
End Namespace
