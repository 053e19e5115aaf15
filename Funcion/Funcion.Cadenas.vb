''' <summary>
''' The text helpers reached through Funcion: 031's Form1 writes Funcion.Cadenas.Reemplazar where its
''' field funcion, never set, hides the Funcion namespace. Being Shared, the field is not read.
''' </summary>
Partial Public Class Funcion

    Public Shared ReadOnly Property Cadenas As New Cadenas

End Class
