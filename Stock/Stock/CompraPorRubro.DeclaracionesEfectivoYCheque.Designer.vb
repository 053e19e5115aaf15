Namespace Stock
Partial Class CompraPorRubro
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDesrubro As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtRucProveedor As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDeszona As System.Windows.Forms.TextBox
    Friend WithEvents txtNumZona As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rdbIncluido As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDesglozado As System.Windows.Forms.RadioButton
    Friend WithEvents rdbExentas As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rdbAmbos As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCheques As System.Windows.Forms.RadioButton
    Friend WithEvents rdbEfectivo As System.Windows.Forms.RadioButton
    Friend WithEvents pEfectivo As System.Windows.Forms.Panel
    Friend WithEvents txtEfeGravada10 As System.Windows.Forms.TextBox
    Friend WithEvents txtEfeGravada5 As System.Windows.Forms.TextBox
    Friend WithEvents txtEfeExenta As System.Windows.Forms.TextBox
    Friend WithEvents lblEfeGravada10 As System.Windows.Forms.Label
    Friend WithEvents lblEfeGravada5 As System.Windows.Forms.Label
    Friend WithEvents lblEfeExenta As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtEfeIVA10 As System.Windows.Forms.TextBox
    Friend WithEvents txtEfeIVA5 As System.Windows.Forms.TextBox
    Friend WithEvents lblEfeIVA10 As System.Windows.Forms.Label
    Friend WithEvents lblEfeIVA5 As System.Windows.Forms.Label
    Friend WithEvents pCheque As System.Windows.Forms.Panel
    Friend WithEvents txtCheIVA10 As System.Windows.Forms.TextBox
    Friend WithEvents txtCheGravada10 As System.Windows.Forms.TextBox
    Friend WithEvents txtCheIVA5 As System.Windows.Forms.TextBox
    Friend WithEvents txtCheGravada5 As System.Windows.Forms.TextBox
    Friend WithEvents txtNroCheque As System.Windows.Forms.TextBox
    Friend WithEvents txtCheExenta As System.Windows.Forms.TextBox
End Class
End Namespace
