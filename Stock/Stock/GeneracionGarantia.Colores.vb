Namespace Stock
''' <summary>The colours of the background changed repaint the screen, as its built copies do.</summary>
Partial Public Class GeneracionGarantia

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
    End Sub
End Class
End Namespace
