Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form
#Region "DECLARACIONES"
#End Region
End Class
End Namespace
