Namespace Stock
Partial Module Pantallas

    ''' <summary>
    ''' The frame of six lines (the form's labels Linea1 to Linea6) that the detail screens draw
    ''' around the box that has the focus, as their MoverLinea draws it: shown when mostrar, hidden
    ''' when the box is left.
    ''' </summary>
    Public Sub Marco(ByVal formulario As Form, ByVal a As Control, ByVal mostrar As Boolean)
        Dim lineas(5) As Control
        For i As Integer = 0 To 5
            lineas(i) = formulario.Controls.Find("Linea" & (i + 1), True)(0)
            lineas(i).BringToFront()
            lineas(i).Visible = mostrar
        Next
        lineas(0).SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        lineas(1).SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        lineas(2).SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        lineas(3).SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        lineas(4).SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        lineas(5).SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

End Module
End Namespace
