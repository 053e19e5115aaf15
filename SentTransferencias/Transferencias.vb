Imports System.Data.SqlClient
Imports System.Globalization
Public Class Transferencias
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    Private sqlc As New SqlConnection
    Private cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim costo_promedio As String
    Dim cantidad As String
    Dim costo As String
    Dim poriva, ultimocosto As String
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtDetalle As New DataTable("DETALLE")

    Public Function Insertar(ByVal SucursalOrigen As Int64, _
                             ByVal SucursalDestino As Int64, _
                             ByVal TipoComprobante As Int64, _
                             ByVal NumeroComprobante As String, _
                             ByVal Fecha As String, _
                             ByVal CodMoneda As Int64, _
                             ByVal Cotizacion1 As String, _
                             ByVal Cotizacion2 As String, _
                             ByVal CodEmpresa As Int64, _
                             ByVal CodUsuario As Int64, _
                             ByVal detalles As DataTable, _
                             ByVal ip As String, _
                             ByVal importe As String, _
                             ByVal Observacion As String, _
                             ByVal tipoRemision As String, _
                             ByVal codresponsablecosto As String, _
                             ByVal codresponsableremision As String, _
                             ByVal codcondicionnegociacion As String, _
                             ByVal codVehiculo As String, _
                             ByVal kmsRecorridos As String, _
                             ByVal IpMaquina As String, _
                             ByVal NroTimbrado As String) As Int64
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        If tipoRemision = "" Then tipoRemision = "Null"
        If codresponsablecosto = "" Then codresponsablecosto = "Null"
        If codresponsableremision = "" Then codresponsableremision = "Null"
        If codcondicionnegociacion = "" Then codcondicionnegociacion = "Null"
        If codVehiculo = "" Then codVehiculo = "Null"
        If kmsRecorridos = "" Then kmsRecorridos = "Null"

        Dim cod_transferencia As Int64
        Dim numero As String
        Try
            Dim tinsert_fecha_impresion As String = NroTimbrado
            Dim tinsert_ip_imp As String = IpMaquina
            sql = ""
            sql = "DECLARE @EXISTE INTEGER, " &
              "@CONDICION INTEGER, " &
              "@NUMEROCOMPROBANTE VARCHAR(255), " &
              "@NUMORDEN INTEGER, " &
              "@CODIGO AS NUMERIC(18)," &
              "@NUMSUCURSAL VARCHAR(155)," &
              "@NROTIMBRADO VARCHAR(155)" &
              "SET @CODIGO = (SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) + 1 FROM TRANFERENCIA WITH (UPDLOCK, HOLDLOCK)) " &
              "SET @CONDICION = 10 " &
              "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & CodEmpresa & " AND D.CODSUCURSAL = " & SucursalOrigen & " AND D.IP = @P_IP AND D.CODCOMPROBANTE = " & TipoComprobante & ") " &
              "SET @NROTIMBRADO = @P_NROTIMBRADO " &
              "SET @NUMSUCURSAL = @P_IPMAQUINA " &
              "WHILE @CONDICION = 10 " &
              "	BEGIN" &
              "        SET @NUMEROCOMPROBANTE = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN)	" &
              "	SELECT @EXISTE=ISNULL(MAX(CODTRANSFERENCIA),0) FROM TRANFERENCIA" &
              "        WHERE NUMTRANSFERENCIA = @NUMEROCOMPROBANTE AND CODCOMPROBANTE = " & TipoComprobante & " AND CODSUCURSAL = " & SucursalOrigen & " 		" &
              "IF @EXISTE = 0 " &
              "			BEGIN " &
              "				SET @CONDICION=20 " &
              "			END " &
              "		ELSE " &
              "			BEGIN " &
              "				SET @NUMORDEN=@NUMORDEN + 1 " &
              "			END " &
              "		END " &
              "INSERT INTO TRANFERENCIA(CODTRANSFERENCIA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, NUMTRANSFERENCIA, FECHATRANSFERENCIA, SUCURSALDESTINO, COTIZACION1, COTIZACION2, FECGRA, CODCOMPROBANTE, CODMONEDA, OBSERVACION, CODVEHICULO, KM_RECORRIDOS, CODMOTIVOREMISION, CODRESPONSABLECOSTO, CODRESPONSABLEREMISION, CODCONDICIONNEGOCIACION) " &
              "VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalOrigen & ", @NUMEROCOMPROBANTE , @P_FECHA, " & SucursalDestino & ", " & NumeroSql(Cotizacion1) & ", " & NumeroSql(Cotizacion2) & ",GETDATE(), " & TipoComprobante & ", " & CodMoneda & ", @P_OBSERVACION,@P_VEHICULO, @P_KMS, @P_MOTIVO, @P_RESPCOSTO, @P_RESPREMISION, @P_CONDICION) " &
              " UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @P_IP AND CODEMPRESA = " & CodEmpresa & " AND CODSUCURSAL = " & SucursalOrigen & " AND CODCOMPROBANTE = " & TipoComprobante & " " &
              "SELECT @CODIGO AS CODTRANSFERENCIAS, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@P_IP", If(ip, ""))
            cmd.Parameters.AddWithValue("@P_NROTIMBRADO", If(tinsert_fecha_impresion, ""))
            cmd.Parameters.AddWithValue("@P_IPMAQUINA", If(tinsert_ip_imp, ""))
            cmd.Parameters.AddWithValue("@P_FECHA", If(Fecha, ""))
            cmd.Parameters.AddWithValue("@P_OBSERVACION", If(Observacion, ""))
            cmd.Parameters.AddWithValue("@P_KMS", If(kmsRecorridos, ""))
            cmd.Parameters.AddWithValue("@P_VEHICULO", ValorCodigo(codVehiculo))
            cmd.Parameters.AddWithValue("@P_MOTIVO", ValorCodigo(tipoRemision))
            cmd.Parameters.AddWithValue("@P_RESPCOSTO", ValorCodigo(codresponsablecosto))
            cmd.Parameters.AddWithValue("@P_RESPREMISION", ValorCodigo(codresponsableremision))
            cmd.Parameters.AddWithValue("@P_CONDICION", ValorCodigo(codcondicionnegociacion))
            cmd.CommandText = sql

            dr = cmd.ExecuteReader()
            While (dr.Read())
                cod_transferencia = dr("CODTRANSFERENCIAS")
                numero = dr("NUMERO")
            End While
            dr.Close()
            Dim i As Int32
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(i)("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalles.Rows(i)("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                Dim c_original As String
                c_original = detalles.Rows(i)("Cantidad")
                c_original = c_original.Replace(".", "")
                c_original = c_original.Replace(",", ".")
                cantidad = NumeroSql(cantidad)
                costo = NumeroSql(costo)
                costo_promedio = NumeroSql(costo_promedio)
                c_original = NumeroSql(c_original)
                Dim cod_producto As Int64 = Convert.ToInt64(detalles.Rows(i)("Codproducto"))
                sql = "DECLARE @CODPRODUCTO NUMERIC(18) " &
                      "DECLARE @CODSUCURSAL NUMERIC(18) " &
                      "DECLARE @FECHA VARCHAR(10) " &
                      "DECLARE @CANTIDAD NUMERIC(18,5) " &
                      "INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO, LINEANUMERO) VALUES (" & cod_transferencia & "," & cod_producto & ", " & cantidad & ", " & "" & costo_promedio & ", " & costo & ", " & i & ") " &
                      "SET @CODPRODUCTO = " & cod_producto & " " &
                      "SET @CODSUCURSAL = " & SucursalOrigen & " " &
                      "SET @FECHA = @P_FECHA " &
                      "SET @CANTIDAD  = " & c_original & " " &
                      "IF EXISTS(SELECT CODPRODUCTO " &
                      "         FROM PRODUCTOSUCURSAL " &
                      "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " &
                      "BEGIN " &
                      "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " &
                      "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " &
                      "END " &
                      "ELSE " &
                      "BEGIN " &
                      "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " &
                      "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " &
                      "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL)  " &
                      "END " &
                      "SET @CODPRODUCTO = " & cod_producto & " " &
                      "SET @CODSUCURSAL = " & SucursalDestino & " " &
                      "SET @FECHA = @P_FECHA " &
                      "SET @CANTIDAD  = " & c_original & " " &
                      "IF EXISTS(SELECT CODPRODUCTO " &
                      "FROM PRODUCTOSUCURSAL " &
                      "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " &
                      "BEGIN " &
                      "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " &
                      "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " &
                      "END " &
                      "ELSE " &
                      "BEGIN " &
                      "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " &
                      "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " &
                      "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL)  " &
                      "END "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalOrigen, CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa), Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa), importe, detalles.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)
            myTrans.Commit()
            Return cod_transferencia
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarTransferencias")
            Catch exec As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codtransferencias As Int64, _
                             ByVal detalles As DataTable, _
                             ByVal sucursalorigen As Int64, _
                             ByVal sucursaldestino As Int64, _
                             ByVal codusuario As Int64, _
                             ByVal codempresa As Int64, _
                             ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, _
                             ByVal tipocomprobante As Int64, _
                             ByVal codmoneda As Int64, _
                             ByVal fecha As String, _
                             ByVal numero As String, _
                             ByVal importe As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            Dim i As Int32
            Dim cantidad As String
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                cantidad = NumeroSql(cantidad)
                Dim cod_producto As Int64 = Convert.ToInt64(detalles.Rows(i)("CodProducto"))
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & cod_producto & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & cod_producto & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            sql = ""
            sql = "DELETE FROM TRANSFERENCIASDETALLE " &
                  "WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM TRANFERENCIA " &
                  "WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codempresa), importe, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTransferencias")
            Catch exec As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar( _
      ByVal cod_transferencia As Int64, _
      ByVal codigo_moneda As Int64, _
      ByVal codigo_usuario As Int64, _
      ByVal codigo_empresa As Int64, _
      ByVal sucursalorigen As Integer, _
      ByVal sucursaldestino As Integer, _
      ByVal codigo_comprobante As Integer, _
      ByVal numero_transferencia As String, _
      ByVal fecha_transferencia As String, _
      ByVal cotizacion1 As String, _
      ByVal cotizacion2 As String, _
      ByVal totalcosto As String, _
      ByVal detalles As DataTable,
      ByVal Observacion As String,
      ByVal tipoemision As String,
      ByVal codresponsablecosto As String,
      ByVal codresponsableremision As String,
      ByVal codcondicionnegociacion As String,
      ByVal codVehiculo As String,
      ByVal kmsRecorridos As String) As Boolean
        Dim i As Int32
        Dim cantidad_original As String
        Dim dt_det_anterior As New DataTable("detanterior")
        Dim ver_existe_ds As Integer
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cmd.Parameters.Clear()
            sql = ""
            sql = "SELECT AD.CODTRANSFERENCIA AS CODTRANSFERENCIA, AD.CODPRODUCTO AS CODPRODUCTO, AD.CANTIDADTRANFERENCIA AS CANTIDAD, A.CODSUCURSAL AS SUCURSALORIGEN, A.SUCURSALDESTINO AS SUCURSALDESTINO FROM TRANSFERENCIASDETALLE AD, TRANFERENCIA A WHERE AD.CODTRANSFERENCIA = " & cod_transferencia & " AND AD.CODTRANSFERENCIA = A.CODTRANSFERENCIA"
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt_det_anterior)
            sql = ""
            i = 0
            For i = 0 To dt_det_anterior.Rows.Count - 1
                cantidad_original = dt_det_anterior.Rows(i)("CANTIDAD")
                cantidad_original = cantidad_original.Replace(".", "")
                cantidad_original = cantidad_original.Replace(",", ".")
                'realizando control de productos sucursal
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad_original & " WHERE CODSUCURSAL = " & dt_det_anterior.Rows(i)("SUCURSALORIGEN") & " AND CODPRODUCTO = " & dt_det_anterior.Rows(i)("CODPRODUCTO") & " " & vbCrLf
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad_original & " WHERE CODSUCURSAL = " & dt_det_anterior.Rows(i)("SUCURSALDESTINO") & " AND CODPRODUCTO = " & dt_det_anterior.Rows(i)("CODPRODUCTO") & " " & vbCrLf

            Next
            sql = sql & " DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbCrLf
            sql = sql & " UPDATE TRANFERENCIA SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & sucursalorigen & ", SUCURSALDESTINO = " & sucursaldestino & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMTRANSFERENCIA = @P_NUMERO, FECHATRANSFERENCIA = @P_FECHA, COTIZACION1 = " & NumeroSql(cotizacion1) & ", COTIZACION2 = " & NumeroSql(cotizacion2) & ", OBSERVACION = @P_OBSERVACION, CODMOTIVOREMISION = @P_MOTIVO, CODRESPONSABLECOSTO = @P_RESPCOSTO, CODRESPONSABLEREMISION = @P_RESPREMISION, CODCONDICIONNEGOCIACION = @P_CONDICION, KM_RECORRIDOS = @P_KMS, CODVEHICULO = @P_VEHICULO, FECGRA = GETDATE() WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbCrLf
            For i = 0 To detalles.Rows.Count - 1
                Dim cod_producto As Int64 = Convert.ToInt64(detalles.Rows(i)("Codproducto"))
                cantidad = detalles.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                cantidad = NumeroSql(cantidad)
                costo = detalles.Rows(i)("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo = NumeroSql(costo)
                costo_promedio = detalles.Rows(i)("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                costo_promedio = NumeroSql(costo_promedio)
                sql = sql & " INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO) VALUES (" & cod_transferencia & "," & cod_producto & ", " & cantidad & ", " & "" & costo_promedio & ", " & costo & "," & i & ")" & " " & vbCrLf
                ver_existe_ds = 0
                ver_existe_ds = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursalorigen & "' AND CODPRODUCTO = " & cod_producto & " ---", codigo_empresa)
                cantidad_original = detalles.Rows(i)("Cantidad")
                cantidad_original = cantidad_original.Replace(".", "")
                cantidad_original = cantidad_original.Replace(",", ".")
                cantidad_original = NumeroSql(cantidad_original)
                If ver_existe_ds = 0 Then
                    'sin registro, se inserta un nuevo
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & cod_producto & ", " & sucursalorigen & ",-" & cantidad_original & ", 0,  @P_FECHA,GETDATE())" & " " & vbCrLf
                Else
                    'registro, se actualiza existente
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad_original & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & cod_producto & " " & vbCrLf
                End If
                ver_existe_ds = 0
                ver_existe_ds = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursaldestino & "' AND CODPRODUCTO = " & cod_producto & " ---", codigo_empresa)
                If ver_existe_ds = 0 Then
                    'sin registro, se inserta un nuevo
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & cod_producto & ", " & sucursaldestino & "," & cantidad_original & " , 0, @P_FECHA, GETDATE())" & " " & vbCrLf
                Else
                    'registro, se actualiza existente
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad_original & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & cod_producto & " " & vbCrLf
                End If
            Next
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@P_NUMERO", If(numero_transferencia, ""))
            cmd.Parameters.AddWithValue("@P_FECHA", If(fecha_transferencia, ""))
            cmd.Parameters.AddWithValue("@P_OBSERVACION", If(Observacion, ""))
            cmd.Parameters.AddWithValue("@P_MOTIVO", If(tipoemision, ""))
            cmd.Parameters.AddWithValue("@P_RESPCOSTO", If(codresponsablecosto, ""))
            cmd.Parameters.AddWithValue("@P_RESPREMISION", If(codresponsableremision, ""))
            cmd.Parameters.AddWithValue("@P_CONDICION", If(codcondicionnegociacion, ""))
            cmd.Parameters.AddWithValue("@P_KMS", If(kmsRecorridos, ""))
            cmd.Parameters.AddWithValue("@P_VEHICULO", If(codVehiculo, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & "  ", numero_transferencia, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_transferencia, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codigo_empresa), totalcosto, detalles.Rows.Count, 0, 1, 0, codigo_usuario, codigo_empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarTransferencias")
            Catch exec As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar2( _
      ByVal cod_transferencia As Int64, _
      ByVal codigo_moneda As Int64, _
      ByVal codigo_usuario As Int64, _
      ByVal codigo_empresa As Int64, _
      ByVal sucursalorigen As Integer, _
      ByVal sucursaldestino As Integer, _
      ByVal codigo_comprobante As Integer, _
      ByVal numero_transferencia As String, _
      ByVal fecha_transferencia As String, _
      ByVal cotizacion1 As String, _
      ByVal cotizacion2 As String, _
      ByVal totalcosto As String, _
      ByVal detalles As DataTable,
      ByVal Observacion As String) As Boolean
        Dim i As Int32
        Dim cantidad_original As String
        Dim dt_det_anterior As New DataTable("detanterior")
        Dim ver_existe_ds As Integer
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cmd.Parameters.Clear()
            sql = ""
            sql = "SELECT AD.CODTRANSFERENCIA AS CODTRANSFERENCIA, AD.CODPRODUCTO AS CODPRODUCTO, AD.CANTIDADTRANFERENCIA AS CANTIDAD, A.CODSUCURSAL AS SUCURSALORIGEN, A.SUCURSALDESTINO AS SUCURSALDESTINO FROM TRANSFERENCIASDETALLE AD, TRANFERENCIA A WHERE AD.CODTRANSFERENCIA = " & cod_transferencia & " AND AD.CODTRANSFERENCIA = A.CODTRANSFERENCIA"
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt_det_anterior)
            sql = ""
            i = 0
            For i = 0 To dt_det_anterior.Rows.Count - 1
                cantidad_original = dt_det_anterior.Rows(i)("CANTIDAD")
                cantidad_original = cantidad_original.Replace(".", "")
                cantidad_original = cantidad_original.Replace(",", ".")
                'realizando control de productos sucursal
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad_original & " WHERE CODSUCURSAL = " & dt_det_anterior.Rows(i)("SUCURSALORIGEN") & " AND CODPRODUCTO = " & dt_det_anterior.Rows(i)("CODPRODUCTO") & " " & vbCrLf
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad_original & " WHERE CODSUCURSAL = " & dt_det_anterior.Rows(i)("SUCURSALDESTINO") & " AND CODPRODUCTO = " & dt_det_anterior.Rows(i)("CODPRODUCTO") & " " & vbCrLf

            Next
            sql = sql & " DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbCrLf
            sql = sql & " UPDATE TRANFERENCIA SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & sucursalorigen & ", SUCURSALDESTINO = " & sucursaldestino & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMTRANSFERENCIA = @P_NUMERO, FECHATRANSFERENCIA = @P_FECHA, COTIZACION1 = " & NumeroSql(cotizacion1) & ", COTIZACION2 = " & NumeroSql(cotizacion2) & ", OBSERVACION = @P_OBSERVACION, FECGRA = GETDATE() WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbCrLf
            For i = 0 To detalles.Rows.Count - 1
                Dim cod_producto As Int64 = Convert.ToInt64(detalles.Rows(i)("Codproducto"))
                cantidad = detalles.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                cantidad = NumeroSql(cantidad)
                costo = detalles.Rows(i)("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo = NumeroSql(costo)
                costo_promedio = detalles.Rows(i)("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                costo_promedio = NumeroSql(costo_promedio)
                sql = sql & " INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO) VALUES (" & cod_transferencia & "," & cod_producto & ", " & cantidad & ", " & "" & costo_promedio & ", " & costo & "," & i & ")" & " " & vbCrLf
                ver_existe_ds = 0
                ver_existe_ds = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursalorigen & "' AND CODPRODUCTO = " & cod_producto & " ---", codigo_empresa)
                cantidad_original = detalles.Rows(i)("Cantidad")
                cantidad_original = cantidad_original.Replace(".", "")
                cantidad_original = cantidad_original.Replace(",", ".")
                cantidad_original = NumeroSql(cantidad_original)
                If ver_existe_ds = 0 Then
                    'sin registro, se inserta un nuevo
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & cod_producto & ", " & sucursalorigen & ",-" & cantidad_original & ", 0,  @P_FECHA,GETDATE())" & " " & vbCrLf
                Else
                    'registro, se actualiza existente
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad_original & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & cod_producto & " " & vbCrLf
                End If
                ver_existe_ds = 0
                ver_existe_ds = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursaldestino & "' AND CODPRODUCTO = " & cod_producto & " ---", codigo_empresa)
                If ver_existe_ds = 0 Then
                    'sin registro, se inserta un nuevo
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & cod_producto & ", " & sucursaldestino & "," & cantidad_original & " , 0, @P_FECHA, GETDATE())" & " " & vbCrLf
                Else
                    'registro, se actualiza existente
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad_original & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & cod_producto & " " & vbCrLf
                End If
            Next
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@P_NUMERO", If(numero_transferencia, ""))
            cmd.Parameters.AddWithValue("@P_FECHA", If(fecha_transferencia, ""))
            cmd.Parameters.AddWithValue("@P_OBSERVACION", If(Observacion, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & "  ", numero_transferencia, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_transferencia, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codigo_empresa), totalcosto, detalles.Rows.Count, 0, 1, 0, codigo_usuario, codigo_empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarTransferencias")
            Catch exec As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function DsRecorrerCodigo( _
    ByVal codigo_empresa As Int64) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODTRANSFERENCIA FROM TRANFERENCIA " & _
              "WHERE CODEMPRESA = " & codigo_empresa & "  "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerCodigo11( _
    ByVal codigo_empresa As Int64, ByVal TipoComprobante As String) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODTRANSFERENCIA FROM TRANFERENCIA " & _
              "WHERE CODEMPRESA = " & codigo_empresa & "  and CODCOMPROBANTE = @P_CODCOMPROBANTE "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@P_CODCOMPROBANTE", If(TipoComprobante, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Int64) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT T.CODTRANSFERENCIA, T.CODMONEDA, T.CODCOMPROBANTE, T.CODSUCURSAL, T.SUCURSALDESTINO, CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS FECHATRANSFERENCIA, T.COTIZACION1, T.COTIZACION2, " &
            "T.NUMTRANSFERENCIA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(SU.NUMSUCURSAL) AS NUMSUCURSALDES, RTRIM(SU.DESSUCURSAL) AS DESSUCURSALDES, " &
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, ISNULL(T.ASR,0) AS ASR, " &
            "RTRIM(U.DESUSUARIO) AS USUARIO, ISNULL(RTRIM(T.OBSERVACION),'') AS OBSERVACION, CONVERT(VARCHAR(50), T.km_recorridos) AS KM_RECORRIDOS, " &
            "V.NUMVEHICULO AS NUMVEHICULO, V.DESVEHICULO AS DESVEHICULO, V.CODVEHICULO AS CODVEHICULO FROM TRANFERENCIA T INNER JOIN MONEDA M ON T.CODMONEDA = M.CODMONEDA INNER JOIN SUCURSAL S ON T.CODSUCURSAL = S.CODSUCURSAL " &
            "INNER JOIN SUCURSAL SU ON T.SUCURSALDESTINO = SU.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN USUARIO U ON T.CODUSUARIO = U.CODUSUARIO " &
            "LEFT JOIN VEHICULOS V ON T.CODVEHICULO = V.CODVEHICULO WHERE T.CODTRANSFERENCIA = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    Public Function DsRecorrerDetalle(ByVal codigo As Int64) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        sql = ""
        sql = "SELECT TD.CODTRANSFERENCIA AS CODTRANSFERENCIA, TD.CODPRODUCTO AS CODPRODUCTO, " &
            "TD.CANTIDADTRANFERENCIA AS CANTIDAD, ISNULL(TD.COSTOPROMEDIO,0) AS COSTOPROMEDIO, TD.COSTOULTIMO AS COSTOULTIMO," &
            "RTRIM(P.CODIGOBARRA) AS CODIGO, TD.COSTOULTIMO * TD.CANTIDADTRANFERENCIA AS TOTAL, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESCRIPCION, " &
            "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA " &
            "FROM TRANSFERENCIASDETALLE TD INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO WHERE TD.CODTRANSFERENCIA = " & codigo & " ORDER BY TD.LINEANUMERO "
        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    Public Function ProductoDatos(ByVal codigoProducto As Int64) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP " &
              "FROM PRODUCTOS " &
              "WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    Public Function ProductoSucursal(ByVal codigoProducto As Int64, ByVal codigoSucursal As Int64) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                Return dr("CANTIDAD")
            Else
                Return 0
            End If
        Catch
            Return 0
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function DsRecorrerDetalleDescarga(ByVal empcodigo As Int64, ByVal fecha As Date, ByVal condicionesventa As String, ByVal condicionestransferencia As String) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        sql = ""
        sql = "select 2 AS COSITAS, max(convert(varchar(10),v.FECHAVENTA,103)) as fechaventa, max(P.CODPRODUCTO) AS CODPRODUCTO, max(p.CODIGOBARRA) as codigobarra, max(p.desproducto) as desproducto, " &
              " sum(vd.CANTIDADVENTA) as cantidadvendida, 0 AS cantidadtransferida, 0 AS COSTOULTIMO from VENTAS v inner join ventasdetalle vd on v.CODVENTA = vd.codventa" &
              " inner join PRODUCTOS p on vd.CODPRODUCTO = p.CODPRODUCTO" &
              " INNER JOIN SUCURSAL SO ON V.CODSUCURSAL = SO.CODSUCURSAL" &
              " where V.ESTADO = 0 AND V.CODEMPRESA = " & empcodigo & " " & condicionesventa &
              "group by CODIGOBARRA" &
              " UNION ALL" &
              " select 1 AS COSITAS, max(CONVERT(varchar(10),T.FECHATRANSFERENCIA,103)) AS fechaventa, max(TD.CODPRODUCTO) AS CODPRODUCTO," &
              "max(p.CODIGOBARRA) as codigobarra, max(p.desproducto) as desproducto, 0 as cantidadvendida, sum(td.cantidadtranferencia) as cantidadtranferida, MAX(TD.COSTOULTIMO) AS COSTOULTIMO " &
              " from TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE TD ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA" &
              " INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO" &
              " INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = T.SUCURSALDESTINO" &
              " where T.CODEMPRESA = " & empcodigo & " " & condicionestransferencia &
              "group by CODIGOBARRA" &
              " order by codigobarra,COSITAS "
        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    Private Shared Function NumeroSql(ByVal valor As String) As String
        Return Decimal.Parse(valor, NumberStyles.Float, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ValorCodigo(ByVal valor As String) As Object
        If String.Equals(valor, "Null", StringComparison.OrdinalIgnoreCase) Then Return DBNull.Value
        Return valor
    End Function

End Class
