Namespace pricebook
Partial Class listForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents b23 As System.Windows.Forms.Button
    Friend WithEvents b22 As System.Windows.Forms.Button
    Friend WithEvents b21 As System.Windows.Forms.Button
    Friend WithEvents b20 As System.Windows.Forms.Button
    Friend WithEvents b19 As System.Windows.Forms.Button
    Friend WithEvents b18 As System.Windows.Forms.Button
    Friend WithEvents b16 As System.Windows.Forms.Button
    Friend WithEvents b15 As System.Windows.Forms.Button
    Friend WithEvents b14 As System.Windows.Forms.Button
    Friend WithEvents b13 As System.Windows.Forms.Button
    Friend WithEvents b12 As System.Windows.Forms.Button
    Friend WithEvents b11 As System.Windows.Forms.Button
    Friend WithEvents b10 As System.Windows.Forms.Button
    Friend WithEvents b8 As System.Windows.Forms.Button
    Friend WithEvents b7 As System.Windows.Forms.Button
    Friend WithEvents b6 As System.Windows.Forms.Button
    Friend WithEvents b5 As System.Windows.Forms.Button
    Friend WithEvents b4 As System.Windows.Forms.Button
    Friend WithEvents b3 As System.Windows.Forms.Button
    Friend WithEvents b2 As System.Windows.Forms.Button
    Friend WithEvents b33 As System.Windows.Forms.Button
    Friend WithEvents b25 As System.Windows.Forms.Button
    Friend WithEvents b17 As System.Windows.Forms.Button
    Friend WithEvents b9 As System.Windows.Forms.Button
    Friend WithEvents b1 As System.Windows.Forms.Button
    Friend WithEvents hotkeyBut As System.Windows.Forms.Button
    Friend WithEvents openSBarBut As System.Windows.Forms.Button
    Friend WithEvents scrollPanel As System.Windows.Forms.Panel
    Friend WithEvents openBut As Button
    Friend WithEvents LeftBut As System.Windows.Forms.Button
    Friend WithEvents PDnBut As System.Windows.Forms.Button
    Friend WithEvents DnBut As System.Windows.Forms.Button
    Friend WithEvents RighBut As System.Windows.Forms.Button
    Friend WithEvents PUpBut As System.Windows.Forms.Button
    Friend WithEvents upBut As System.Windows.Forms.Button
    Friend WithEvents PBotBut As Button
    Friend WithEvents PTopBut As Button
    Friend WithEvents Stkcol As System.Windows.Forms.ColumnHeader
    Friend WithEvents binCk As System.Windows.Forms.CheckBox
End Class
End Namespace
