' Part of the delivery form: it loads driver data for a key, locks CheckBox1 while TextBox38 holds
' text, and validates the freight price before deriving TextBox42 from it. Option Compare Text
' makes the string comparisons below case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class EntregaMercaderiaRemision
    Inherits System.Windows.Forms.Form

    Private Sub AsignarChofer()
        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        ' TextBox32.Tag must convert to Long, and the lookup also takes EmpCodigo.
        DsMover = Me.sentEntregaMercaderia.BuscaChofer(CLng(TextBox32.Tag), EmpCodigo)
        Me.TextBox33.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CODCHOFER"))
        Me.TextBox33.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NUMCHOFER"))
        Me.Label54.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DESCHOFER"))
        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()
    End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub TextBox38_TextChanged(sender As Object, e As EventArgs) Handles TextBox38.TextChanged
        ' Only acts while cmdGrabar is enabled; whitespace-only text counts as empty after Trim.
        If cmdGrabar.Enabled = True Then
            If TextBox38.Text.Trim <> "" Then
                CheckBox1.Enabled = False
            Else
                CheckBox1.Enabled = True
            End If

        End If
    End Sub

    Private Sub TextBox41_TextChanged(sender As Object, e As EventArgs) Handles TextBox41.TextChanged

    End Sub

    Private Sub TextBox41_Validated(sender As Object, e As EventArgs) Handles TextBox41.Validated
        If Me.cmdGrabar.Enabled = True Then
            ' OrElse skips IsNumeric on empty text; on failure, focus returns to the field.
            If Me.TextBox41.Text = "" OrElse Not IsNumeric(Me.TextBox41.Text) Then
                Mensaje("Debe ingresar el precio de flete")
                Me.TextBox41.Focus()
                Exit Sub
            End If
            ' Divides by 11 and rounds with CInt, e.g. 1000 / 11 = 90.909 gives 91.
            TextBox42.Text = CInt(CDbl(Me.TextBox41.Text) / 11)
        End If

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

End Class
End Namespace
