Namespace stock
Partial Class Cliente
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label13 As Label
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents Tool As ToolTip
    Friend WithEvents TxtConta1 As TextConta.TxtConta
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents Label24 As Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents DataGrid1 As DataGrid
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents TextBox22 As TextBox
    Friend WithEvents TextBox23 As TextBox
    Friend WithEvents TextBox24 As TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents TextBox25 As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents TextBox26 As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents TextBox27 As TextBox
    Friend WithEvents FlatComboBox1 As ComboBox
End Class
End Namespace
