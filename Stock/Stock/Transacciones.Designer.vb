Namespace Stock
Partial Class Transacciones
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label9 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents dgDetalle As DataGrid
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents txtFocus As TextBox
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Timer1 As Timer
    Friend WithEvents TextBox4 As Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label12 As Label
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents TxtConta1 As TextConta.TxtConta
End Class
End Namespace
