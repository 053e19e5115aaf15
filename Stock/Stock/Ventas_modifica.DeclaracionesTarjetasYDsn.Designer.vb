Namespace Stock
Partial Class Ventas_modifica
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

    Friend WithEvents cmdAceptarTarjeta As Button
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label63 As Label
    Friend WithEvents Label64 As Label
    Friend WithEvents dgtarjetas As DataGrid
    Friend WithEvents Panel5 As Panel
    Friend WithEvents dgTpy As DataGrid
    Friend WithEvents Button1 As Button
    Friend WithEvents Panel6 As Panel
    Friend WithEvents cmdMostrarDetalles As Button
    Friend WithEvents cmdSalirRango As Button
    Friend WithEvents dgRangosGenerados As DataGrid
    Friend WithEvents Panel7 As Panel
    Friend WithEvents cmdAceptarTpy As Button
    Friend WithEvents dgRangoTpy As DataGrid
    Friend WithEvents cmdMostrarSimcard As Button
    Friend WithEvents CmdMostrarESN As Button
    Friend WithEvents cmdMostrarTPY As Button
    Friend WithEvents Panel8 As Panel
    Friend WithEvents pbEliminarDsn As PictureBox
    Friend WithEvents pbAgregarDsn As PictureBox
    Friend WithEvents Label65 As Label
    Friend WithEvents Button5 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Label66 As Label
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents dgDsn As DataGrid
    Friend WithEvents Panel9 As Panel
    Friend WithEvents pbEliminarSimcard As PictureBox
    Friend WithEvents pbAgregarSimcard As PictureBox
    Friend WithEvents Label67 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Label68 As Label
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents dgSimcard As DataGrid
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Label69 As Label
    Friend WithEvents TextBox34 As TextBox
    Friend WithEvents pbEliminarEsn As PictureBox
    Friend WithEvents cmdcancelaresn As Button
    Friend WithEvents cmdaceptaresn As Button
    Friend WithEvents dgEsn As DataGrid
    Friend WithEvents Label70 As Label
    Friend WithEvents TextBox35 As TextBox
    Friend WithEvents Label71 As Label
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents MostrarTpy As ContextMenu
    Friend WithEvents MenuItem1 As MenuItem
#End Region


End Class
End Namespace
