Namespace pricebook
Partial Class priceform
    Inherits System.Windows.Forms.Form

    Friend WithEvents rollBkBut As Button
    Friend WithEvents rollBkBox As TextBox
    Friend WithEvents Label60 As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label55 As Label

    Friend WithEvents fileListBx1 As ListBox
    Friend WithEvents FiletoBox1 As ListBox
    Friend WithEvents Label61 As Label
    Friend WithEvents optCHgroup As RadioButton
    Friend WithEvents GroupTOCombo As ComboBox
End Class
End Namespace
