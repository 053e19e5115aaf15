Namespace Stock
Partial Public Class ConfiguracionDE

    ''' <summary>
    ''' The electronic documents take the settings as they now stand: 080 reads CONFIGURACIONDE
    ''' again the next time it asks for them.
    ''' </summary>
    Private Sub CargarConfiguracionesDE()
        FacturacionElectronica.Configuracion.config = Nothing
    End Sub

End Class
End Namespace
