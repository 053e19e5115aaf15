Namespace pricebook
Partial Class listForm
    Inherits System.Windows.Forms.Form

End Class
End Namespace
