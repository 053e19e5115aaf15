Namespace stock
Partial Class Reparto
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label17 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents picturebox2 As PictureBox
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdModificar As Button
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdAnterior As Button
    Friend WithEvents cmdSiguiente As Button
    Friend WithEvents cmdUltimo As Button
    Friend WithEvents Label24 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Label42 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents Label41 As Label
    Protected Friend WithEvents Label48 As Label
    Friend WithEvents Nuevo2 As PictureBox
End Class
End Namespace
