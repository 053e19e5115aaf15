' Keeps two checkboxes mutually exclusive, so checking one clears the other, and releases the
' form's designer components when the form is disposed.
Namespace pricebook
Partial Public Class priceform
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            ' Clearing RmPriceCk raises its own handler, which does nothing when unchecked, so the
            ' two handlers never loop; both boxes may still end up unchecked.
            RmPriceCk.Checked = False
        End If
    End Sub

    Private Sub RmPriceCk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RmPriceCk.CheckedChanged
        If RmPriceCk.Checked Then
            CheckBox1.Checked = False
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
