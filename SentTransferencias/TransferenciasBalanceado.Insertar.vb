Imports System.Data.SqlClient
Imports Funcion
Imports BD
Imports SentAuditoria.ClaseAuditoria

Partial Public Class TransferenciasBalanceado

    Public Function Insertar(ByVal nroTimbrado As String, ByVal codSucursalPertenece As Long, ByVal SucursalOrigen As Long, ByVal SucursalDestino As Long, ByVal TipoComprobante As Long, ByVal NumeroComprobante As String, ByVal Fecha As String, ByVal CodMoneda As Long, _
    ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal detalles As DataTable, ByVal ip As String, ByVal importe As String, ByVal dtEnvase As DataTable, ByVal actualizarProduccionBalanceado As Boolean, ByVal actualizarProduccionProducto As Boolean, ByVal actualizarProduccionDevolucion As Boolean, ByVal CODPOLLITO As Long, _
    ByVal CODPOLLO As Long, ByVal CodLote As String, ByVal CodLoteOrigen As String, ByVal iniciarProduccionPollo As Boolean, ByVal iniciarProduccionPolloProductos As Boolean, ByVal actualizarProduccionEntradaInicialPollito As Boolean, ByVal actualizarProduccionPollo As Boolean, ByVal codveh As String, ByVal codcho As String, ByRef msjerror As String, Optional ByVal CodTicketBal As String = "", _
    Optional ByVal datosBal As DatosBalanza = Nothing) As Long
        ser.Abrir(sqlc)
        'VALORES NECESARIOS PARA VENTA Y OTROS PROCESOS
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim codigo As Long
        Dim NumeroComprobanteGen As String
        Dim cantidadLinea As String
        Dim fechaValidez As String, fechaInicioValidez As String
        Dim nroRef As String = ""
        If CodLoteOrigen = "0" Then
            CodLoteOrigen = "NULL"
        End If
        If CodLote = "0" Then
            CodLote = "NULL"
        End If
        If codcho = "0" Or codcho = "" Then
            codcho = "NULL"
        End If
        If codveh = "0" Or codveh = "" Then
            codveh = "NULL"
        End If
        If nroTimbrado = "0" Or nroTimbrado = "" Then
            nroTimbrado = "NULL"
            fechaValidez = "NULL"
            fechaInicioValidez = "NULL"
        Else
            fechaInicioValidez = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),INICIOVALIDEZ, 103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TipoComprobante & " AND IP = '" & ip & "' AND NROTIMBRADO", nroTimbrado, CodEmpresa)
            If fechaInicioValidez = "0" Then
                fechaInicioValidez = "''"
            Else
                fechaInicioValidez = "'" & fechaInicioValidez & "'"
            End If
            fechaValidez = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ, 103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TipoComprobante & " AND IP = '" & ip & "' AND NROTIMBRADO", nroTimbrado, CodEmpresa)
            If fechaValidez = "0" Then
                fechaValidez = "''"
            Else
                fechaValidez = "'" & fechaValidez & "'"
            End If
        End If
        Try
            'OBTENCION DEL CODIGO NUMERADOR GENERAL
            sql = ""
            sql = "DECLARE @EXISTE INTEGER, " & vbCrLf & _
            "@CONDICION INTEGER, " & vbCrLf & _
            "@NUMEROCOMPROBANTE VARCHAR(25), " & vbCrLf & _
            "@NUMORDEN VARCHAR(25), " & vbCrLf & _
            "@CODIGO AS NUMERIC(18) " & vbCrLf & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) + 1 FROM TRANFERENCIA WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
            "SET @CONDICION = 10 " & vbCrLf & _
            "SET @NUMORDEN = @NUMORDENINICIAL /*(SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
            "WHERE D.CODEMPRESA = " & CodEmpresa & " " & vbCrLf & vbCrLf & _
            "AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
            "AND D.IP = '" & ip & "' " & vbCrLf & _
            "AND D.CODCOMPROBANTE = " & TipoComprobante & ")*/ " & vbCrLf & _
            "WHILE @CONDICION = 10 " & vbCrLf & _
            "	BEGIN " & vbCrLf & _
            "		SELECT @EXISTE=ISNULL(MAX(CODTRANSFERENCIA),0) FROM TRANFERENCIA " & vbCrLf & _
            "       WHERE NUMTRANSFERENCIA = @NUMORDEN AND ( FECHATRANSFERENCIA = '" & Fecha & "' OR YEAR(FECHATRANSFERENCIA) = " & CDate(Fecha).Year & ") AND CODCOMPROBANTE = " & TipoComprobante & " " & vbCrLf & _
            "		IF @EXISTE = 0 " & vbCrLf & _
            "			BEGIN " & vbCrLf & _
            "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf & _
            "				SET @CONDICION=20 " & vbCrLf & _
            "			END " & vbCrLf & _
            "		ELSE " & vbCrLf & _
            "			BEGIN " & vbCrLf & _
            "				SET @NUMORDEN=@NUMORDEN + 1 " & vbCrLf & _
            "			END " & vbCrLf & _
            "		END " & vbCrLf & _
            "INSERT INTO TRANFERENCIA(CODTRANSFERENCIA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
            "NUMTRANSFERENCIA, FECHATRANSFERENCIA, SUCURSALDESTINO,COTIZACION1,COTIZACION2, FECGRA,CODCOMPROBANTE,CODMONEDA, CODSUCLOTE, CODSUCLOTEORIGEN,NROTIMBRADO, VALIDEZ, INICIOVALIDEZ, CODVEHICULO, CODCHOFER) VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & vbCrLf & _
                SucursalOrigen & ", @NUMEROCOMPROBANTE, '" & Fecha & "', " & vbCrLf & _
                SucursalDestino & ", " & Cotizacion1 & ", " & Cotizacion2 & ",GETDATE(), " & vbCrLf & _
                TipoComprobante & ", " & CodMoneda & ", " & CodLote & ", " & CodLoteOrigen & ", @NROTIMBRADO, " & fechaValidez & ", " & fechaInicioValidez & ", @CODVEHICULO, @CODCHOFER ) " & vbCrLf & _
                "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
                "WHERE IP = '" & ip & "' AND CODEMPRESA = " & CodEmpresa & " " & vbCrLf & _
                "AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TipoComprobante & " " & vbCrLf & _
                "SELECT @CODIGO AS CODTRANSFERENCIAS, @NUMEROCOMPROBANTE AS NUMERO "
            Using cmdNumerador As New SqlCommand(sql, sqlc, myTrans)
                cmdNumerador.CommandTimeout = cmd.CommandTimeout
                cmdNumerador.Parameters.AddWithValue("@NUMORDENINICIAL", "" & NumeroComprobante)
                cmdNumerador.Parameters.AddWithValue("@NROTIMBRADO", If(nroTimbrado = "NULL", CObj(DBNull.Value), CObj(nroTimbrado)))
                cmdNumerador.Parameters.AddWithValue("@CODVEHICULO", If(codveh = "NULL", CObj(DBNull.Value), CObj(codveh)))
                cmdNumerador.Parameters.AddWithValue("@CODCHOFER", If(codcho = "NULL", CObj(DBNull.Value), CObj(codcho)))
                dr = cmdNumerador.ExecuteReader
                While dr.Read
                    codigo = dr.Item("CODTRANSFERENCIAS")
                    NumeroComprobanteGen = dr.Item("NUMERO")
                End While
                dr.Close()
            End Using
            Dim fecDet As String = "01" & "/" & CDate(Fecha).Month & "/" & CDate(Fecha).Year
            Dim i As Integer
            For i = 0 To detalles.Rows.Count - 1
                cantidadBruta = CDec(detalles.Rows(i)("CantidadBruta"))
                cantidadBruta = cantidadBruta.Replace(".", "")
                cantidadBruta = cantidadBruta.Replace(",", ".")
                cantidadMinima = CDec(detalles.Rows(i)("CantidadMinima"))
                cantidadMinima = cantidadMinima.Replace(".", "")
                cantidadMinima = cantidadMinima.Replace(",", ".")
                cantidadEnvase = CDec(detalles.Rows(i)("CantidadEnvase"))
                cantidadEnvase = cantidadEnvase.Replace(".", "")
                cantidadEnvase = cantidadEnvase.Replace(",", ".")
                cantidad = CDec(detalles.Rows(i)("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = CDec(detalles.Rows(i)("CostoUltimo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = CDec(detalles.Rows(i)("CostoPromedio"))
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                cantidadLinea = CDec(detalles.Rows(i)("Cantidad"))
                cantidadLinea = cantidadLinea.Replace(".", "")
                cantidadLinea = cantidadLinea.Replace(",", ".")

                sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & vbCrLf & _
                   "DECLARE @CODSUCURSAL NUMERIC(18) " & vbCrLf & _
                   "DECLARE @FECHA VARCHAR(10) " & vbCrLf & _
                   "DECLARE @FEC DATE " & vbCrLf & _
                   "DECLARE @MINFEC DATE " & vbCrLf & _
                   "DECLARE @CANTIDAD NUMERIC(18,5) " & vbCrLf & _
                   " DECLARE @CODLOTE NUMERIC (9,0) " & vbCrLf & _
                   "INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA, CODPRODUCTO, " & vbCrLf & _
                   "CANTIDADBRUTA, CANTIDADMINIMA, CANTIDADTRANFERENCIA, CANTIDADENVASE, " & vbCrLf & _
                   "COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) " & vbCrLf & _
                   "VALUES (" & codigo & "," & detalles.Rows(i)("Codproducto") & ", " & vbCrLf & _
                    "" & cantidadBruta & ", " & cantidadMinima & ", " & cantidad & ", " & cantidadEnvase & ", " & vbCrLf & _
                    "" & costo_promedio & ", " & costo & ", " & detalles.Rows(i)("Lin") & ") " & vbCrLf & _
             " "
                If CodLote <> "NULL" Then

                    sql += "SET @CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & " " & vbCrLf & _
                    "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf & _
                    "SET @FECHA = '" & fecDet & "'" & vbCrLf & _
                    "SET @CANTIDAD  = " & cantidadLinea & " " & vbCrLf & _
                    "SET @CODLOTE = " & CodLote & " " & vbCrLf & _
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf & _
                    "         FROM PRODUCTOSUCURSAL " & vbCrLf & _
                    "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL) " & vbCrLf & _
                    "BEGIN " & vbCrLf & _
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL " & vbCrLf & _
                    "END " & vbCrLf & _
                    "ELSE " & vbCrLf & _
                    "BEGIN " & vbCrLf & _
                    "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf & _
                    "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, CODSUCLOTE) " & vbCrLf & _
                    "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL , NULL)  " & vbCrLf & _
                    "END " & vbCrLf & _
                    " " & vbCrLf & _
                    "SET @CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & " " & vbCrLf & _
                    "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf & _
                     " SET @FEC = ISNULL((select CONVERT(VARCHAR(10),dateadd(day,-1,MIN(fechainicio)), 103) from produccionpollo " & vbCrLf & _
                     " WHERE codproducto = " & CODPOLLITO & " and fechafin is null and codsucursal = " & SucursalDestino & " and codsuclote = " & CodLote & ") " & vbCrLf & _
                     ", CONVERT(VARCHAR(10),dateadd(day,-1,'" & Fecha & "'),103)) " & vbCrLf & _
                     " SET @MINFEC = (SELECT MIN(ULTIMOINVENTARIO) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL =  " & SucursalDestino & ") " & vbCrLf & _
                    "SET @CANTIDAD  = " & cantidadLinea & " " & vbCrLf & _
                    "SET @CODLOTE = " & CodLote & " " & vbCrLf & _
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf & _
                    "FROM PRODUCTOSUCURSAL " & vbCrLf & _
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE ) " & vbCrLf & _
                    "BEGIN " & vbCrLf & _
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL  AND CODSUCLOTE = @CODLOTE  " & vbCrLf & _
                    "	        AND CODPRODUCTO IN (" & CODPOLLITO & "," & CODPOLLO & ")  " & vbCrLf & _
                    "END "
                    If detalles.Rows(i)("Codproducto") = CODPOLLITO Or detalles.Rows(i)("Codproducto") = CODPOLLO Then
                        sql += vbCrLf & "ELSE " & vbCrLf & _
                        "BEGIN " & vbCrLf & _
                        " IF @FEC < @MINFEC BEGIN " & vbCrLf & _
                        "   SET @FECHA = convert(varchar(10),@FEC,103)" & vbCrLf & _
                        "   UPDATE PRODUCTOSUCURSAL SET ULTIMOINVENTARIO = @FECHA WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & SucursalDestino & vbCrLf & _
                        " END" & vbCrLf & _
                        " ELSE BEGIN " & vbCrLf & _
                        "SET @FECHA = convert(varchar(10),@MINFEC,103) " & vbCrLf & _
                        " END" & vbCrLf & _
                        "	       INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf & _
                        "        ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, CODSUCLOTE) " & vbCrLf & _
                        "	       VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL, @CODLOTE )  " & vbCrLf & _
                        " END "
                    End If
                ElseIf CodLoteOrigen <> "NULL" Then
                    sql += "SET @CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & " " & vbCrLf & _
                    "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf & _
                    "SET @FECHA = '" & fecDet & "'" & vbCrLf & _
                    "SET @CANTIDAD  = " & cantidadLinea & " " & vbCrLf & _
                    "SET @CODLOTE = " & CodLoteOrigen & " " & vbCrLf & _
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf & _
                    "         FROM PRODUCTOSUCURSAL " & vbCrLf & _
                    "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE ) " & vbCrLf & _
                    "BEGIN " & vbCrLf & _
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & vbCrLf & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL  AND CODSUCLOTE = @CODLOTE  " & vbCrLf & _
                     "	        AND CODPRODUCTO IN (" & CODPOLLITO & "," & CODPOLLO & ")  " & vbCrLf & _
                    "END "
                    If detalles.Rows(i)("Codproducto") = CODPOLLITO Or detalles.Rows(i)("Codproducto") = CODPOLLO Then
                        sql += "ELSE " & vbCrLf & _
                        "BEGIN " & vbCrLf & _
                        "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf & _
                        "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, CODSUCLOTE) " & vbCrLf & _
                        "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL , @CODLOTE)  " & vbCrLf & _
                        "END "
                    End If
                    sql += " SET @CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & " " & vbCrLf & _
                    "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf & _
                    "SET @FECHA = '" & fecDet & "'" & vbCrLf & _
                    "SET @CANTIDAD  = " & cantidadLinea & " " & vbCrLf & _
                    "SET @CODLOTE = " & CodLoteOrigen & " " & vbCrLf & _
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf & _
                    "FROM PRODUCTOSUCURSAL " & vbCrLf & _
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL ) " & vbCrLf & _
                    "BEGIN " & vbCrLf & _
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL   " & vbCrLf & _
                    "END " & vbCrLf & _
                    "ELSE " & vbCrLf & _
                    "BEGIN " & vbCrLf & _
                    "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf & _
                    "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, CODSUCLOTE) " & vbCrLf & _
                    "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL, NULL )  " & vbCrLf & _
                    "END "
                Else

                    sql += "SET @CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & " " & vbCrLf & _
                    "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf & _
                    "SET @FECHA = '" & fecDet & "'" & vbCrLf & _
                    "SET @CANTIDAD  = " & cantidadLinea & " " & vbCrLf & _
                    "SET @CODLOTE = " & CodLote & " " & vbCrLf & _
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf & _
                    "         FROM PRODUCTOSUCURSAL " & vbCrLf & _
                    "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL) " & vbCrLf & _
                    "BEGIN " & vbCrLf & _
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & vbCrLf & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL " & vbCrLf & _
                    "END " & vbCrLf & _
                    "ELSE " & vbCrLf & _
                    "BEGIN " & vbCrLf & _
                    "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf & _
                    "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE,CODSUCLOTE) " & vbCrLf & _
                    "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL,NULL)  " & vbCrLf & _
                       "END " & vbCrLf & _
                    " " & vbCrLf & _
                    "SET @CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & " " & vbCrLf & _
                    "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf & _
                    "SET @FECHA = '" & fecDet & "'" & vbCrLf & _
                    "SET @CANTIDAD  = " & cantidadLinea & " " & vbCrLf & _
                    "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf & _
                    "FROM PRODUCTOSUCURSAL " & vbCrLf & _
                    "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL ) " & vbCrLf & _
                    "BEGIN " & vbCrLf & _
                    "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf & _
                    "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE IS NULL " & vbCrLf & _
                    "END " & vbCrLf & _
                    "ELSE " & vbCrLf & _
                    "BEGIN " & vbCrLf & _
                    "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf & _
                    "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE,CODSUCLOTE) " & vbCrLf & _
                    "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL,NULL)  " & vbCrLf & _
                   "END "


                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            If actualizarProduccionBalanceado = True Then
                Dim CodProduccion As Long
                If CodLote <> "NULL" Then
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                Else
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                End If
                Dim count As Integer = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                Dim CODMONEDALOTEORIGEN As Long
                CODMONEDALOTEORIGEN = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim cantActParaCosto As Decimal
                cantActParaCosto = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim CantidadReal As Decimal
                Dim CosPromed As Decimal
                Dim Cant As String
                Dim cost_p As String
                Dim costoTotal As Decimal = 0
                For i = 0 To detalles.Rows.Count - 1
                    CantidadReal = detalles.Rows(i)("Cantidad")
                    Cant = Math.Round(CantidadReal, 5).ToString
                    Cant = Cant.Replace(".", "")
                    Cant = Cant.Replace(",", ".")
                    CosPromed = detalles.Rows(i)("CostoPromedio")
                    cost_p = Math.Round(CosPromed, 5).ToString
                    cost_p = cost_p.Replace(".", "")
                    cost_p = cost_p.Replace(",", ".")
                    Dim CantAct As String
                    CantAct = Math.Round(cantActParaCosto, 5).ToString
                    CantAct = CantAct.Replace(".", "")
                    CantAct = CantAct.Replace(",", ".")
                    sql = ""

                    sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                           "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                           "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                           "       VALUES(" & CodProduccion & ", " & count & ", " & _
                           "NULL, " & codigo & ", NULL, " & vbCrLf & _
                           "       '" & Fecha & "', " & Cant & ", " & cost_p & ", " & vbCrLf & _
                           "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i)("CodProducto") & ", " & CantAct & ") " & vbCrLf

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    costoTotal = costoTotal + (CantidadReal * CosPromed)
                    If (i < detalles.Rows.Count) Then
                        count = count + 1
                    End If
                Next
                If CodMoneda <> CODMONEDALOTEORIGEN Then
                    Dim vCotizToma As Decimal
                    vCotizToma = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)

                    costoTotal = costoTotal * Decimal.Parse(Cotizacion1, Globalization.CultureInfo.InvariantCulture) / vCotizToma
                End If
                If cantActParaCosto > 0 Then
                    costoTotal = costoTotal / cantActParaCosto
                End If
                Dim gc As String
                gc = Math.Round(costoTotal, 5).ToString
                gc = gc.Replace(".", "")
                gc = gc.Replace(",", ".")
                If CodLote <> "NULL" Then
                    sql = ""
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & gc & " WHERE CODPRODUCCION = " & CodProduccion
                    If cantActParaCosto > 0 Then
                        sql += "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & gc & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & SucursalDestino & " AND CODSUCLOTE = " & CodLote
                    End If
                Else
                    sql = ""
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & gc & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf
                    If cantActParaCosto > 0 Then
                        sql += "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & gc & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            '**PRODUCCION POLLO FINCA(PRODUCTO/INSUMO HACIA POLLOS)
            If actualizarProduccionProducto = True Then
                Dim CodProduccion As Long
                If CodLoteOrigen <> "NULL" Then
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE = " & CodLoteOrigen & " AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                Else
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                End If
                Dim count As Integer = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                Dim CantidadReal As Decimal
                Dim CosPromed As Decimal
                Dim Cant As String
                Dim cost_p As String
                Dim cantActParaCosto As Decimal
                cantActParaCosto = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                For i = 0 To detalles.Rows.Count - 1
                    If detalles.Rows(i)("CodProducto") = CODPOLLO Then
                        CantidadReal = detalles.Rows(i)("Cantidad")
                        Cant = Math.Round(CantidadReal, 5).ToString
                        Cant = Cant.Replace(".", "")
                        Cant = Cant.Replace(",", ".")
                        CosPromed = detalles.Rows(i)("CostoPromedio")
                        cost_p = Math.Round(CosPromed, 5).ToString
                        cost_p = cost_p.Replace(".", "")
                        cost_p = cost_p.Replace(",", ".")
                        Dim CantAct As String
                        CantAct = Math.Round(cantActParaCosto, 5).ToString
                        CantAct = CantAct.Replace(".", "")
                        CantAct = CantAct.Replace(",", ".")
                        sql = ""
                        sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                               "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                               "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                               "       VALUES(" & CodProduccion & ", " & count & ", " & _
                               "NULL, " & codigo & ", NULL, " & vbCrLf & _
                               "       '" & Fecha & "', " & Cant & ", " & cost_p & ", " & vbCrLf & _
                               "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i)("CodProducto") & ", " & CantAct & ") " & vbCrLf
                        If CodLote <> "NULL" Then
                            sql = sql & " UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & Cant & "" & _
                            "       WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                            "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & cost_p & vbCrLf & _
                            "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
                            "       AND CODSUCLOTE = " & CodLote & "  AND CODSUCURSAL = " & SucursalDestino
                        Else
                            sql = sql & " UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & Cant & "" & _
                            "       WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                            "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & cost_p & vbCrLf & _
                            "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
                            "       AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                        End If

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                    If (i < detalles.Rows.Count) Then
                        count = count + 1
                    End If
                Next
            End If
            If actualizarProduccionDevolucion = True Then
                Dim CodProduccion As Long
                If CodLote <> "NULL" Then
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & CodLoteOrigen & " AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                Else
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                End If
                Dim count As Integer = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                Dim CODMONEDALOTEORIGEN As Long
                CODMONEDALOTEORIGEN = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim CantidadReal As Decimal
                Dim CosPromed As Decimal
                Dim cantActParaCosto As Decimal
                cantActParaCosto = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim Cant As String
                Dim cost_p As String
                Dim costoTotal As Decimal = 0
                For i = 0 To detalles.Rows.Count - 1
                    CantidadReal = detalles.Rows(i)("Cantidad")
                    Cant = Math.Round(CantidadReal, 5).ToString
                    Cant = Cant.Replace(".", "")
                    Cant = Cant.Replace(",", ".")
                    CosPromed = detalles.Rows(i)("CostoPromedio")
                    cost_p = Math.Round(CosPromed, 5).ToString
                    cost_p = cost_p.Replace(".", "")
                    cost_p = cost_p.Replace(",", ".")
                    Dim CantAct As String
                    CantAct = Math.Round(cantActParaCosto, 5).ToString
                    CantAct = CantAct.Replace(".", "")
                    CantAct = CantAct.Replace(",", ".")
                    sql = ""
                    sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                           "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                           "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                           "       VALUES(" & CodProduccion & ", " & count & ", " & _
                           "NULL, " & codigo & ", NULL, " & vbCrLf & _
                           "       '" & Fecha & "', " & Cant & ", " & cost_p & ", " & vbCrLf & _
                           "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i)("CodProducto") & ", " & CantAct & ") "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    costoTotal = costoTotal + (CantidadReal * CosPromed)
                    If (i < detalles.Rows.Count) Then
                        count = count + 1
                    End If
                Next
                If CodMoneda <> CODMONEDALOTEORIGEN Then
                    Dim vCotizToma As Decimal
                    vCotizToma = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                    costoTotal = costoTotal * Decimal.Parse(Cotizacion1, Globalization.CultureInfo.InvariantCulture) / vCotizToma
                End If
                If cantActParaCosto > 0 Then
                    costoTotal = costoTotal / cantActParaCosto
                End If
                Dim gc As String
                gc = Math.Round(costoTotal, 5).ToString
                gc = gc.Replace(".", "")
                gc = gc.Replace(",", ".")
                If CodLote <> "NULL" Then
                    sql = ""
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - " & gc & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                    " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & gc & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & SucursalOrigen & " AND CODSUCLOTE = " & CodLote
                Else
                    sql = ""
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - " & gc & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                    " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & gc & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalOrigen
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            '**INICIAR PRODUCCION POLLO DEL POLLO BALANCEADO
            If iniciarProduccionPollo = True Then
                Dim cantTotalCompra As Decimal = 0
                Dim costoPromedioTotal As Decimal = 0
                Dim cant_total_compra As String
                Dim cost_prom_tot As String
                Dim count As Integer = 0
                sql = ""
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), " & vbCrLf & _
                      "               @NUMPRODUCCION AS NUMERIC(9) " & vbCrLf & _
                      "       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf & _
                      "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf & _
                      "       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf & _
                      "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf
                For i = 0 To detalles.Rows.Count - 1
                    If detalles.Rows(i)("CodProducto") = CODPOLLITO Then
                        count = count + 1
                        cantTotalCompra = cantTotalCompra + CDec(detalles.Rows(i)("Cantidad"))
                        costoPromedioTotal = costoPromedioTotal + CDec(detalles.Rows(i)("CostoPromedio"))
                    End If
                Next
                If count > 0 Then
                    costoPromedioTotal = costoPromedioTotal / count
                End If
                cant_total_compra = Math.Round(cantTotalCompra, 5).ToString
                cant_total_compra = cant_total_compra.Replace(".", "")
                cant_total_compra = cant_total_compra.Replace(",", ".")
                cost_prom_tot = Math.Round(costoPromedioTotal, 5).ToString
                cost_prom_tot = cost_prom_tot.Replace(".", "")
                cost_prom_tot = cost_prom_tot.Replace(",", ".")
                sql += "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf & _
                       "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf & _
                       "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf & _
                       "               VALUES(@CODPRODUCCION, " & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", " & CODPOLLITO & ", " & vbCrLf & _
                       "               @NUMPRODUCCION, '" & Fecha & "', NULL, " & cant_total_compra & ", 0, 0, " & cant_total_compra & ", " & cost_prom_tot & ", GETDATE(), " & _
                       "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & cost_prom_tot & " , " & CodLote & ") " & vbCrLf & _
                       "               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                       "                CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                       "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                       "               VALUES(@CODPRODUCCION, 1,  NULL, " & codigo & ", NULL, " & vbCrLf & _
                       "               '" & Fecha & "', " & cant_total_compra & ", " & cost_prom_tot & ", " & vbCrLf & _
                       "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & CODPOLLITO & ", " & cant_total_compra & ") " & vbCrLf
                If CodLote <> "NULL" Then
                    sql += " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & cost_prom_tot & _
                       "               WHERE CODPRODUCTO = " & CODPOLLITO & _
                             "               AND CODSUCURSAL = " & SucursalDestino & "       AND CODSUCLOTE = " & CodLote
                Else
                    sql += " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & cost_prom_tot & _
                       "               WHERE CODPRODUCTO = " & CODPOLLITO & _
                       "               AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            If iniciarProduccionPolloProductos = True Then
                Dim cantTotalCompra As Decimal = 0
                Dim costoPromedioTotal As Decimal = 0
                Dim total As Decimal
                Dim cant_total_compra As String
                Dim cost_prom_tot As String
                Dim tot As String
                Dim count As Integer = 0
                sql = ""
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), " & vbCrLf & _
                      "               @NUMPRODUCCION AS NUMERIC(9) " & vbCrLf & _
                      "       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf & _
                      "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf & _
                      "       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf & _
                      "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf
                Dim producto As Long = detalles.Rows(0)("CodProducto")
                For i = 0 To detalles.Rows.Count - 1
                    If detalles.Rows(i)("CodProducto") <> CODPOLLITO And detalles.Rows(i)("CodProducto") <> CODPOLLO Then
                        count = count + 1
                        cantTotalCompra = cantTotalCompra + CDec(detalles.Rows(i)("Cantidad"))
                        costoPromedioTotal = costoPromedioTotal + CDec(detalles.Rows(i)("CostoPromedio"))
                        total = total + CDec(detalles.Rows(i)("Cantidad")) * CDec(detalles.Rows(i)("CostoPromedio"))
                    End If
                Next
                tot = Math.Round(total, 5).ToString
                tot = tot.Replace(".", "")
                tot = tot.Replace(",", ".")
                cant_total_compra = Math.Round(cantTotalCompra, 5).ToString
                cant_total_compra = cant_total_compra.Replace(".", "")
                cant_total_compra = cant_total_compra.Replace(",", ".")
                cost_prom_tot = Math.Round(costoPromedioTotal, 5).ToString
                cost_prom_tot = cost_prom_tot.Replace(".", "")
                cost_prom_tot = cost_prom_tot.Replace(",", ".")
                sql += "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf & _
                       "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf & _
                       "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf & _
                       "               VALUES(@CODPRODUCCION, " & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", " & CODPOLLITO & ", " & vbCrLf & _
                       "               @NUMPRODUCCION, '" & Fecha & "', NULL, 0, 0, 0, 0, " & tot & ", GETDATE(), " & _
                       "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", 0 , " & CodLote & ") " & vbCrLf & _
                       "               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                       "                CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                       "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                       "               VALUES(@CODPRODUCCION, 1,  NULL, " & codigo & ", NULL, " & vbCrLf & _
                       "               '" & Fecha & "', " & cant_total_compra & ", " & cost_prom_tot & ", " & vbCrLf & _
                       "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & producto & ", 0) " & vbCrLf
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            If actualizarProduccionPollo = True Then
                Dim CodProduccion As Long
                If CodLote <> "NULL" Then
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL " & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                Else
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                End If
                Dim count As Long = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                Dim CODMONEDALOTEORIGEN As Long
                CODMONEDALOTEORIGEN = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim cantActParaCosto As Decimal
                cantActParaCosto = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim CantidadReal As Decimal
                Dim CosPromed As Decimal
                Dim Cant As String
                Dim cost_p As String
                Dim costoTotal As Decimal = 0
                For i = 0 To detalles.Rows.Count - 1
                    CantidadReal = detalles.Rows(i)("Cantidad")
                    Cant = Math.Round(CantidadReal, 5).ToString
                    Cant = Cant.Replace(".", "")
                    Cant = Cant.Replace(",", ".")
                    CosPromed = detalles.Rows(i)("CostoPromedio")
                    cost_p = Math.Round(CosPromed, 5).ToString
                    cost_p = cost_p.Replace(".", "")
                    cost_p = cost_p.Replace(",", ".")
                    Dim CantAct As String
                    CantAct = Math.Round(cantActParaCosto, 5).ToString
                    CantAct = CantAct.Replace(".", "")
                    CantAct = CantAct.Replace(",", ".")
                    sql = ""
                    sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                           "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                           "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                           "       VALUES(" & CodProduccion & ", " & count & ", " & _
                           "NULL, " & codigo & ", NULL, " & vbCrLf & _
                           "       '" & Fecha & "', " & Cant & ", " & cost_p & ", " & vbCrLf & _
                           "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",        " & detalles.Rows(i)("CodProducto") & ", " & CantAct & ") "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    costoTotal = costoTotal + (CantidadReal * CosPromed)
                    If (i < detalles.Rows.Count) Then
                        count = count + 1
                    End If
                Next
                If CodMoneda <> CODMONEDALOTEORIGEN Then
                    Dim vCotizToma As Decimal
                    vCotizToma = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                    costoTotal = costoTotal * Decimal.Parse(Cotizacion1, Globalization.CultureInfo.InvariantCulture) / vCotizToma
                End If
                If cantActParaCosto > 0 Then
                    costoTotal = costoTotal / cantActParaCosto
                End If
                Dim gc As String
                gc = Math.Round(costoTotal, 5).ToString
                gc = gc.Replace(".", "")
                gc = gc.Replace(",", ".")
                sql = ""
                If CodLote <> "NULL" Then

                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & gc & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                    " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & gc & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino
                Else
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & gc & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                    " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & gc & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                End If


                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            If actualizarProduccionEntradaInicialPollito = True Then
                Dim CodProduccion As Long
                Dim nuevoCosto As String = "0"
                If CodLote <> "NULL" Then
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL " & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                Else
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                End If
                Dim count As Long = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                Dim CODMONEDALOTEORIGEN As Long
                CODMONEDALOTEORIGEN = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim cantActParaCosto As Decimal
                cantActParaCosto = funcion.Descripcion_Tabla("''), (COSTOACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim total As Decimal = funcion.Descripcion_Tabla_Decimal("SUM(CANTIDAD * COSTO)", "PRODUCCIONPOLLODETALLE", "CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ") AND CODPRODUCCION", CodProduccion)
                Dim cantidadComprada As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADCOMPRADA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim CANTIDAD_actual As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim CantidadReal As Decimal = detalles.Rows(0)("Cantidad")
                Dim Cant As String = Math.Round(CantidadReal, 5).ToString, cantAct As String
                Cant = Cant.Replace(".", "")
                Cant = Cant.Replace(",", ".")
                Dim cantActTo As Decimal
                If CANTIDAD_actual = 0 Then
                    cantActTo = CantidadReal
                ElseIf CANTIDAD_actual > 0 Then
                    cantActTo = CANTIDAD_actual + CantidadReal
                End If
                cantAct = Math.Round(cantActTo, 5).ToString
                cantAct = cantAct.Replace(".", "")
                cantAct = cantAct.Replace(",", ".")
                Dim cost_p As Decimal
                For i = 0 To detalles.Rows.Count - 1
                    Dim CANT_GEN As Decimal = detalles.Rows(i)("Cantidad")
                    Dim CantidadReal_act As String = Math.Round(CANT_GEN, 5).ToString
                    CantidadReal_act = CantidadReal_act.Replace(".", "")
                    CantidadReal_act = CantidadReal_act.Replace(",", ".")
                    cost_p = detalles.Rows(i)("CostoPromedio")
                    nuevoCosto = Math.Round(cost_p, 5).ToString
                    nuevoCosto = nuevoCosto.Replace(".", "")
                    nuevoCosto = nuevoCosto.Replace(",", ".")
                    sql = ""
                    sql = "  INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA," & _
                     "      CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                     "     FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                     "  VALUES(" & CodProduccion & ", " & count & ", " & _
                            "NULL, " & codigo & ", NULL, " & vbCrLf & _
                     "     '" & Fecha & "', " & CantidadReal_act & ", " & nuevoCosto & ", " & vbCrLf & _
                     "     " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ",      " & CODPOLLITO & ", " & cantAct & ") "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    If (i < detalles.Rows.Count) Then
                        count = count + 1
                    End If
                Next
                If CodMoneda <> CODMONEDALOTEORIGEN Then
                    Dim vCotizToma As Decimal
                    vCotizToma = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                    cost_p = cost_p * Decimal.Parse(Cotizacion1, Globalization.CultureInfo.InvariantCulture) / vCotizToma
                End If
                Dim nuevoCostoFinal As Decimal
                If CANTIDAD_actual = 0 Then
                    nuevoCostoFinal = cost_p + (cantActParaCosto / CantidadReal)
                ElseIf CANTIDAD_actual > 0 Then
                    Dim cantNueva As Decimal = cantidadComprada + CantidadReal
                    nuevoCostoFinal = cantActParaCosto + total * ((cantidadComprada - cantNueva) / (cantidadComprada * cantNueva))

                End If

                Dim gc As String
                gc = Math.Round(nuevoCostoFinal, 5).ToString
                gc = gc.Replace(".", "")
                gc = gc.Replace(",", ".")
                sql = ""
                If CodLote <> "NULL" Then
                    If CANTIDAD_actual = 0 Then
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & gc & " ,COSTOINICIAL = " & nuevoCosto & vbCrLf & _
                               " ,CANTIDADCOMPRADA = " & Cant & vbCrLf & _
                               " ,CANTIDADACTUAL = " & Cant & vbCrLf & _
                               " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                               " " & vbCrLf & _
                               " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & gc & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino & vbCrLf & _
                               " " & vbCrLf & _
                               " UPDATE PRODUCCIONPOLLODETALLE SET CANTIDADFECHA = " & Cant & " WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ")" & vbCrLf & _
                               " AND CODPRODUCCION = " & CodProduccion
                    ElseIf CANTIDAD_actual > 0 Then
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & gc & " ,COSTOINICIAL = " & nuevoCosto & vbCrLf & _
                               " ,CANTIDADCOMPRADA = CANTIDADCOMPRADA + " & Cant & vbCrLf & _
                               " ,CANTIDADACTUAL = CANTIDADACTUAL + " & Cant & vbCrLf & _
                               " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                               " " & vbCrLf & _
                               " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & gc & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino
                    End If
                Else
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & gc & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                    " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & gc & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                End If


                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            If CodTicketBal <> "" And CodTicketBal <> "0" Then
                Using cmdTicket As New SqlCommand("", sqlc, myTrans)
                    cmdTicket.CommandTimeout = cmd.CommandTimeout
                    cmdTicket.Parameters.AddWithValue("@CODTICKETBAL", CodTicketBal)
                    sql = ""
                    sql = " UPDATE TRANFERENCIA SET CODTICKETBAL = @CODTICKETBAL WHERE CODTRANSFERENCIA = " & codigo
                    cmdTicket.CommandText = sql
                    cmdTicket.ExecuteNonQuery()

                    sql = ""
                    sql = " UPDATE TRANSFERENCIABALANCEADO SET ESTADO = 1  WHERE CODTICKETBAL = @CODTICKETBAL"
                    cmdTicket.CommandText = sql
                    cmdTicket.ExecuteNonQuery()
                End Using
            ElseIf CodTicketBal = "" Or CodTicketBal = "0" Then
                If Not datosBal Is Nothing Then

                    Dim campoVal As String = If(IsDBNull(detalles.Rows(0)("codigo")), "", detalles.Rows(0)("codigo"))
                    Dim campoCant As Object = If(detalles.Rows(0)("cantidad") Is Nothing, "", detalles.Rows(0)("cantidad"))

                    Dim cantidadB As String = Replace(Replace(CStr(campoCant), ".", ""), ",", ".")
                    sql = ""
                    sql = " DECLARE @CODTICKETBAL AS NUMERIC(9)   SET @CODTICKETBAL = (SELECT ISNULL(MAX(CODTICKETBAL), 0) + 1 FROM TRANSFERENCIABALANCEADO)  INSERT INTO TRANSFERENCIABALANCEADO (CODTICKETBAL, NUMBASCULA, NUMTICKETBAL, EMPRESAORIGEN, EMPRESADESTINO, " & _
                            "  NUMREMISION, CHOFER, CICHOFER, CHAPA, NUMPRODUCTO, PESONETO, PRECINTAN1, PRECINTAN2, PRECINTAN3, PRECINTAN4, " & _
                            "   PRECINTAN5, PRECINTAN6, PRECINTALAT1, PRECINTALAT2, PRECINTALAT3, PRECINTALAT4, PRECINTALAT5, " & _
                            "  PRECINTALAT6, PRECINTALAT7, PRECINTALAT8 , PRECINTAAUX1,  PRECINTAAUX2,  " & _
                            "FECHA, ESTADO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                            " VALUES (@CODTICKETBAL, @NUMBASCULA, '' , @EMPRESAORIGEN, @EMPRESADESTINO , @NUMREMISION , @CHOFER , @CICHOFER, @CHAPA, @NUMPRODUCTO, " & cantidadB & " ,  @PRECINTAN1 , @PRECINTAN2 , @PRECINTAN3 , @PRECINTAN4 , @PRECINTAN5 , @PRECINTAN6 , @PRECINTALAT1 , @PRECINTALAT2 , @PRECINTALAT3 , @PRECINTALAT4 , @PRECINTALAT5 , @PRECINTALAT6 , @PRECINTALAT7 , @PRECINTALAT8 , @PRECINTAAUX1 , @PRECINTAAUX2 ,  '" & Fecha & "', 0 , " & CodUsuario & ", " & CodEmpresa & ", GETDATE()) UPDATE TRANFERENCIA SET CODTICKETBAL = @CODTICKETBAL WHERE CODTRANSFERENCIA = " & codigo & " "


                    Using cmdTicket As New SqlCommand(sql, sqlc, myTrans)
                        cmdTicket.CommandTimeout = cmd.CommandTimeout
                        cmdTicket.Parameters.AddWithValue("@NUMBASCULA", "" & datosBal.numeroBascula)
                        cmdTicket.Parameters.AddWithValue("@EMPRESAORIGEN", "" & funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalOrigen, CodEmpresa))
                        cmdTicket.Parameters.AddWithValue("@EMPRESADESTINO", "" & funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa))
                        cmdTicket.Parameters.AddWithValue("@NUMREMISION", "" & NumeroComprobante)
                        cmdTicket.Parameters.AddWithValue("@CHOFER", "" & datosBal.desChofer)
                        cmdTicket.Parameters.AddWithValue("@CICHOFER", "" & datosBal.ciChofer)
                        cmdTicket.Parameters.AddWithValue("@CHAPA", "" & datosBal.chapaVehiculo)
                        cmdTicket.Parameters.AddWithValue("@NUMPRODUCTO", "" & campoVal)
                        cmdTicket.Parameters.AddWithValue("@PRECINTAN1", "" & datosBal.precintasArriba(0).Trim)
                        cmdTicket.Parameters.AddWithValue("@PRECINTAN2", "" & datosBal.precintasArriba(1))
                        cmdTicket.Parameters.AddWithValue("@PRECINTAN3", "" & datosBal.precintasArriba(2))
                        cmdTicket.Parameters.AddWithValue("@PRECINTAN4", "" & datosBal.precintasArriba(3))
                        cmdTicket.Parameters.AddWithValue("@PRECINTAN5", "" & datosBal.precintasArriba(4).Trim)
                        cmdTicket.Parameters.AddWithValue("@PRECINTAN6", "" & datosBal.precintasArriba(5))
                        cmdTicket.Parameters.AddWithValue("@PRECINTALAT1", "" & datosBal.precintasLaterales(0))
                        cmdTicket.Parameters.AddWithValue("@PRECINTALAT2", "" & datosBal.precintasLaterales(1))
                        cmdTicket.Parameters.AddWithValue("@PRECINTALAT3", "" & datosBal.precintasLaterales(2))
                        cmdTicket.Parameters.AddWithValue("@PRECINTALAT4", "" & datosBal.precintasLaterales(3))
                        cmdTicket.Parameters.AddWithValue("@PRECINTALAT5", "" & datosBal.precintasLaterales(4))
                        cmdTicket.Parameters.AddWithValue("@PRECINTALAT6", "" & datosBal.precintasLaterales(5))
                        cmdTicket.Parameters.AddWithValue("@PRECINTALAT7", "" & datosBal.precintasLaterales(6))
                        cmdTicket.Parameters.AddWithValue("@PRECINTALAT8", "" & datosBal.precintasLaterales(7))
                        cmdTicket.Parameters.AddWithValue("@PRECINTAAUX1", "" & datosBal.precintasAux(0))
                        cmdTicket.Parameters.AddWithValue("@PRECINTAAUX2", "" & datosBal.precintasAux(1))
                        cmdTicket.ExecuteNonQuery()
                    End Using
                End If
            End If

            Dim electronico As Int16
            electronico = funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa)
            If electronico = 1 Then
                sql = " SP_TRANSFERENCIA_GUARDA_XML " & codigo & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalOrigen, CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) & _
            "  ", NumeroComprobanteGen, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa), Cotizacion1, _
            Cotizacion2, Fecha, Now.ToShortDateString, funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodLote, CodEmpresa) & "  SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa) & "  Codigoticket: " & CodTicketBal, _
            importe, detalles.Rows.Count, SModulos.Transferencias, SValForm.Panel, _
            SIniVal.Vacio, CodUsuario, CodEmpresa, cmd)
            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            msjerror = ex.ToString
            Try
                myTrans.Rollback("InsertarTransferencias")
            Catch exc As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
