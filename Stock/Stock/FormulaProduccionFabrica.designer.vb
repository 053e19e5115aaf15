Namespace Stock
    Partial Class FormulaProduccionFabrica
        Inherits System.Windows.Forms.Form

        Friend WithEvents cmdAnterior As System.Windows.Forms.Button
        Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
        Friend WithEvents Fecha1 As Fecha.Fecha
        Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
        Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
        Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
        Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
        Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
        Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
        Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
        Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
        Friend WithEvents Label10 As System.Windows.Forms.Label
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents Label8 As System.Windows.Forms.Label
        Friend WithEvents Label13 As System.Windows.Forms.Label
        Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
        Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
        Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
        Friend WithEvents Label5 As System.Windows.Forms.Label
        Friend WithEvents Label11 As System.Windows.Forms.Label
        Friend WithEvents Label18 As System.Windows.Forms.Label
        Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
        Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
        Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
        Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
        Friend WithEvents txtFocus As System.Windows.Forms.TextBox
        Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
        Friend WithEvents Label7 As System.Windows.Forms.Label
        Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
        Friend WithEvents WinPopup1 As WinPopup.WinPopup
        Friend WithEvents Textbox4 As System.Windows.Forms.Label
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
        Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
        Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
        Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
        Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
        Friend WithEvents Label12 As System.Windows.Forms.Label
        Friend WithEvents Borrar4 As System.Windows.Forms.PictureBox
        Friend WithEvents Borrar3 As System.Windows.Forms.PictureBox
        Friend WithEvents Volcar4 As System.Windows.Forms.PictureBox
    End Class
End Namespace
