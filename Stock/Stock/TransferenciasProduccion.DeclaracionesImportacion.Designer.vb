Namespace Stock
Partial Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdImportar As System.Windows.Forms.Button
    Friend WithEvents dlImportar As System.Windows.Forms.OpenFileDialog

    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda7 As System.Windows.Forms.TextBox
End Class
End Namespace
