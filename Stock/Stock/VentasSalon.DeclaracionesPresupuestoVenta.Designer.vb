Imports vbWindowsUI
Imports TxtMoneda
Namespace Stock
Partial Class VentasSalon
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents pbEliminarPresupuestoVenta As System.Windows.Forms.PictureBox
    Friend WithEvents pbActualizarPresupuestoVenta As System.Windows.Forms.PictureBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancelarPresupuesto As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarPresupuesto As System.Windows.Forms.Button
    Friend WithEvents dgPresupuestoVenta As System.Windows.Forms.DataGrid
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents PbActualizarPresupuestoVenta1 As System.Windows.Forms.PictureBox
    Friend WithEvents PbEliminarPresupuestoVenta1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label21 As System.Windows.Forms.Label

    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents Label37 As System.Windows.Forms.Label

    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda

End Class
End Namespace
