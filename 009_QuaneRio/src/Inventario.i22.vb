Imports System.Data.SqlClient

Partial Public Class Inventario

    ''' <summary>
    ''' The header of a count migrated from a spreadsheet (Migración de Inventario): a general count
    ''' (TIPOINVENTARIO 1) of the branch, open (ESTADO 0), dated today, in the company's first
    ''' currency, numbered with its own code. Returns the new CODINVENTARIO, 0 on failure.
    ''' </summary>
    Public Function InsertarMigra(ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Long, ByVal codigoComprobante As Long) As Long
        ser.Abrir(sqlc)
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINVENTARIO), 0) + 1 FROM INVENTARIO) " &
                "INSERT INTO INVENTARIO (CODINVENTARIO, CODSUCURSAL, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, NUMINVENTARIO, ESTADO, TIPOINVENTARIO, FECHAINVENTARIO, " &
                "COTIZACION1, COTIZACION2, CODMONEDA, FECGRA) VALUES (@CODIGO, @SUCURSAL, @COMPROBANTE, @USUARIO, @EMPRESA, @CODIGO, 0, 1, CAST(GETDATE() AS DATE), 1, 1, " &
                "(SELECT MONEDA1 FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA), GETDATE()) SELECT @CODIGO"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@SUCURSAL", codigoSucursal)
            cmd.Parameters.AddWithValue("@COMPROBANTE", codigoComprobante)
            cmd.Parameters.AddWithValue("@USUARIO", codigoUsuario)
            cmd.Parameters.AddWithValue("@EMPRESA", codigoEmpresa)
            Return Convert.ToInt64(cmd.ExecuteScalar())
        Catch ex As Exception
            Return 0
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' A line of a migrated count, after the count's last: the product's quantity, average and last
    ''' cost, written as the counts write them ("1.234,5" is 1234.5).
    ''' </summary>
    Public Function InsertarDetalle(ByVal codInventario As Long, ByVal codProducto As Long, ByVal cantidad As String, ByVal costoPromedio As String, ByVal ultimoCosto As String) As Boolean
        ser.Abrir(sqlc)
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = "INSERT INTO INVENTARIODETALLE (CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP, COSTOULTIMO, FECGRA, LINEANUMERO) " &
                "VALUES (@CODPRODUCTO, @CODINVENTARIO, @CANTIDAD, @COSTOPP, @COSTOULTIMO, GETDATE(), " &
                "(SELECT ISNULL(MAX(LINEANUMERO) + 1, 0) FROM INVENTARIODETALLE WHERE CODINVENTARIO = @CODINVENTARIO))"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPRODUCTO", codProducto)
            cmd.Parameters.AddWithValue("@CODINVENTARIO", codInventario)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@COSTOPP", costoPromedio.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@COSTOULTIMO", ultimoCosto.Replace(".", "").Replace(",", "."))
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
