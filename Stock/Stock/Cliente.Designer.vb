Namespace Stock
Partial Class Cliente
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox10 As CheckBox
    Friend WithEvents CheckBox11 As CheckBox
    Friend WithEvents CheckBox12 As CheckBox
    Friend WithEvents CheckDescuento As CheckBox
    Friend WithEvents Label79 As Label
    Friend WithEvents Label87 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents lbl_Identificacion As Label
    Friend WithEvents Label80 As Label
End Class
End Namespace
