Imports System.Globalization

''' <summary>
''' The automatic transfers of a replenishment (Orden de Compra por Reposición): the branches that
''' asked for products (ORDENREPOSICIONDETSUCURSAL) each get a transfer from the branch that buys.
''' </summary>
Partial Public Class Transferencias

    ''' <summary>The branches with products still to send (SALDO above 0) in the replenishment.</summary>
    Public Function DsReposicionSucursales(ByVal codReposicion As Long) As DataTable
        Return funcion.Tabla_Parametros("SELECT DISTINCT RDS.CODSUCURSAL FROM ORDENREPOSICIONDETSUCURSAL RDS WHERE RDS.CODREPOSICION = @REPOSICION AND ISNULL(RDS.SALDO, 0) > 0 " &
                                        "ORDER BY RDS.CODSUCURSAL", "@REPOSICION", codReposicion)
    End Function

    ''' <summary>
    ''' The lines to send: each branch's product with the quantity still to send and the product's
    ''' last and average cost, as Insertar takes them (Codproducto, Cantidad, CostoUltimo, CostoPromedio).
    ''' </summary>
    Public Function DsReposicionSucDetalle(ByVal codReposicion As Long) As DataTable
        Return funcion.Tabla_Parametros("SELECT RDS.CODSUCURSAL, RDS.CODPRODUCTO AS Codproducto, RDS.SALDO AS Cantidad, ISNULL(P.ULTIMOCOSTO, 0) AS CostoUltimo, " &
                                        "ISNULL(P.COSTOPP, 0) AS CostoPromedio FROM ORDENREPOSICIONDETSUCURSAL RDS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = RDS.CODPRODUCTO " &
                                        "WHERE RDS.CODREPOSICION = @REPOSICION AND ISNULL(RDS.SALDO, 0) > 0 ORDER BY RDS.CODSUCURSAL, RDS.CODPRODUCTO", "@REPOSICION", codReposicion)
    End Function

    ''' <summary>
    ''' A transfer (as Insertar saves it, of the voucher kind given) from the buying branch to each
    ''' branch of sucursales with its lines of the replenishment, each tied to the replenishment
    ''' (TRANFERENCIA.CODREPOSICION); what is sent leaves the branch's balance. The last transfer's
    ''' code, 0 when one was not saved. The supplier is the order's, which the transfers don't keep.
    ''' </summary>
    Public Function InsertarTransferenciaAutRep(ByVal sucursalOrigen As Long, ByVal codReposicion As Long, ByVal tipoComprobante As Long, ByVal fecha As String, ByVal codMoneda As Long,
                                                ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal sucursales As DataTable,
                                                ByVal ip As String, ByVal importe As String, ByVal observacion As String, ByVal codProveedor As Long, ByVal nroTimbrado As String) As Long
        Dim lineas As DataTable = DsReposicionSucDetalle(codReposicion)
        Dim pais As New CultureInfo("es-PY")
        Dim codigo As Long = 0
        For Each sucursal As DataRow In sucursales.Rows
            Dim detalles As New DataTable
            For Each columna As String In {"Codproducto", "Cantidad", "CostoUltimo", "CostoPromedio"}
                detalles.Columns.Add(columna, GetType(String))
            Next
            For Each linea As DataRow In lineas.Select("CODSUCURSAL = " & CLng(sucursal("CODSUCURSAL")))
                ' Insertar reads the amounts as the screens type them (es-PY: comma decimals).
                detalles.Rows.Add(CStr(linea("Codproducto")), CDec(linea("Cantidad")).ToString(pais), CDec(linea("CostoUltimo")).ToString(pais), CDec(linea("CostoPromedio")).ToString(pais))
            Next
            If detalles.Rows.Count = 0 Then Continue For
            codigo = Insertar(sucursalOrigen, CLng(sucursal("CODSUCURSAL")), tipoComprobante, "", fecha, codMoneda, cotizacion1, cotizacion2, codEmpresa, codUsuario, detalles, ip,
                              importe, observacion, "", "", "", "", "", "", "", "")
            If codigo = 0 Then Return 0
            funcion.EjecutarConParametros("UPDATE TRANFERENCIA SET CODREPOSICION = @REPOSICION WHERE CODTRANSFERENCIA = @TRANSFERENCIA " &
                                     "UPDATE ORDENREPOSICIONDETSUCURSAL SET SALDO = 0 WHERE CODREPOSICION = @REPOSICION AND CODSUCURSAL = @SUCURSAL",
                                     "@REPOSICION", codReposicion, "@TRANSFERENCIA", codigo, "@SUCURSAL", CLng(sucursal("CODSUCURSAL")))
        Next
        Return codigo
    End Function

End Class
