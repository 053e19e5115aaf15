Namespace stock
Partial Class Ventas
    Inherits System.Windows.Forms.Form

    Friend WithEvents VsNetMenuProvider1 As vbWindowsUI.VSNetMenuProvider
End Class
End Namespace
