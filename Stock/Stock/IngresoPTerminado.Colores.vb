Namespace stock
Partial Public Class IngresoPTerminado

    ''' <summary>The pickers' colour names, which Closing writes back to ElriVo.xml, kept as the other screens keep them.</summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

End Class
End Namespace
