Namespace Stock
Partial Public Class FrmOrdenfabricacion222
    Inherits System.Windows.Forms.Form

End Class
End Namespace
