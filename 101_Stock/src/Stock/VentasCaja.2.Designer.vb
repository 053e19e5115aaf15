Namespace stock
Public Partial Class VentasCaja
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TopLeftColor As ColorPickerEB48.ColorPicker
    Friend WithEvents BottomRightColor As ColorPickerEB48.ColorPicker
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdImpBorrador As System.Windows.Forms.Button
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents cmdImprimirTicket As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents cmdSalirFormaCobro As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dgFormaCobro As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents cmdAceptaFormaCobro As System.Windows.Forms.Button
    Friend WithEvents cmdEliminaFormaCobro As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
End Class
End Namespace
