Imports System.Data.SqlClient
Partial Public Class SentEstadistico

    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    Private sqlc As SqlConnection = New SqlConnection
    Private cmd As New SqlCommand
    Private cmd2 As New SqlCommand
    Private myTrans As SqlTransaction
    Private myTrans2 As SqlTransaction
    Private sql As String
    Private cnn As SqlConnection
    Private dr As SqlDataReader
    Private dr2 As SqlDataReader
    Private da As SqlDataAdapter
    Private ds As New DataSet("INFORME")
    Private costo_promedio As String
    Private costo, poriva, ultimocosto As Object
    Private cantidad, existencia As Integer
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtDetalle As New DataTable("DETALLE")
    Private dtStock As New DataTable("STOCK")
    Private dtVenta As New DataTable("VENTA")
    Private i As Integer
    Private direccion, importe As String
    Private cantsuc1, cantsuc2, cantsuc3, cantsuc4, cantsuc5, cantsuc6, cantsuc7, cantsuc8, cantsuc9 As String
    Private cantsuc10, cantsuc31, cantsuc32, cantsuc34, cantsuc13, totalpedido As String

    Public Function Insertar(ByVal SucursalOrigen As Long, ByVal SucursalDestino As Long, ByVal TipoComprobante As Long, ByVal NumeroComprobante As String, ByVal Fecha As String, ByVal CodMoneda As Long, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal detalles As DataTable, ByVal ip As String, ByVal importe As String, ByVal Observacion As String, ByVal Reposicion As DataTable) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "InsertarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim cod As Long
            Dim numero, fechaVencimiento As String
            Dim dia, mes, ano, i As Integer
            Dim valor, lote, vto As String
            Dim existencia As Long
            Dim codReposicion As Object = Nothing

            sql = ""

            sql = _
            "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, " & _
                "@NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) + 1 FROM TRANFERENCIA) " & _
            "SET @CONDICION = 10 " & _
            "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & _
                "WHERE D.CODEMPRESA = " & CodEmpresa & " AND D.CODSUCURSAL = " & SucursalOrigen & _
                " AND D.IP = @IP AND D.CODCOMPROBANTE = " & TipoComprobante & "), 1) " & _
            "WHILE @CONDICION = 10 " & _
            "	BEGIN " & _
            "		SELECT @EXISTE=ISNULL(MAX(CODTRANSFERENCIA),0) FROM TRANFERENCIA " & _
            "       WHERE NUMTRANSFERENCIA = @NUMORDEN " & _
                        "AND CODCOMPROBANTE = " & TipoComprobante & " AND CODSUCURSAL = " & SucursalOrigen & " " & _
            "		IF @EXISTE = 0 " & _
            "			BEGIN " & _
            "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
            "				SET @CONDICION=20 " & _
            "			END " & _
            "		ELSE " & _
            "			BEGIN " & _
            "				SET @NUMORDEN=@NUMORDEN + 1 " & _
            "			END " & _
            "		END " & _
            "INSERT INTO TRANFERENCIA(CODTRANSFERENCIA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & _
                "NUMTRANSFERENCIA, FECHATRANSFERENCIA, SUCURSALDESTINO,COTIZACION1,COTIZACION2, " & _
                "FECGRA,CODCOMPROBANTE,CODMONEDA, OBSERVACION, ACEPTADO, FECHACONFIRMACION) " & _
            "VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalOrigen & _
                ", @NUMEROCOMPROBANTE, @FECHATRANSF, " & SucursalDestino & ", @COTIZACION1" & _
                ", @COTIZACION2,GETDATE(), " & TipoComprobante & ", " & CodMoneda & ", @OBSERVACION, 1, GETDATE()) " & _
                "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & _
            "WHERE IP = @IP AND CODEMPRESA = " & CodEmpresa & _
                " AND CODSUCURSAL = " & SucursalOrigen & " AND CODCOMPROBANTE = " & TipoComprobante & _
            " SELECT @CODIGO AS CODTRANSFERENCIAS, @NUMEROCOMPROBANTE AS NUMERO "

            Try
                If Reposicion.Rows(0)("codreposicion").ToString.Length > 0 Then
                    sql = sql & "UPDATE TRANFERENCIA SET CODREPOSICION = @CODREPOSICION WHERE CODTRANSFERENCIA = @CODIGO "
                    codReposicion = Reposicion.Rows(0)("CODREPOSICION")
                End If
            Catch ex As Exception

            End Try

            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@IP", ip & ""))
            cmd.Parameters.Add(New SqlParameter("@OBSERVACION", Observacion & ""))
            cmd.Parameters.Add(New SqlParameter("@FECHATRANSF", Fecha & ""))
            cmd.Parameters.Add(New SqlParameter("@COTIZACION1", Cotizacion1 & ""))
            cmd.Parameters.Add(New SqlParameter("@COTIZACION2", Cotizacion2 & ""))
            If Not codReposicion Is Nothing Then
                cmd.Parameters.Add(New SqlParameter("@CODREPOSICION", codReposicion))
            End If
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            While (dr.Read())
                cod = dr("CODTRANSFERENCIAS")
                numero = dr("NUMERO")

            End While
            dr.Close()
            cmd.Parameters.Clear()

            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                costo = detalles.Rows(i).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalles.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                valor = detalles.Rows(i).Item("Cantidad")
                valor = valor.Replace(".", "")
                valor = valor.Replace(",", ".")

                cmd.Parameters.Clear()
                cmd.Parameters.Add(New SqlParameter("@PRODUCTO", detalles.Rows(i).Item("Codproducto")))
                cmd.Parameters.Add(New SqlParameter("@FECHATRANSF", Fecha & ""))
                cmd.Parameters.Add(New SqlParameter("@COSTOPROMEDIO", costo_promedio & ""))
                cmd.Parameters.Add(New SqlParameter("@COSTOULTIMO", costo & ""))
                cmd.Parameters.Add(New SqlParameter("@VALOR", valor & ""))

                existencia = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", detalles.Rows(i).Item("Codproducto"), CodEmpresa & " AND PRODUCTOACTIVO = 1")

                If existencia = 0 Then
                    vto = ""
                    sql = _
                    "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                    "DECLARE @FECHA VARCHAR(10) " & _
                    "DECLARE @FECHA2 VARCHAR(10) " & _
                    "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                    "INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO, LINEANUMERO) " & _
                    "VALUES (" & cod & ", @PRODUCTO, @VALOR, @COSTOPROMEDIO" & _
                        ", @COSTOULTIMO, " & i & ") "

                Else
                    vto = detalles.Rows(i).Item("vencimiento")

                    Dim dato As Date
                    dato = CDate(vto)
                    mes = dato.Month
                    dato = CDate(vto)
                    ano = dato.Year

                    dia = Date.DaysInMonth(ano, mes)

                    fechaVencimiento = dia & "/" & mes & "/" & ano

                    cmd.Parameters.Add(New SqlParameter("@LOTE", detalles.Rows(i).Item("LOTE").ToString))

                    sql = _
                    "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                    "DECLARE @FECHA VARCHAR(10) " & _
                    "DECLARE @FECHA2 VARCHAR(10) " & _
                    "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                    "INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO, LINEANUMERO, FECHAVCTO, LOTE) " & _
                    "VALUES (" & cod & ", @PRODUCTO, @VALOR, @COSTOPROMEDIO" & _
                        ", @COSTOULTIMO, " & i & ", " & "'" & fechaVencimiento & "', " & "@LOTE) "
                End If

                sql = sql & " " & _
                    "SET @CODPRODUCTO = @PRODUCTO " & _
                    "SET @CODSUCURSAL = " & SucursalOrigen & " " & _
                    "SET @FECHA = @FECHATRANSF " & _
                    "SET @FECHA2 = '" & fechaVencimiento & "'" & _
                    "SET @CANTIDAD  = @VALOR " & _
                    "IF EXISTS(SELECT CODPRODUCTO " & _
                        "         FROM PRODUCTOSUCURSAL " & _
                        "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                    "BEGIN " & _
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "END " & _
                    "ELSE " & _
                    "BEGIN " & _
                    "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                         "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & _
                    "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL) " & _
                    " END " & _
                    "SET @CODPRODUCTO = @PRODUCTO " & _
                    "SET @CODSUCURSAL = " & SucursalDestino & " " & _
                    "SET @FECHA = @FECHATRANSF " & _
                    "SET @CANTIDAD  = @VALOR " & _
                    "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                        "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                    "BEGIN " & _
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "END " & _
                    "ELSE " & _
                    "BEGIN " & _
                    "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                         "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & _
                    "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL) " & _
                    " END " & _
                    "SET @CODPRODUCTO = @PRODUCTO " & _
                    "SET @CODSUCURSAL = " & SucursalDestino & " " & _
                    "SET @FECHA = @FECHATRANSF " & _
                    "SET @CANTIDAD  = @VALOR "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                If existencia = 1 Then
                    lote = funcion.Descripcion_Tabla("lote", "PRODUCTOSUCURSALVENCIMIENTO", _
                            "codsucursal = " & SucursalDestino & " and codproducto = " & _
                            detalles.Rows(i).Item("Codproducto") & " and fechavcto = '" & vto & "' --  ", "", CodEmpresa)

                    sql = _
                    "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                    "DECLARE @FECHA VARCHAR(10) " & _
                    "DECLARE @FECHA2 VARCHAR(10) " & _
                    "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                    "/*PRODUCTOSUCURSALVENCIMIENTO*/ " & _
                    "SET @CODPRODUCTO = @PRODUCTO " & _
                    "SET @CODSUCURSAL = " & SucursalOrigen & " " & _
                    "SET @FECHA = @FECHATRANSF " & _
                    "SET @FECHA2 = '" & fechaVencimiento & "'" & _
                    "SET @CANTIDAD  = @VALOR " & _
                    "IF EXISTS(SELECT CODPRODUCTO " & _
                        "         FROM PRODUCTOSUCURSALVENCIMIENTO " & _
                        "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND FECHAVCTO = @FECHA2 " & _
                        "AND LOTE = @LOTE ) " & _
                    "BEGIN " & _
                    "	        UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND FECHAVCTO = @FECHA2 " & _
                    "AND LOTE = @LOTE " & _
                    "END " & _
                    "ELSE " & _
                    "BEGIN " & _
                    "	       INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                         "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, FECHAVCTO, LOTE) " & _
                    "	       VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL, @FECHA2, @LOTE) " & _
                    " END " & _
                    "SET @CODPRODUCTO = @PRODUCTO " & _
                    "SET @CODSUCURSAL = " & SucursalDestino & " " & _
                    "SET @FECHA = @FECHATRANSF " & _
                    "SET @FECHA2 = '" & fechaVencimiento & "' " & _
                    "SET @CANTIDAD  = @VALOR " & _
                    "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSALVENCIMIENTO " & _
                        "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND FECHAVCTO = @FECHA2 " & _
                        "AND LOTE = @LOTE ) " & _
                    "BEGIN " & _
                    "	        UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND FECHAVCTO = @FECHA2 " & _
                            "            AND LOTE = @LOTE " & _
                    "END " & _
                    "ELSE " & _
                    "BEGIN " & _
                    "	        INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                         "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, FECHAVCTO, LOTE) " & _
                    "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL, @FECHA2, @LOTE) " & _
                    " END "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

            Next

            cmd.Parameters.Clear()

            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", _
                                        "CODSUCURSAL", SucursalOrigen, CodEmpresa), funcion.Descripcion_Tabla( _
                                        "DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, _
                                        CodEmpresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", _
                                        "CODMONEDA", CodMoneda, CodEmpresa), Cotizacion1, Cotizacion2, Fecha, _
                                        Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla( _
                                        "DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa), _
                                        importe, CStr(detalles.Rows.Count), 1, 0, 0, CodUsuario, _
                                        CodEmpresa, cmd)

            myTrans.Commit()
            Return cod

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarTransferencias")
            Catch ex1 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
End Class
