Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

#Region " Métodos generados por el Diseñador de Windows Forms "

#End Region

End Class
End Namespace
