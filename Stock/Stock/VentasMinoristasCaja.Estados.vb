Namespace Stock
Partial Class VentasMinoristasCaja

    ''' <summary>The state of the instalments' entry (EstadoDetalle2): a new instalment (0); 2 is the one being changed.</summary>
    Private Enum SENTECIA
        Ingreso = 0
    End Enum

End Class
End Namespace
