Namespace Stock
''' <summary>
''' This class is empty; its designer part only sets the caption.
''' </summary>
Partial Public Class Form4

End Class
End Namespace
