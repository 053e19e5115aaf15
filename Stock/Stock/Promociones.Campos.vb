Namespace Stock
Partial Public Class Promociones

    ''' <summary>The colours' names that Configuraciones saves for the form.</summary>
    Dim color1, color2 As String

    ''' <summary>The code of the promotion picked in the grid (its hidden Codpromocion column), for Modificar and EliminarPROMOCIONES; it is not shown.</summary>
    Friend TextBox7 As New TextBox
    ''' <summary>The subcategory's caption that texto() names; the designer places no such label.</summary>
    Friend Label27 As New Label

End Class
End Namespace
