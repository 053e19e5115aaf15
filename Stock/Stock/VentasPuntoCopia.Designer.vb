Namespace stock
Partial Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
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
End Class
End Namespace
