Namespace Stock
Partial Class VentasPresupuesto
	Inherits System.Windows.Forms.Form

	Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdAceptar2 As System.Windows.Forms.Button
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
End Class
End Namespace
