Namespace Stock
Partial Class StockValorizadoCompras
    Inherits MetroFramework.Forms.MetroForm

    Private i As Integer
    Private condicion As String
    Private condicionSucursal As String
    Private orden As String
    Private canDecimales As Integer
    Private Color1 As String
    Private Color2 As String
    Friend WithEvents CustomControl11 As MetroFormCustomControls.CustomControl1
    Friend WithEvents txtFechaCompraDesde As Fecha.Fecha
    Friend WithEvents CustomControl12 As MetroFormCustomControls.CustomControl1
    Friend WithEvents txtFechaCompraHasta As Fecha.Fecha
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCostoUltimo As System.Windows.Forms.RadioButton
    Friend WithEvents rbCostoPP As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label39 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label19 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label17 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label16 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label15 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label14 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label13 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label12 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label11 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label10 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label9 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label8 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label7 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label6 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label5 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As MetroFormCustomControls.CustomControl1
    Friend WithEvents ColorPicker3 As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents ColorPicker1 As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdMostrar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdLimpiar As MetroFormCustomControls.CustomButton
    Friend WithEvents Label4 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label2 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label20 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label18 As MetroFormCustomControls.CustomControl1
    Friend WithEvents FlatCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label21 As MetroFormCustomControls.CustomControl1
    Friend WithEvents FlatCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents FlatCheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label23 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label25 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label27 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label28 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label29 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TxtConta1 As TxtConta.TxtConta
    Friend WithEvents TxtConta2 As TxtConta.TxtConta
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label31 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label32 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label33 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label34 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label35 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label36 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label37 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label40 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label42 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label43 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label44 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label45 As MetroFormCustomControls.CustomControl1
    Friend WithEvents FlatComboBox3 As vbWindowsUI.FlatComboBox
End Class
End Namespace
