Namespace Stock
Partial Class Debitos2
    Inherits System.Windows.Forms.Form

End Class
End Namespace
