Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' The date a new document starts with (the purchase by group, the debit notes): the day of the
    ''' session's computer, as the other screens fill their dates.
    ''' </summary>
    Public ReadOnly Property Fecha_Factura As String
        Get
            Return Now.ToShortDateString
        End Get
    End Property

    ''' <summary>
    ''' Reads the electronic invoicing settings (CONFIGURACIONDE) of the company of the session again,
    ''' after Configuración DE saves them, so that the next document is sent with them.
    ''' </summary>
    Public Sub CargarConfiguracionesDE()
        FacturacionElectronica.Configuracion.EmpCodigo = CShort(EmpCodigo)
        FacturacionElectronica.Configuracion.config = Nothing
    End Sub

End Module
End Namespace
