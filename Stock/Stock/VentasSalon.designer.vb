Namespace Stock
    Partial Class VentasSalon
        Inherits System.Windows.Forms.Form

        Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
        Friend WithEvents cmdAnterior As System.Windows.Forms.Button
        Friend WithEvents Label28 As System.Windows.Forms.Label
        Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
        Friend WithEvents Label29 As System.Windows.Forms.Label
        Friend WithEvents Label18 As System.Windows.Forms.Label
        Friend WithEvents Label17 As System.Windows.Forms.Label
        Friend WithEvents Label16 As System.Windows.Forms.Label
        Friend WithEvents Label15 As System.Windows.Forms.Label
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents Label30 As System.Windows.Forms.Label
        Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
        Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
        Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
        Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
        Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
        Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
        Friend WithEvents Label31 As System.Windows.Forms.Label
        Friend WithEvents Label32 As System.Windows.Forms.Label
        Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
        Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
        Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
        Friend WithEvents Label34 As System.Windows.Forms.Label
        Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
        Friend WithEvents Label5 As System.Windows.Forms.Label
        Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
        Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
        Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
        Friend WithEvents btCancelar As System.Windows.Forms.Button
        Friend WithEvents btAceptar As System.Windows.Forms.Button
        Friend WithEvents Label27 As System.Windows.Forms.Label
        Friend WithEvents Label26 As System.Windows.Forms.Label
        Friend WithEvents Label25 As System.Windows.Forms.Label
        Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
        Friend WithEvents Label24 As System.Windows.Forms.Label
        Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
        Friend WithEvents Label23 As System.Windows.Forms.Label
        Friend WithEvents Label22 As System.Windows.Forms.Label
        Friend WithEvents textfocus2 As System.Windows.Forms.TextBox
        Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
        Friend WithEvents Label35 As System.Windows.Forms.Label
        Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
        Friend WithEvents Fecha1 As Fecha.Fecha
        Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
        Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
        Friend WithEvents WinPopup1 As WinPopup.WinPopup
    End Class
End Namespace
