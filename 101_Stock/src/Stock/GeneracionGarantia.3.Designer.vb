Namespace Stock
Partial Class GeneracionGarantia
    Inherits System.Windows.Forms.Form

End Class
End Namespace
