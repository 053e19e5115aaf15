Namespace Stock
''' <summary>
''' The start and the background of this copy of the purchase screen, as its built copy
''' CompraCOPIAconretencion starts: the colours of ElriVo.xml (written back on closing), then the
''' screen's own Cancelar (emptied, the buttons for browsing, the company's purchases loaded).
''' </summary>
Partial Public Class CompraCOPIA

    Private Sub CompraCOPIA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Colores(Me, TopLeftColor, BottomRightColor, False)
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Cancelar()
    End Sub

    Private Sub CompraCOPIA_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Colores(Me, TopLeftColor, BottomRightColor, True)
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

    Private Sub CompraCOPIA_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

End Class
End Namespace
