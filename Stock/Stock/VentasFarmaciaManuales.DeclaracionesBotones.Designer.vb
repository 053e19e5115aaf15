Namespace Stock
Partial Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label48 As Label
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label49 As Label
    Friend WithEvents Label50 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Label52 As Label
    Friend WithEvents lblPedido As Label
    Friend WithEvents lblDescripSuc As Label
    Friend WithEvents txtNumSucursal As TextBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Label53 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label54 As Label
    Friend WithEvents TextBox27 As TextBox
    Friend WithEvents Label55 As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents TextBox28 As TextBox
    Friend WithEvents Label58 As Label
    Friend WithEvents Label59 As Label
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdModificar As Button
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdAnular As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdImprimir As Button
    Friend WithEvents cmdImpBorrador As Button
    Friend WithEvents cmdPedido As Button
    Friend WithEvents ConsultaPro As Button
    Friend WithEvents ConsultaCli As Button
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents Copiar2 As PictureBox
    Friend WithEvents Copiar1 As PictureBox
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Zoom2 As PictureBox
    Friend WithEvents Zoom1 As PictureBox
    Friend WithEvents Nuevo1 As PictureBox
    Friend WithEvents Nuevo2 As PictureBox
End Class
End Namespace
