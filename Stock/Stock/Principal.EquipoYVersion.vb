Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' Whether this PC issues electronic documents: one of its points of issue (DETPC of IpMaquina)
    ''' is for an electronic voucher type (TIPOCOMPROBANTE.ELECTRONICO = 1) of the company.
    ''' </summary>
    Public ReadOnly Property PCElectronico As Boolean
        Get
            Return Val(SentTablas.Consulta.Valor("SELECT COUNT(*) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                                                 "WHERE D.IP = @IP AND D.CODEMPRESA = @EMPRESA AND TC.ELECTRONICO = 1", "@IP", If(IpMaquina, ""), "@EMPRESA", EmpCodigo) & "") > 0
        End Get
    End Property

    ''' <summary>The program's version, as the documents it makes record it (VERSION).</summary>
    Public ReadOnly Property NroVersion As String
        Get
            Return My.Application.Info.Version.ToString
        End Get
    End Property

    ''' <summary>The keys that the number boxes take: NumCadena's digits, backspace, Enter and space.</summary>
    Public ReadOnly Property StringNumero As String
        Get
            Return NumCadena
        End Get
    End Property

End Module
End Namespace
