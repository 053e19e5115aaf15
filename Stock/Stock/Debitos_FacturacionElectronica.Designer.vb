Namespace Stock
Partial Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox46 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda51 As TxtMoneda.TxtMoneda
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents lblDescripSuc As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtNumSucursal As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label31 As Label
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label53 As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents Label58 As Label
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents TxtMoneda197 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda198 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda199 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda200 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda201 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda202 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda203 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda204 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda189 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda190 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda191 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda192 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda193 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda194 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda195 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda196 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda153 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda183 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda184 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda185 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda186 As TxtMoneda.TxtMoneda


End Class
End Namespace
