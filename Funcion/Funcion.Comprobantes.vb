Partial Public Class Funcion

    ''' <summary>Whether the voucher type is an electronic document (TIPOCOMPROBANTE.ELECTRONICO = 1), as the manual sale screen asks before sending its invoice.</summary>
    Public Function esElectronico(ByVal codComprobante As Long) As Boolean
        Dim tipo As DataTable = Tabla_Parametros("SELECT ISNULL(ELECTRONICO, 0) FROM TIPOCOMPROBANTE WHERE CODCOMPROBANTE = @COMPROBANTE", "@COMPROBANTE", codComprobante)
        Return tipo.Rows.Count > 0 AndAlso CInt(tipo.Rows(0)(0)) = 1
    End Function

    ''' <summary>The voucher type's code as TIPOCOMPROBANTE holds it (0 for a type it does not hold), by which a voucher's printer is found.</summary>
    Public Function codcomprobante(ByVal codigo As Integer) As Long
        Dim tipo As DataTable = Tabla_Parametros("SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE CODCOMPROBANTE = @COMPROBANTE", "@COMPROBANTE", codigo)
        Return If(tipo.Rows.Count = 0, 0L, CLng(tipo.Rows(0)(0)))
    End Function

End Class
