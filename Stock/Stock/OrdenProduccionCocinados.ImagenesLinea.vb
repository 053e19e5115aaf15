Namespace Stock
Partial Public Class OrdenProduccionCocinados

    ''' <summary>The add and delete images of the line show their second image while the pointer is over them, as the copies' do.</summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarProductos()
    End Sub

    ''' <summary>Takes the order's product (its one line) and its raw materials out, as the derivatives' order does.</summary>
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        If dtProductos.Rows.Count = 0 OrElse MsgBox("¿Desea eliminar este detalle?", vbYesNo + vbQuestion, "Orden de Producción") <> vbYes Then Exit Sub
        dtProductos.Rows.Clear()
        dtMateriaPrima.Rows.Clear()
        TxtMoneda9.Text = ""
        estadoDetalle = 0
        AgregarNuevosProductos()
    End Sub

End Class
End Namespace
