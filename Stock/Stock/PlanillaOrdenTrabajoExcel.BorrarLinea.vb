Namespace Stock
Partial Public Class PlanillaOrdenTrabajoExcel

    ''' <summary>The delete image takes the line chosen in the grid out, as the advances' sheet does.</summary>
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarLinea()
    End Sub

End Class
End Namespace
