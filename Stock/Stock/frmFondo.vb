Namespace stock
''' <summary>
''' All content lives in the designer part: one borderless form showing a picture.
''' </summary>
Partial Public Class frmFondo

End Class
End Namespace
