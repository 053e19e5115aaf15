Namespace Stock
Partial Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents VolcarEnvase1 As System.Windows.Forms.PictureBox
    Friend WithEvents BorrarEnvase1 As System.Windows.Forms.PictureBox
    Friend WithEvents VolcarEnvase2 As System.Windows.Forms.PictureBox
    Friend WithEvents BorrarEnvase2 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelarEnvase As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarEnvase As System.Windows.Forms.Button
    Friend WithEvents dgEnvase As System.Windows.Forms.DataGrid
    Friend WithEvents Label42 As System.Windows.Forms.Label
End Class
End Namespace
