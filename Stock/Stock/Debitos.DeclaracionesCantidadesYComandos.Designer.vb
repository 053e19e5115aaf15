Namespace Stock
Partial Class Debitos
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda55 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda56 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda57 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda58 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda59 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda60 As TxtMoneda.TxtMoneda
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda46 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda47 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda48 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda49 As TxtMoneda.TxtMoneda
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda50 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda51 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda52 As TxtMoneda.TxtMoneda
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda63 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda64 As TxtMoneda.TxtMoneda
End Class
End Namespace
