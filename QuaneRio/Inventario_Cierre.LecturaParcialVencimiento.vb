' Reads the open inventories of type 0 for one company and branch from SQL Server and hands each
' result back as a live SqlDataReader. Both functions open a connection through BD.ABD and keep
' the connection, command and reader in ser, cnn, cmd and dr. They then execute a query whose rows
' the caller reads.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports BD.ADatos
Partial Public Class Inventario_Cierre

    Public Function LeerInventarioParcial_Vencimiento(ByVal codigo_empresa As Long, _
                                            ByVal codigo_sucursal As Integer, ByVal DesdeFlia As String, ByVal HastaFlia As String, ByVal DesdeLinea As String, ByVal HastaLinea As String _
                                            , ByVal DesdeTipo As String, ByVal HastaTipo As String) As SqlClient.SqlDataReader
        ' The connection is not closed here because the returned reader can only be read while it
        ' stays open.
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        ' Totals open type-0 inventory details per product, expiry date and lot, for products
        ' flagged MANEJAVENC = 1. For example, two detail rows for one product with the same date
        ' and lot, quantities 3 and 5, give one row with CANTIDAD 8 and the larger of their costs,
        ' with a null cost counted as 0. Style 103 renders the date as dd/mm/yyyy, and a null date
        ' or lot becomes ''. Rows come largest quantity first.
        sql = "select SUM(ID.cantidad) AS CANTIDAD, MAX(isnull(ID.costopp,0)) as costopromedio, MAX(ID.CODPRODUCTO) AS CODPRODUCTO, ISNULL(CONVERT(VARCHAR(10),ID.FECHAVCTO,103),'') AS FECHAVCTO, ISNULL(ID.LOTE,'') AS LOTE from INVENTARIODETALLE ID, INVENTARIO I, PRODUCTOS P " &
                  "where ID.CODINVENTARIO = I.CODINVENTARIO AND  I.TIPOINVENTARIO = 0 AND I.ESTADO = 0 and id.CODPRODUCTO = p.CODPRODUCTO " &
                  "AND I.CODSUCURSAL = @codigo_sucursal AND I.CODEMPRESA = @codigo_empresa" &
                  " AND P.MANEJAVENC = 1 /*and p.CODfamilia BETWEEN @DesdeFlia AND @HastaFlia and p.CODLINEA BETWEEN @DesdeLinea AND @HastaLinea and p.CODRUBRO BETWEEN @DesdeTipo AND @HastaTipo" & _
                  "*/ GROUP BY ID.CODPRODUCTO, ID.FECHAVCTO, ID.LOTE" & _
                  " /*ORDER BY ID.CODPRODUCTO*/" & _
                  " /*UNION select 0 as cantidad,CASE ISNULL(P.COSTOPP, 0) WHEN 0 THEN P.ULTIMOCOSTO ELSE P.COSTOPP END" &
                  "  AS COSTOPPROMEDIO, P.CODPRODUCTO AS CODPRODUCTO" &
                  " FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO and ps.codproducto not in (select codproducto from INVENTARIODETALLE ID,INVENTARIO I " &
                  "WHERE  I.CODINVENTARIO = ID.CODINVENTARIO and I.ESTADO <> 1 AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = @codigo_sucursal AND I.CODEMPRESA =@codigo_empresa" & _
                  ") WHERE PS.CODSUCURSAL = @codigo_sucursal AND P.CODEMPRESA = @codigo_empresa AND P.codfamilia BETWEEN @DesdeFlia AND @HastaFlia AND P.CODLINEA BETWEEN @DesdeLinea AND @HastaLinea AND P.CODRUBRO BETWEEN @DesdeTipo AND @HastaTipo" & _
                  "*/ORDER BY cantidad desc"
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codigo_sucursal", codigo_sucursal)
            cmd.Parameters.AddWithValue("@codigo_empresa", codigo_empresa)
            dr = cmd.ExecuteReader
            Return dr
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Lists the codes of the same open type-0 inventories whose detail lines
    ''' LeerInventarioParcial_Vencimiento totals.
    ''' </summary>
    Public Function LeerInventarioParcialCabecera(ByVal codigo_empresa As Long, _
                                    ByVal codigo_sucursal As Integer) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "select I.codInventario from INVENTARIO I" &
                  " where I.TIPOINVENTARIO = 0 AND I.ESTADO = 0 AND I.CODSUCURSAL = @codigo_sucursal" &
                  " AND I.CODEMPRESA = @codigo_empresa "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codigo_sucursal", codigo_sucursal)
            cmd.Parameters.AddWithValue("@codigo_empresa", codigo_empresa)
            dr = cmd.ExecuteReader
            Return dr
        Finally

        End Try
    End Function


End Class
