Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' The kitchen's printer, where the table screens (MesaDetalle, MesaDetalleRapida) print what a
    ''' table ordered: the ImpresoraRemota key of ElriVo.xml; empty, none (the screens don't print).
    ''' </summary>
    Public nombreImpresoraRemota As String = ""

    ''' <summary>The session's branch's establishment number (SUCURSAL.NUMESTABLECIMIENTO), which the motel's invoices carry before their point of issue; empty when it has none.</summary>
    Public ReadOnly Property CodigoEstablecimiento As String
        Get
            Dim numero As String = funcion.Descripcion_Tabla("NUMESTABLECIMIENTO", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), CStr(EmpCodigo))
            Return If(numero = "0", "", numero)
        End Get
    End Property

    ''' <summary>The stamp (timbrado) that this machine's tickets print: ElriVo.xml's NroTimbrado, as the other tickets print it.</summary>
    Public ReadOnly Property NroTimbrado_TICKET As String
        Get
            Return If(NroTimbrado, "")
        End Get
    End Property

    ''' <summary>The start of that stamp's validity (DETPC.INICIOVALIDEZTIMBRADO of this machine), dd/mm/yyyy; empty when none.</summary>
    Public ReadOnly Property ValidezTimbrado As String
        Get
            Return funcion.Obtener_Fecha("INICIOVALIDEZTIMBRADO", "DETPC", "CODSUCURSAL = " & CStr(SucCodigo) & " AND NROTIMBRADO = '" & Replace(NroTimbrado_TICKET, "'", "''") & "' AND IP", IpMaquina, CStr(EmpCodigo))
        End Get
    End Property

    ''' <summary>The company's grace minutes of a motel stay (CONFIGURACION.TIEMPOGRACIA), as a stay takes them when it starts; 0 when none.</summary>
    Public ReadOnly Property TIEMPOGRACIA As Integer
        Get
            Return CInt(Val(SentTablas.Consulta.Valor("SELECT ISNULL(MAX(TIEMPOGRACIA), 0) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA", "@EMPRESA", EmpCodigo) & ""))
        End Get
    End Property

End Module
End Namespace
