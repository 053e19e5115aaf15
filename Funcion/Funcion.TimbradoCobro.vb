''' <summary>
''' The timbrado of a collection branch (SUCURSAL_COB) for a voucher type: the point of issue of the
''' branch that the collection branch is linked to (DETPC), with its range (RANGO1, RANGO2), number,
''' validity (InicioValidezTimbrado, HASTAVALIDEZ), series, the last number used (Ultimo), the
''' machine (IP), the branch's number and the printer (NOMIMPRESORA). No row when the branch has
''' no point of issue for that voucher type.
''' </summary>
Partial Public Class Funcion

    Public Function getDatosTimbrado(ByVal codSucursalCob As Long, ByVal codComprobante As Long) As DataTable
        Return Tabla_Parametros("SELECT TOP 1 D.RANGO1, D.RANGO2, ISNULL(D.NROTIMBRADO, '') AS NROTIMBRADO, ISNULL(CONVERT(VARCHAR(10), D.VALIDEZ, 103), '') AS HASTAVALIDEZ, " &
                                "ISNULL(D.SERIE, '') AS SERIE, ISNULL(CONVERT(VARCHAR(10), D.INICIOVALIDEZTIMBRADO, 103), '') AS InicioValidezTimbrado, D.IP, " &
                                "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, ISNULL(D.ULTIMO, 0) AS Ultimo, ISNULL(D.IMPRESORA, '') AS NOMIMPRESORA " &
                                "FROM SUCURSAL_COB SC INNER JOIN DETPC D ON D.CODSUCURSAL = SC.CODSUCURSAL INNER JOIN SUCURSAL S ON S.CODSUCURSAL = SC.CODSUCURSAL " &
                                "WHERE SC.CODSUCURSALCOB = @COBRO AND D.CODCOMPROBANTE = @COMPROBANTE ORDER BY D.IP",
                                "@COBRO", codSucursalCob, "@COMPROBANTE", codComprobante)
    End Function

End Class
