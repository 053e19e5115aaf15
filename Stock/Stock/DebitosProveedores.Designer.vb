Namespace Stock
Partial Class DebitosProveedores
    Inherits System.Windows.Forms.Form

    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtConta1 As TextConta.TxtConta
End Class
End Namespace
