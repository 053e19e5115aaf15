Namespace Stock
''' <summary>
''' The authorization of a change (the commission's day limit, a sale under stock): another user's
''' name and password, as AccesoAutorizado checks them. Its callers read the authorizing user's code
''' from the password box's Tag, which the dialog sets on close.
''' </summary>
Public Class AccesoModificar
    Inherits AccesoAutorizado

    Private Sub AccesoModificar_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        TextBox2.Tag = TextBox1.Tag
    End Sub
End Class
End Namespace
