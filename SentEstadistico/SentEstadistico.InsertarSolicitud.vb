Imports Funcion
Imports System.Data.SqlClient
Imports BD
Partial Public Class SentEstadistico




#Region "Transferencias"


    Public Function Insertar_Solicitud(ByVal SucursalOrigen As Long, ByVal SucursalDestino As Long, ByVal TipoComprobante As Long, _
                                     ByVal NumeroComprobante As String, ByVal Fecha As String, _
                                     ByVal CodMoneda As Long, ByVal Cotizacion1 As String, _
                                     ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, _
                                     ByVal CodUsuario As Long, ByVal detalles As DataTable, _
                                     ByVal ip As String, ByVal importe As String, ByVal Observacion As String, ByVal Reposicion As DataTable, ByVal codproveedor As String, ByVal nrolevante As String) As Long
        Dim CodTransferencia As Long
        Dim NumeroTransferencia As String
        Dim FechaVencimiento As String
        ser.Abrir(sqlc)
        Try
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        If CDbl(codproveedor) = 0 Then
            codproveedor = "NULL"
        End If
        Dim Anho As Integer
        Dim CantidadTexto As String
        Dim Dia As Integer
        Dim Vencimiento As String
        If TipoComprobante = CDbl("95") Then
            Vencimiento = "0"
        Else
            Vencimiento = "NULL"
        End If

        If nrolevante = "" Then nrolevante = "NULL"
        Dim FechaInsert As String = funcion.ExecuteScalar("select getdate()")
        Dim FechaTime As String
        Dim Lote As String
        Dim Mes As Integer
        Dim numOrdenProducto As Integer
            sql = ""
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, " _
            & "@CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) + 1 FROM TRANFERENCIA WITH (UPDLOCK, HOLDLOCK)) " _
            & "SET @CONDICION = 10 SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & CodEmpresa _
            & " AND D.CODSUCURSAL = " & SucursalOrigen & " AND D.IP = '" & Replace(ip, "'", "''") & "' AND D.CODCOMPROBANTE = " & TipoComprobante _
            & "), 1) WHILE @CONDICION = 10 " _
            & "	BEGIN " _
            & "		SELECT @EXISTE=ISNULL(MAX(CODTRANSFERENCIA),0) FROM TRANFERENCIA" _
            & "        WHERE NUMTRANSFERENCIA = @NUMORDEN AND CODCOMPROBANTE = " & TipoComprobante & " AND CODSUCURSAL = " & SucursalOrigen _
            & " 		IF @EXISTE = 0 " _
            & "			BEGIN " _
            & "				SET @NUMEROCOMPROBANTE = @NUMORDEN " _
            & "				SET @CONDICION=20 " _
            & "			END " _
            & "		ELSE " _
            & "			BEGIN " _
            & "				SET @NUMORDEN=@NUMORDEN + 1 " _
            & "			END " _
            & "		END INSERT INTO TRANFERENCIA(CODTRANSFERENCIA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " _
            & "NUMTRANSFERENCIA, FECHATRANSFERENCIA, SUCURSALDESTINO,COTIZACION1,COTIZACION2, " _
            & "FECGRA,CODCOMPROBANTE,CODMONEDA, OBSERVACION, ACEPTADO, CODPROVEEDOR,NROLEVANTE,ESTADOCANJE) " _
            & "VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalOrigen & ", @NUMEROCOMPROBANTE, @FECHATRANSFERENCIA, " & SucursalDestino & ", " _
            & "@COTIZACION1, @COTIZACION2,'" & FechaInsert & "', " & TipoComprobante & ", " & CodMoneda & ", '" & Replace(Observacion, "'", "''") & "', 0," & codproveedor & ",@NROLEVANTE, " & Vencimiento & ") " _
            & "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = '" & Replace(ip, "'", "''") & "' AND CODEMPRESA = " & CodEmpresa & " AND CODSUCURSAL = " & SucursalOrigen _
            & " AND CODCOMPROBANTE = " & TipoComprobante
            Me.sql = Me.sql & " SELECT @CODIGO AS CODTRANSFERENCIAS, @NUMEROCOMPROBANTE AS NUMERO "

            Try
                If Reposicion.Rows(0).Item("codreposicion").ToString.Length > 0 Then
                    sql = sql & "UPDATE TRANFERENCIA SET CODREPOSICION = " & Reposicion.Rows(0).Item("CODREPOSICION") & " WHERE CODTRANSFERENCIA = @CODIGO "
                    If FechaInsert = "01/01/1900 00:00:00.000" Then
                        FechaInsert = funcion.ExecuteScalar("SELECT GETDATE()")
                        sql = sql & "UPDATE TRANFERENCIA SET FECGRA = '" & FechaInsert & "' WHERE CODTRANSFERENCIA = @CODIGO "
                    End If
                End If
            Catch ex As Exception

            End Try

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHATRANSFERENCIA", Fecha)
            cmd.Parameters.AddWithValue("@COTIZACION1", Cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", Cotizacion2)
            cmd.Parameters.AddWithValue("@NROLEVANTE", If(nrolevante = "NULL", CObj(DBNull.Value), CObj(nrolevante)))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            While dr.Read
                CodTransferencia = dr.Item("CODTRANSFERENCIAS")
                NumeroTransferencia = CStr(dr.Item("NUMERO"))
            End While
            dr.Close()

            Dim i As Integer
            For i = 0 To detalles.Rows.Count - 1
                cantidad = CInt(detalles.Rows(i).Item("Cantidad"))
                costo = detalles.Rows(i).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalles.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                CantidadTexto = detalles.Rows(i).Item("Cantidad")
                CantidadTexto = CantidadTexto.Replace(".", "")
                CantidadTexto = CantidadTexto.Replace(",", ".")
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHATRANSFERENCIA", Fecha)
                cmd.Parameters.AddWithValue("@CANTIDADTEXTO", CantidadTexto)
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", costo_promedio)
                cmd.Parameters.AddWithValue("@COSTOULTIMO", costo)
                Dim vencimientoproducto As Long = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", detalles.Rows(i).Item("Codproducto"), CodEmpresa & " AND PRODUCTOACTIVO = 1")
                If vencimientoproducto = 0 Then
                    FechaTime = ""
                    sql = ""
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE @FECHA2 VARCHAR(10) DECLARE @CANTIDAD NUMERIC(18,5) DECLARE @SUCURSALDESTINO NUMERIC(18) INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO, LINEANUMERO) VALUES (" & CodTransferencia & "," & detalles.Rows(i).Item("Codproducto") & ", CAST(@CANTIDADTEXTO AS NUMERIC(18,5)), @COSTOPROMEDIO, @COSTOULTIMO, " & i & ") "
                Else
                    FechaTime = detalles.Rows(i).Item("vencimiento")
                    Dim fech As Date = FechaTime
                    Mes = fech.Month
                    Anho = fech.Year
                    Dia = Date.DaysInMonth(Anho, Mes)
                    FechaVencimiento = Dia & "/" & Mes & "/" & Anho
                    cmd.Parameters.AddWithValue("@LOTE", detalles.Rows(i).Item("LOTE").ToString)
                    sql = ""
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE @FECHA2 VARCHAR(10) DECLARE @CANTIDAD NUMERIC(18,5) DECLARE @SUCURSALDESTINO NUMERIC(18) " _
                        & "INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO, LINEANUMERO, FECHAVCTO, LOTE) " _
                        & "VALUES (" & CodTransferencia & "," & detalles.Rows(i).Item("Codproducto") & ", CAST(@CANTIDADTEXTO AS NUMERIC(18,5)), @COSTOPROMEDIO, @COSTOULTIMO, " & i & ", '" & FechaVencimiento & "', @LOTE) "
                End If


                sql = sql & " SET @CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " SET @CODSUCURSAL = " & SucursalOrigen & " SET @FECHA = @FECHATRANSFERENCIA " _
                   & "SET @FECHA2 = '" & FechaVencimiento & "'" _
                   & "SET @CANTIDAD  = @CANTIDADTEXTO IF EXISTS(SELECT CODPRODUCTO " _
                   & "         FROM PRODUCTOSUCURSAL " _
                   & "         WHERE CODPRODUCTO = @CODPRODUCTO " _
                   & "AND CODSUCURSAL = @CODSUCURSAL) BEGIN " _
                   & "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " _
                   & "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " _
                   & "END ELSE BEGIN " _
                   & "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL," _
                   & "            ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " _
                   & "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,'" & FechaInsert & "',0,NULL) " _
                   & " END "

                sql = sql & "SET @SUCURSALDESTINO = " & SucursalDestino _
                       & " IF EXISTS(SELECT CODPRODUCTO " _
                       & "         FROM PRODUCTOSUCURSAL " _
                       & "         WHERE CODPRODUCTO = @CODPRODUCTO " _
                       & "AND CODSUCURSAL = @SUCURSALDESTINO) BEGIN " _
                       & "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " _
                       & "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @SUCURSALDESTINO " _
                       & "END ELSE BEGIN " _
                       & "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL," _
                       & "            ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " _
                       & "	        VALUES(@CODPRODUCTO,@SUCURSALDESTINO,@CANTIDAD,0,@FECHA,NULL,'" & FechaInsert & "',0,NULL) " _
                       & " END "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                '//////////////////////////////////////////////////////////
                'DESCUENTA A LA SUCURSAL EN PRODUCTOSUCURSALVENCIMIENTO
                '//////////////////////////////////////////////////////////
                If vencimientoproducto = 1 Then
                    Lote = Me.funcion.Descripcion_Tabla("lote", "PRODUCTOSUCURSALVENCIMIENTO", "codsucursal = " & SucursalDestino & " and codproducto = " & detalles.Rows(i).Item("Codproducto") & " and fechavcto = '" & FechaTime & "' --  ", "", CodEmpresa)
                    sql = ""
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE @FECHA2 VARCHAR(10) DECLARE @CANTIDAD NUMERIC(18,5) DECLARE @SUCURSALDESTINO NUMERIC(18) " _
                         & "/*PRODUCTOSUCURSALVENCIMIENTO*/ SET @CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " SET @CODSUCURSAL = " & SucursalOrigen & " SET @FECHA = @FECHATRANSFERENCIA " _
                         & "SET @FECHA2 = '" & FechaVencimiento & "'" _
                         & "SET @CANTIDAD  = @CANTIDADTEXTO IF EXISTS(SELECT CODPRODUCTO " _
                         & "         FROM PRODUCTOSUCURSALVENCIMIENTO " _
                         & "         WHERE CODPRODUCTO = @CODPRODUCTO " _
                         & "AND CODSUCURSAL = @CODSUCURSAL AND FECHAVCTO = @FECHA2 AND LOTE = @LOTE ) BEGIN " _
                         & "	        UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD - @CANTIDAD " _
                         & "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND FECHAVCTO = @FECHA2 AND LOTE = @LOTE " _
                         & "END ELSE BEGIN " _
                         & "	       INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL," _
                         & "            ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, FECHAVCTO, LOTE) " _
                         & "	       VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,'" & FechaInsert & "',0,NULL, @FECHA2, @LOTE)  " _
                         & " END "

                    sql = sql & "SET @SUCURSALDESTINO = " & SucursalDestino _
                           & " IF EXISTS(SELECT CODPRODUCTO " _
                           & "         FROM PRODUCTOSUCURSALVENCIMIENTO " _
                           & "         WHERE CODPRODUCTO = @CODPRODUCTO " _
                           & "AND CODSUCURSAL = @SUCURSALDESTINO AND FECHAVCTO = @FECHA2 AND LOTE = @LOTE ) BEGIN " _
                           & "	        UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD + @CANTIDAD " _
                           & "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @SUCURSALDESTINO AND FECHAVCTO = @FECHA2 AND LOTE = @LOTE " _
                           & "END ELSE BEGIN " _
                           & "	       INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL," _
                           & "            ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, FECHAVCTO, LOTE) " _
                           & "	       VALUES(@CODPRODUCTO,@SUCURSALDESTINO,@CANTIDAD,0,@FECHA,NULL,'" & FechaInsert & "',0,NULL, @FECHA2, @LOTE)  " _
                           & " END "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next

            cmd.Parameters.Clear()

            Try
                Dim inventario As Double = funcion.ExecuteScalar("SELECT ISNULL(CODINVENTARIOAPERTURA,0) AS CODIGO FROM APERTURACIERREINVENTARIO WHERE CODSUCURSAL = " & SucursalDestino & " AND FECHAFIN IS NULL")
                If inventario > 0 Then
                    Me.sql = ""
                    Me.sql = "UPDATE TRANFERENCIA SET ACEPTADO = 1, FECHACONFIRMACION = '" & FechaInsert & "', SISTEMA = 1 WHERE CODTRANSFERENCIA = " & CodTransferencia
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Try
                    myTrans.Rollback("InsertarTransferencias")
                Catch ex1 As SqlException
                    If Not myTrans.Connection Is Nothing Then
                        Return 0
                    End If
                End Try
                Return 0
            End Try

            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalOrigen, CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) & "  ", NumeroTransferencia, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa), Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa), importe, detalles.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)

            myTrans.Commit()

            Return CodTransferencia
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarTransferencias")
            Catch ex1 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function


#End Region
End Class
