Namespace stock
''' <summary>
''' The background's colour pickers of the purchase screen Compras, as its sibling screens handle
''' them: the colours' names kept for the closing, which writes them to ElriVo.xml, and repainted
''' on a change and on a resize.
''' </summary>
Partial Public Class Compras

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

    Private Sub Compras_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

End Class
End Namespace
