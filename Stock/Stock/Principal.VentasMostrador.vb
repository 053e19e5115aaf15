Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' The counter sales' voucher types (ElriVo.xml's Usuario keys compminorista and compmayorista, the
    ''' TIPOCOMPROBANTE.NUMTIPOCOMPRO a new sale starts with): the ticket (AUI) of the counter, as
    ''' VentasMinoristas2 starts, and the invoice (FAC) of the wholesale counter while none is set.
    ''' </summary>
    Public compminorista As String = "AUI", compmayorista As String = "FAC"

    ''' <summary>
    ''' The sales' search (ElriVo.xml's DiasBuscador and TopBuscador): the days back that it lists
    ''' and the rows it shows at most.
    ''' </summary>
    Public DIASBUSCADOR As String = "30", TOPBUSCADOR As String = "100"

    ''' <summary>The keys that the customer's RUC box takes: the digits and the dash, Enter, Backspace, and + (new customer) and * (search).</summary>
    Public Const StringCadena_RUC As String = "0123456789-+*" & vbCr & vbBack

    ''' <summary>
    ''' The debit that a gift card sold on a counter sale is paid to (the card's row keeps them):
    ''' no screen sets them, so none (0 and empty).
    ''' </summary>
    Public CODTIPODEBITO, CODTIPOCHEQUE, CODBANCO, CODUBICACION As Long
    Public NUMCUENTA As String = "", NOMBREBENE As String = ""

    ''' <summary>The customer's identification types (TIPOIDENTIFICACION.CODIDENTIFICACION) that the counter screens tell apart.</summary>
    Public Enum Tipo_Identificacion
        CedulaParaguaya = 1
    End Enum

End Module
End Namespace
