Namespace Stock
Partial Public Class ClienteMostrador

    ''' <summary>
    ''' The customer's number box (txtNumCliente) under the name that the screens opening this
    ''' dialog use, as its other versions (ClienteMostradorFE) name it.
    ''' </summary>
    Public ReadOnly Property TextBox2 As TextBox
        Get
            Return txtNumCliente
        End Get
    End Property

    ''' <summary>The customer's surname box (txtApellido) under the name that those screens use.</summary>
    Public ReadOnly Property TextBox4 As TextBox
        Get
            Return txtApellido
        End Get
    End Property

End Class
End Namespace
