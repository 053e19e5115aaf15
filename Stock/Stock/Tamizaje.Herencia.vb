Namespace Stock
Partial Public Class Tamizaje
    Inherits Form

End Class
End Namespace
