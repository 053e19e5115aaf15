Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' The branch's part of the voucher number (ElriVo.xml's SucursalTimbrado) under the name the
    ''' counter sales screens read it by.
    ''' </summary>
    Public ReadOnly Property CodSucursalTimbrado As String
        Get
            Return If(SucursalTimbrado, "")
        End Get
    End Property

    ''' <summary>
    ''' The counter sales' settings (ElriVo.xml's Usuario keys of these names): the branch number a
    ''' counter sale starts on; the branch, customer type and amount from which a customer's
    ''' purchases take that type's prices ("0" while none is set).
    ''' </summary>
    Public codSucursalMinorista As String = "", SucDescuento As String = "0", TipoCliDescuento As String = "0", LimiteDescuento As String = "0"

End Module
End Namespace
