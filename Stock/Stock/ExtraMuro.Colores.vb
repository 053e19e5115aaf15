Namespace Stock
''' <summary>
''' The outing sheet's start and closing keep its colours in ElriVo.xml, and the colours or size
''' changed repaint it, as its built copies (the preparation screens) do through Pantallas.
''' </summary>
Partial Public Class ExtraMuro

    Private Sub ExtraMuro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Colores(Me, TopLeftColor, BottomRightColor, False)
    End Sub

    Private Sub ExtraMuro_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Colores(Me, TopLeftColor, BottomRightColor, True)
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
End Class
End Namespace
