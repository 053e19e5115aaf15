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

    ''' <summary>
    ''' A count of the branch's inventory opening (APERTURACIERREINVENTARIO, the Vital inventory
    ''' screen): saved as Insertar saves a count, and tied to the opening. Returns the new
    ''' CODINVENTARIO, 0 on failure.
    ''' </summary>
    Public Function Insertar_CIERRE(ByVal codSucursalPertenece As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer,
                                    ByVal codigoComprobante As Integer, ByVal numeroInventario As String, ByVal fechaInventario As String, ByVal estado As String, ByVal cotizacion1 As String,
                                    ByVal cotizacion2 As String, ByVal tipoInventario As Integer, ByVal detalles As DataTable, ByVal Ipmaquina As String, ByVal codApertura As Long) As Long
        Dim codigo As Long = Insertar(codSucursalPertenece, codigoMoneda, codigoUsuario, codigoEmpresa, codigoSucursal, codigoComprobante, numeroInventario, fechaInventario,
                                      estado, cotizacion1, cotizacion2, tipoInventario, detalles, Ipmaquina)
        If codigo > 0 Then
            ser.Abrir(sqlc)
            Try
                cmd.Connection = sqlc
                cmd.Transaction = Nothing
                cmd.CommandText = "UPDATE INVENTARIO SET CODINVENTARIOAPERTURA = @APERTURA WHERE CODINVENTARIO = @CODIGO"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@APERTURA", codApertura)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.ExecuteNonQuery()
            Finally
                cmd.Parameters.Clear()
                ser.Cerrar(sqlc)
            End Try
        End If
        Return codigo
    End Function

    ''' <summary>
    ''' The count that completes a product already counted under the opening: one more count of the
    ''' opening, whose quantities add to the others'.
    ''' </summary>
    Public Function Insertar_CIERRE_Complemento(ByVal codSucursalPertenece As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer,
                                                ByVal codigoComprobante As Integer, ByVal numeroInventario As String, ByVal fechaInventario As String, ByVal estado As String, ByVal cotizacion1 As String,
                                                ByVal cotizacion2 As String, ByVal tipoInventario As Integer, ByVal detalles As DataTable, ByVal Ipmaquina As String, ByVal codApertura As Long) As Long
        Return Insertar_CIERRE(codSucursalPertenece, codigoMoneda, codigoUsuario, codigoEmpresa, codigoSucursal, codigoComprobante, numeroInventario, fechaInventario,
                               estado, cotizacion1, cotizacion2, tipoInventario, detalles, Ipmaquina, codApertura)
    End Function

    ''' <summary>What the counts of the opening hold of the product in the branch: one row, CANTIDAD (0 when none).</summary>
    Public Function VerificarInventario_2(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal codApertura As String) As DataTable
        Dim dt As New DataTable("CANTIDAD")
        ser.Abrir(sqlc)
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = "SELECT ISNULL(SUM(D.CANTIDAD), 0) AS CANTIDAD FROM INVENTARIO I INNER JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = I.CODINVENTARIO " &
                "WHERE D.CODPRODUCTO = @PRODUCTO AND I.CODSUCURSAL = @SUCURSAL AND I.CODINVENTARIOAPERTURA = @APERTURA"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PRODUCTO", codProducto)
            cmd.Parameters.AddWithValue("@SUCURSAL", codSucursal)
            cmd.Parameters.AddWithValue("@APERTURA", Val(codApertura))
            Call New SqlDataAdapter(cmd).Fill(dt)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    ''' <summary>The codes of the company's counts of the branch, as DsRecorrerCodigo lists the company's.</summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = "SELECT CODINVENTARIO FROM INVENTARIO WHERE CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@EMPRESA", codigo_empresa)
            cmd.Parameters.AddWithValue("@SUCURSAL", codigo_sucursal)
            Call New SqlDataAdapter(cmd).Fill(dtCodigo)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

End Class
