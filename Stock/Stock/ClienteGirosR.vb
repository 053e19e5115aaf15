Namespace Stock
''' <summary>
''' The sender's data of a money transfer (its remittance number, document, name and address in
''' TextBox2, TextBox4, TextBox6 and TextBox5): the beneficiary's dialog, ClienteGiros, under the
''' sender's title.
''' </summary>
Public Class ClienteGirosR
    Inherits ClienteGiros

    Public Sub New()
        MyBase.New()
        Text = "Datos del Remitente "
        Label2.Text = "NOMBRE Y APELLIDO DEL REMITENTE"
    End Sub

End Class
End Namespace
