' Event handlers for the RevertirEstadistico form: one selects a focused text box's contents, one
' clears the Desde and Hasta text boxes, their Tag values and their description labels, and one
' asks for Yes/No confirmation before calling GenerarEstadistico.
Namespace Stock
Partial Public Class RevertirEstadistico
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtNumSucursalDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSucursalHasta As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalDesde As System.Windows.Forms.Label

    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' CType throws InvalidCastException if the sender is not a TextBox, so attach this handler
        ' only to text boxes.
        Dim ctrl As TextBox = CType(sender, TextBox)

        ' Empty text is skipped, since there is nothing to select.
        If ctrl.Text.Length > 0 Then

            ctrl.SelectAll()

        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        txtNumSucursalDesde.Text = ""
        txtNumSucursalHasta.Text = ""
        ' Tag is reset to 0 along with the text, so both text boxes are fully cleared.
        txtNumSucursalDesde.Tag = 0
        txtNumSucursalHasta.Tag = 0
        lblDescripSucursalDesde.Text = ""
        lblDescripSucursalHasta.Text = ""
        txtNumSucursalDesde.Focus()
    End Sub

    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only a Yes answer calls GenerarEstadistico; No returns without changing anything.
        If MsgBox("Desea revertir el estadistico?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            GenerarEstadistico()
        End If
    End Sub

    Private Sub txtNumSucursalDesde_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtNumSucursalHasta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblDescripSucursalHasta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
End Namespace
