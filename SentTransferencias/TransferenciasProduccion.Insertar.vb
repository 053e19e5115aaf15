Imports System.Data.SqlClient
Imports System.Globalization
Imports Funcion.FuncionesSystem
Imports SentAuditoria.FuncionesSystem.Auditoria
Partial Public Class TransferenciasProduccion
    Private Shared Function LiteralTexto(ByVal valor As String) As String
        Return "'" & If(valor, "").Replace("'", "''") & "'"
    End Function

    Private Shared Function LiteralNumerico(ByVal valor As String) As String
        Dim numero As Decimal
        If String.Equals(If(valor, "").Trim(), "NULL", StringComparison.OrdinalIgnoreCase) OrElse _
           Decimal.TryParse(valor, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, numero) Then
            Return valor
        End If
        Throw New ArgumentException("Valor numérico no válido.")
    End Function

    Public Function Insertar(ByVal nroTimbrado As String, _
                             ByVal codSucursalPertenece As Long, _
                             ByVal SucursalOrigen As Long, _
                             ByVal SucursalDestino As Long, _
                             ByVal TipoComprobante As Long, _
                             ByVal NumeroComprobante As String, _
                             ByVal Fecha As String, _
                             ByVal CodMoneda As Long, _
                             ByVal Cotizacion1 As String, _
                             ByVal Cotizacion2 As String, _
                             ByVal CodEmpresa As Long, _
                             ByVal CodUsuario As Long, _
                             ByVal detalles As DataTable, _
                             ByVal ip As String, _
                             ByVal importe As String, _
                             ByVal dtEnvase As DataTable, _
                             ByVal actualizarProduccionBalanceado As Boolean, _
                             ByVal actualizarProduccionProducto As Boolean, _
                             ByVal actualizarProduccionDevolucion As Boolean, _
                             ByVal CODPOLLITO As Long, _
                             ByVal CODPOLLO As Long, _
                             ByVal CodLote As String, _
                             ByVal CodLoteOrigen As String, _
                             ByVal iniciarProduccionPollo As Boolean, _
                             ByVal iniciarProduccionPolloProductos As Boolean, _
                             ByVal actualizarProduccionEntradaInicialPollito As Boolean, _
                             ByVal actualizarProduccionPollo As Boolean, _
                             ByVal codveh As String, _
                             ByVal codchofer As String, _
                             Optional ByVal CodTicketBal As String = "") As Long

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim CodigoInsertado As Long
        Dim nroTransferencia As String
        Dim cant As String
        Dim CodProductoCantidadFecha As Long
        Dim temp As String = ""
        Dim Validez, Iniciovalidez As String
        If CodLoteOrigen = "0" Then
            CodLoteOrigen = "NULL"
        End If
        If CodLote = "0" Then
            CodLote = "NULL"
        End If
        If nroTimbrado = "0" Or nroTimbrado = "" Then
            nroTimbrado = "NULL"
            Validez = "NULL"
            Iniciovalidez = "NULL"
        Else
            Iniciovalidez = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),INICIOVALIDEZ, 103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TipoComprobante & " AND IP = " & LiteralTexto(ip) & " AND NROTIMBRADO", nroTimbrado, CodEmpresa)
            If Iniciovalidez = "0" Then
                Iniciovalidez = "''"
            Else
                Iniciovalidez = "'" & Iniciovalidez & "'"
            End If
            Validez = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ, 103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TipoComprobante & " AND IP = " & LiteralTexto(ip) & " AND NROTIMBRADO", nroTimbrado, CodEmpresa)
            If Validez = "0" Then
                Validez = "''"
            Else
                Validez = "'" & Validez & "'"
            End If
            nroTimbrado = LiteralTexto(nroTimbrado)
        End If
        Dim Control As Short
        Dim MesFecha As String
        Try
            Cotizacion1 = LiteralNumerico(Cotizacion1)
            Cotizacion2 = LiteralNumerico(Cotizacion2)
            CodLote = LiteralNumerico(CodLote)
            CodLoteOrigen = LiteralNumerico(CodLoteOrigen)
            codveh = LiteralNumerico(codveh)
            codchofer = LiteralNumerico(codchofer)

            sql = ""
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE VARCHAR(25), @NUMORDEN VARCHAR(25), @CODIGO AS NUMERIC(18)" & _
                  " SET @CODIGO = (SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) + 1 FROM TRANFERENCIA WITH (UPDLOCK, HOLDLOCK))" & _
                  " SET @CONDICION = 10 SET @NUMORDEN = " & LiteralTexto(NumeroComprobante) & " " & _
                  "/*(SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & CodEmpresa & " AND D.CODSUCURSAL = " & codSucursalPertenece & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & TipoComprobante & ")*/" & _
                  " WHILE @CONDICION = 10 " & _
                  "	BEGIN " & _
                  "		SELECT @EXISTE=ISNULL(MAX(CODTRANSFERENCIA),0) FROM TRANFERENCIA " & _
                  "       WHERE NUMTRANSFERENCIA = @NUMORDEN " & _
                  "AND ( FECHATRANSFERENCIA = '" & Fecha & "' OR YEAR(FECHATRANSFERENCIA) = " & CDate(Fecha).Year & ") AND CODCOMPROBANTE = " & TipoComprobante & " " & _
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
                  "INSERT INTO TRANFERENCIA(CODTRANSFERENCIA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, NUMTRANSFERENCIA, FECHATRANSFERENCIA, SUCURSALDESTINO,COTIZACION1,COTIZACION2, FECGRA,CODCOMPROBANTE,CODMONEDA, CODSUCLOTE, CODSUCLOTEORIGEN,NROTIMBRADO, VALIDEZ, INICIOVALIDEZ, CODVEHICULO, CODCHOFER) " & _
                  "VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalOrigen & ", @NUMEROCOMPROBANTE, '" & Fecha & "', " & SucursalDestino & ", " & Cotizacion1 & ", " & Cotizacion2 & ",GETDATE(), " & _
                  TipoComprobante & ", " & CodMoneda & ", " & CodLote & ", " & CodLoteOrigen & ", " & nroTimbrado.Trim() & ", " & Validez & ", " & Iniciovalidez & " , " & codveh & ", " & codchofer & ")" & _
                  " UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE" & _
                  " WHERE IP = " & LiteralTexto(ip) & _
                  " AND CODEMPRESA = " & CodEmpresa & _
                  " AND CODSUCURSAL = " & codSucursalPertenece & _
                  " AND CODCOMPROBANTE = " & TipoComprobante & _
                  " SELECT @CODIGO AS CODTRANSFERENCIAS, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql

            dr = cmd.ExecuteReader
            While dr.Read
                CodigoInsertado = CLng(dr("CODTRANSFERENCIAS"))
                nroTransferencia = CStr(dr("NUMERO"))
            End While
            dr.Close()

            MesFecha = "01" & "/" & CDate(Fecha).Month & "/" & CDate(Fecha).Year

            For I As Int32 = 0 To detalles.Rows.Count - 1
                cantidadBruta = CDec(detalles.Rows(I).Item("CantidadBruta"))
                cantidadBruta = cantidadBruta.Replace(".", "")
                cantidadBruta = cantidadBruta.Replace(",", ".")

                cantidadMinima = CDec(detalles.Rows(I).Item("CantidadMinima"))
                cantidadMinima = cantidadMinima.Replace(".", "")
                cantidadMinima = cantidadMinima.Replace(",", ".")

                cantidadEnvase = CDec(detalles.Rows(I).Item("CantidadEnvase"))
                cantidadEnvase = cantidadEnvase.Replace(".", "")
                cantidadEnvase = cantidadEnvase.Replace(",", ".")

                cantidad = CDec(detalles.Rows(I).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = CDec(detalles.Rows(I).Item("CostoUltimo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costo_promedio = CDec(detalles.Rows(I).Item("CostoPromedio"))
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                cant = CDec(detalles.Rows(I).Item("Cantidad"))
                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")

                'Inserta en transferenciadetalle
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
                    "VALUES (" & CodigoInsertado & "," & detalles.Rows(I).Item("Codproducto") & ", " & vbCrLf & _
                    "" & cantidadBruta & ", " & cantidadMinima & ", " & cantidad & ", " & cantidadEnvase & ", " & vbCrLf & _
                    "" & costo_promedio & ", " & costo & ", " & detalles.Rows(I).Item("Lin") & ") " & vbCrLf & _
                    " "

                If CodLote <> "NULL" And CodLote <> CodLoteOrigen Then
                    'Resta el stock en la sucursal origen
                    sql = sql & "SET @CODPRODUCTO = " & detalles.Rows(I).Item("Codproducto") & " " & vbCrLf & _
                                            "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf & _
                                            "SET @FECHA = '" & MesFecha & "'" & vbCrLf & _
                                            "SET @CANTIDAD  = " & cant & " " & vbCrLf & _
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
                                           "SET @CODPRODUCTO = " & detalles.Rows(I).Item("Codproducto") & " " & vbCrLf & _
                                           "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf & _
                                           " SET @FEC = ISNULL((select CONVERT(VARCHAR(10),dateadd(day,-1,MIN(fechainicio)), 103) from produccionpollo " & vbCrLf & _
                                           " WHERE codproducto = " & CODPOLLITO & " and fechafin is null and codsucursal = " & SucursalDestino & " and codsuclote = " & CodLote & ") " & vbCrLf & _
                                           ", CONVERT(VARCHAR(10),dateadd(day,-1,'" & Fecha & "'),103)) " & vbCrLf & _
                                           " SET @MINFEC = (SELECT MIN(ULTIMOINVENTARIO) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL =  " & SucursalDestino & ") " & vbCrLf & _
                                           "SET @CANTIDAD  = " & cant & " " & vbCrLf & _
                                           "SET @CODLOTE = " & CodLote & " " & vbCrLf & _
                                           "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf & _
                                           "FROM PRODUCTOSUCURSAL " & vbCrLf & _
                                           "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE ) " & vbCrLf & _
                                           "BEGIN " & vbCrLf & _
                                           "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf & _
                                           "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL  AND CODSUCLOTE = @CODLOTE  " & vbCrLf & _
                                           "	        AND CODPRODUCTO IN (" & CODPOLLITO & "," & CODPOLLO & ")  " & vbCrLf & _
                                           "END "

                    If detalles.Rows(I).Item("Codproducto") = CODPOLLITO Or detalles.Rows(I).Item("Codproducto") = CODPOLLO Then
                        sql = sql & vbCrLf & _
                                           "ELSE " & vbCrLf & _
                                       "BEGIN " & vbCrLf & _
                                         " IF @FEC < @MINFEC BEGIN " & vbCrLf & _
                                         "   SET @FECHA = convert(varchar(10),@FEC,103)" & vbCrLf & _
                                         "   UPDATE PRODUCTOSUCURSAL SET ULTIMOINVENTARIO = @FECHA WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & SucursalDestino & vbCrLf & _
                                         " END" & vbCrLf & _
                                         " ELSE IF @FEC > @MINFEC  BEGIN " & vbCrLf & _
                                         "    SET @FECHA = convert(varchar(10),@MINFEC,103) " & vbCrLf & _
                                         " END" & vbCrLf & _
                                         " ELSE BEGIN " & vbCrLf & _
                                         "    SET @FECHA = convert(varchar(10),@FEC,103) " & vbCrLf & _
                                         " END" & vbCrLf & _
                                       "	       INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf & _
                                       "        ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, CODSUCLOTE) " & vbCrLf & _
                                       "	       VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL, @CODLOTE )  " & vbCrLf & _
                                       " END "

                    End If

                ElseIf CodLoteOrigen <> "NULL" And CodLote <> CodLoteOrigen Then
                    'Resta el stock en la sucursal origen
                    sql = sql & "SET @CODPRODUCTO = " & detalles.Rows(I).Item("Codproducto") & " " & vbCrLf & _
                                            "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf & _
                                            "SET @FECHA = '" & MesFecha & "'" & vbCrLf & _
                                            "SET @CANTIDAD  = " & cant & " " & vbCrLf & _
                                            "SET @CODLOTE = " & CodLoteOrigen & " " & vbCrLf & _
                                           "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf & _
                                           "         FROM PRODUCTOSUCURSAL " & vbCrLf & _
                                           "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE ) " & vbCrLf & _
                                           "BEGIN " & vbCrLf & _
                                           "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & vbCrLf & _
                                           "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL  AND CODSUCLOTE = @CODLOTE  " & vbCrLf & _
                                           "	        AND CODPRODUCTO IN (" & CODPOLLITO & "," & CODPOLLO & ")  " & vbCrLf & _
                                           "END "
                    If detalles.Rows(I).Item("Codproducto") = CODPOLLITO Or detalles.Rows(I).Item("Codproducto") = CODPOLLO Then

                        sql = sql & "ELSE " & vbCrLf & _
                                            "BEGIN " & vbCrLf & _
                                            "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf & _
                                            "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE, CODSUCLOTE) " & vbCrLf & _
                                            "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL , @CODLOTE)  " & vbCrLf & _
                                            "END "
                    End If
                    'Suma el stock en la sucursal destino
                    sql = sql & " SET @CODPRODUCTO = " & detalles.Rows(I).Item("Codproducto") & " " & vbCrLf & _
                                            "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf & _
                                            "SET @FECHA = '" & MesFecha & "'" & vbCrLf & _
                                            "SET @CANTIDAD  = " & cant & " " & vbCrLf & _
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
                ElseIf CodLote = CodLoteOrigen And CodLote <> "NULL" Then
                    'Resta el stock en la sucursal origen
                    sql = sql & "SET @CODPRODUCTO = " & detalles.Rows(I).Item("Codproducto") & " " & vbCrLf & _
                                            "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf & _
                                            "SET @FECHA = '" & MesFecha & "'" & vbCrLf & _
                                            "SET @CANTIDAD  = " & cant & " " & vbCrLf & _
                                            "SET @CODLOTE = " & CodLote & " " & vbCrLf & _
                                           "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf & _
                                           "         FROM PRODUCTOSUCURSAL " & vbCrLf & _
                                           "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE ) " & vbCrLf & _
                                           "BEGIN " & vbCrLf & _
                                           "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & vbCrLf & _
                                           "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE " & vbCrLf & _
                                           "END " & vbCrLf & _
                                           "ELSE " & vbCrLf & _
                                           "BEGIN " & vbCrLf & _
                                           "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf & _
                                           "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE,CODSUCLOTE) " & vbCrLf & _
                                           "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL,@CODLOTE)  " & vbCrLf & _
                                           "END " & vbCrLf & _
                                           " " & vbCrLf & _
                                           "SET @CODPRODUCTO = " & detalles.Rows(I).Item("Codproducto") & " " & vbCrLf & _
                                            "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf & _
                                            "SET @FECHA = '" & MesFecha & "'" & vbCrLf & _
                                            "SET @CANTIDAD  = " & cant & " " & vbCrLf & _
                                           "IF EXISTS(SELECT CODPRODUCTO " & vbCrLf & _
                                           "FROM PRODUCTOSUCURSAL " & vbCrLf & _
                                           "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE ) " & vbCrLf & _
                                           "BEGIN " & vbCrLf & _
                                           "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf & _
                                           "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL AND CODSUCLOTE = @CODLOTE " & vbCrLf & _
                                           "END " & vbCrLf & _
                                           "ELSE " & vbCrLf & _
                                           "BEGIN " & vbCrLf & _
                                           "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & vbCrLf & _
                                           "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE,CODSUCLOTE) " & vbCrLf & _
                                           "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL,@CODLOTE)  " & vbCrLf & _
                                           "END "
                Else
                    'Resta el stock en la sucursal origen
                    sql = sql & "SET @CODPRODUCTO = " & detalles.Rows(I).Item("Codproducto") & " " & vbCrLf & _
                                            "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf & _
                                            "SET @FECHA = '" & MesFecha & "'" & vbCrLf & _
                                            "SET @CANTIDAD  = " & cant & " " & vbCrLf & _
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
                                           "SET @CODPRODUCTO = " & detalles.Rows(I).Item("Codproducto") & " " & vbCrLf & _
                                            "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf & _
                                            "SET @FECHA = '" & MesFecha & "'" & vbCrLf & _
                                            "SET @CANTIDAD  = " & cant & " " & vbCrLf & _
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

            sql = ""
            For I As Int32 = 0 To dtEnvase.Rows.Count - 1

                cantidad = CDec(dtEnvase.Rows(I).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                peso = CDec(dtEnvase.Rows(I).Item("Peso"))
                peso = peso.Replace(".", "")
                peso = peso.Replace(",", ".")

                CodProductoCantidadFecha = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "ENVASE", "CODENVASE", dtEnvase.Rows(I).Item("CodEnvase").ToString())

                sql = ""

                sql = "INSERT INTO TRANSFERENCIAENVASE(CODPRODUCTO, CODTRANSFERENCIA, LINEANUMERO, CODENVASE, CANTIDAD, PESO, CONTROLARPESO, LOTE , CONTROLARSTOCK) " & _
                "VALUES(" & dtEnvase.Rows(I).Item("CodProducto") & ", " & "" & CodigoInsertado & ", " & "" & dtEnvase.Rows(I).Item("Lin") & ", " & "" & dtEnvase.Rows(I).Item("CodEnvase") & ", " & _
                "" & cantidad & ", " & peso & ", " & "" & dtEnvase.Rows(I).Item("ControlarPeso") & ", " & LiteralTexto(Convert.ToString(dtEnvase.Rows(I).Item("LOTE"))) & " , " & "" & dtEnvase.Rows(I).Item("ControlarStock") & ")" & vbCrLf

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                If CodProductoCantidadFecha <> 0 Then

                    sql = ""

                    sql = sql & "DECLARE @CODPRODUCTO NUMERIC(18) " & vbCrLf & _
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & vbCrLf & _
                    "DECLARE @FECHA VARCHAR(10) " & vbCrLf & _
                    "DECLARE @FEC DATE " & vbCrLf & _
                    "DECLARE @MINFEC DATE " & vbCrLf & _
                    "DECLARE @CANTIDAD NUMERIC(18,5) " & vbCrLf & _
                    " DECLARE @CODLOTE NUMERIC (9,0) " & vbCrLf & _
                    "SET @CODPRODUCTO = " & CodProductoCantidadFecha & " " & vbCrLf & _
                   "SET @CODSUCURSAL = " & SucursalOrigen & " " & vbCrLf & _
                   "SET @FECHA = '" & MesFecha & "'" & vbCrLf & _
                   "SET @CANTIDAD  = " & cantidad & " " & vbCrLf & _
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
                   "SET @CODPRODUCTO = " & CodProductoCantidadFecha & " " & vbCrLf & _
                   "SET @CODSUCURSAL = " & SucursalDestino & " " & vbCrLf & _
                   "SET @FECHA = '" & MesFecha & "'" & vbCrLf & _
                   "SET @CANTIDAD  = " & cantidad & " " & vbCrLf & _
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
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Else
                    If temp.IndexOf(dtEnvase.Rows(I).Item("NumEnvase").ToString.Trim()) <= 0 Then
                        temp = temp & " " & dtEnvase.Rows(I).Item("NumEnvase").ToString.Trim() & ","
                    End If
                End If
            Next

            If actualizarProduccionBalanceado Then
                If funcion.Es_sucursalProduccion(SucursalDestino, CodEmpresa) >= 1 Then
                    Dim costoAgregarProducto As Decimal
                    Dim CodProduccion As Long
                    Dim lineaNumero As Integer
                    Dim CodMonedaProduccion As Long
                    Dim cantidadActualProduccion As Decimal
                    Dim cantidadProductoActualString As String
                    Dim costoProductoActualString As String
                    Dim costoProductoActual As Decimal
                    Dim cantidadProductoActual As Decimal
                    Dim cantidadActualProduccionString As String
                    Dim cotizacionProduccion As Decimal
                    Dim costoAgregarProductoString As String
                    If CodLote <> "NULL" Then
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If

                    lineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                    CodMonedaProduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa)
                    cantidadActualProduccion = CDec(funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    For I As Int32 = 0 To detalles.Rows.Count - 1
                        cantidadProductoActual = CDec(detalles.Rows(I).Item("Cantidad"))
                        cantidadProductoActualString = Math.Round(cantidadProductoActual, 5).ToString()
                        cantidadProductoActualString = cantidadProductoActualString.Replace(".", "")
                        cantidadProductoActualString = cantidadProductoActualString.Replace(",", ".")

                        costoProductoActual = CDec(detalles.Rows(I).Item("CostoPromedio"))
                        costoProductoActualString = Math.Round(costoProductoActual, 5).ToString()
                        costoProductoActualString = costoProductoActualString.Replace(".", "")
                        costoProductoActualString = costoProductoActualString.Replace(",", ".")

                        cantidadActualProduccionString = Math.Round(cantidadActualProduccion, 5).ToString()
                        cantidadActualProduccionString = cantidadActualProduccionString.Replace(".", "")
                        cantidadActualProduccionString = cantidadActualProduccionString.Replace(",", ".")

                        sql = ""
                        sql = " INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                        "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                        "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                        "       VALUES(" & CodProduccion & ", " & lineaNumero & ", NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                        "       '" & Fecha & "', " & cantidadProductoActualString & ", " & costoProductoActualString & ", " & vbCrLf & _
                        "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & _
                        "       " & detalles.Rows(I).Item("CodProducto") & ", " & cantidadActualProduccionString & ") " & vbCrLf
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        costoAgregarProducto = costoAgregarProducto + (cantidadProductoActual * costoProductoActual)
                        If I < detalles.Rows.Count Then
                            lineaNumero = lineaNumero + 1
                        End If
                    Next


                    If CodMoneda <> CodMonedaProduccion Then
                        cotizacionProduccion = CDec(funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa))
                        costoAgregarProducto = costoAgregarProducto * Decimal.Parse(Cotizacion1, CultureInfo.InvariantCulture) / cotizacionProduccion
                    End If

                    If cantidadActualProduccion > 0 Then
                        costoAgregarProducto = costoAgregarProducto / cantidadActualProduccion
                    End If

                    costoAgregarProductoString = Math.Round(costoAgregarProducto, 5).ToString()
                    costoAgregarProductoString = costoAgregarProductoString.Replace(".", "")
                    costoAgregarProductoString = costoAgregarProductoString.Replace(",", ".")

                    If CodLote <> "NULL" Then
                        sql = ""
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & costoAgregarProductoString & " WHERE CODPRODUCCION = " & CodProduccion
                        If cantidadActualProduccion > 0 Then
                            sql = sql & "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & costoAgregarProductoString & " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCURSAL = " & SucursalDestino & " AND CODSUCLOTE = " & CodLote
                        End If

                    Else
                        sql = ""
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & costoAgregarProductoString & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                            "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & costoAgregarProductoString & " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Else
                    Dim cantidadActualProduccion As Decimal
                    Dim cotizacionProduccion As Decimal
                    Dim costoAgregarProductoString As String
                    Dim costoAgregarProducto As Decimal
                    Dim cantidadActualProduccionString As String
                    Dim CodProduccion As Long
                    Dim CodMonedaProduccion As Long
                    Dim cantidadProductoActual As Decimal
                    Dim cantidadProductoActualString As String
                    Dim costoProductoActual As Decimal
                    Dim costoProductoActualString As String
                    Dim lineaNumero As Integer
                    If CodLote <> "NULL" Then
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If

                    lineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                    CodMonedaProduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                    cantidadActualProduccion = CDec(funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    For I As Int32 = 0 To detalles.Rows.Count - 1
                        cantidadProductoActual = CDec(detalles.Rows(I).Item("Cantidad"))
                        cantidadProductoActualString = Math.Round(cantidadProductoActual, 5).ToString()
                        cantidadProductoActualString = cantidadProductoActualString.Replace(".", "")
                        cantidadProductoActualString = cantidadProductoActualString.Replace(",", ".")

                        costoProductoActual = CDec(detalles.Rows(I).Item("CostoPromedio"))
                        costoProductoActualString = Math.Round(costoProductoActual, 5).ToString()
                        costoProductoActualString = costoProductoActualString.Replace(".", "")
                        costoProductoActualString = costoProductoActualString.Replace(",", ".")

                        cantidadActualProduccionString = Math.Round(cantidadActualProduccion, 5).ToString()
                        cantidadActualProduccionString = cantidadActualProduccionString.Replace(".", "")
                        cantidadActualProduccionString = cantidadActualProduccionString.Replace(",", ".")

                        sql = ""
                        sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                        "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                        "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                        "       VALUES(" & CodProduccion & ", " & lineaNumero & ", NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                        "       '" & Fecha & "', " & cantidadProductoActualString & ", " & costoProductoActualString & ", " & vbCrLf & _
                        "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & _
                        "       " & detalles.Rows(I).Item("CodProducto") & ", " & cantidadActualProduccionString & ") " & vbCrLf
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        costoAgregarProducto = costoAgregarProducto + (cantidadProductoActual * costoProductoActual)
                        If I < detalles.Rows.Count Then
                            lineaNumero = lineaNumero + 1
                        End If
                    Next


                    If CodMoneda <> CodMonedaProduccion Then
                        cotizacionProduccion = CDec(funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))
                        costoAgregarProducto = costoAgregarProducto * Decimal.Parse(Cotizacion1, CultureInfo.InvariantCulture) / cotizacionProduccion
                    End If

                    If cantidadActualProduccion > 0 Then
                        costoAgregarProducto = costoAgregarProducto / cantidadActualProduccion
                    End If

                    costoAgregarProductoString = Math.Round(costoAgregarProducto, 5).ToString()
                    costoAgregarProductoString = costoAgregarProductoString.Replace(".", "")
                    costoAgregarProductoString = costoAgregarProductoString.Replace(",", ".")

                    If CodLote <> "NULL" Then
                        sql = ""
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & costoAgregarProductoString & " WHERE CODPRODUCCION = " & CodProduccion
                        If cantidadActualProduccion > 0 Then
                            sql = sql & "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & costoAgregarProductoString & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & SucursalDestino & " AND CODSUCLOTE = " & CodLote
                        End If

                    Else
                        sql = ""
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & costoAgregarProductoString & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                            "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & costoAgregarProductoString & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            End If
            If actualizarProduccionProducto Then
                Dim CodProduccion As Long
                Dim lineaNumero As Integer
                Dim cantidadActualProduccion As Decimal
                Dim cantidadProductoActualString As String
                Dim costoProductoActualString As String
                Dim costoProductoActual As Decimal
                Dim cantidadProductoActual As Decimal
                Dim cantidadActualProduccionString As String
                If funcion.Es_sucursalProduccion(SucursalOrigen, CodEmpresa) >= 1 Then
                    If CodLoteOrigen <> "NULL" Then
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "CODSUCLOTE = " & CodLoteOrigen & " AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                    Else
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                    End If

                    lineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                    cantidadActualProduccion = CDec(funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    For I As Int32 = 0 To detalles.Rows.Count - 1
                        If detalles.Rows(I).Item("CodProducto") = CODPOLLO Then
                            cantidadProductoActual = CDec(detalles.Rows(I).Item("Cantidad"))
                            cantidadProductoActualString = Math.Round(cantidadProductoActual, 5).ToString()
                            cantidadProductoActualString = cantidadProductoActualString.Replace(".", "")
                            cantidadProductoActualString = cantidadProductoActualString.Replace(",", ".")

                            costoProductoActual = CDec(detalles.Rows(I).Item("CostoPromedio"))
                            costoProductoActualString = Math.Round(costoProductoActual, 5).ToString()
                            costoProductoActualString = costoProductoActualString.Replace(".", "")
                            costoProductoActualString = costoProductoActualString.Replace(",", ".")

                            cantidadActualProduccionString = Math.Round(cantidadActualProduccion, 5).ToString()
                            cantidadActualProduccionString = cantidadActualProduccionString.Replace(".", "")
                            cantidadActualProduccionString = cantidadActualProduccionString.Replace(",", ".")

                            sql = ""
                            sql = " INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                            "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                            "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                            "       VALUES(" & CodProduccion & ", " & lineaNumero & ", NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                            "       '" & Fecha & "', " & cantidadProductoActualString & ", " & costoProductoActualString & ", " & vbCrLf & _
                            "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & _
                            "       " & detalles.Rows(I).Item("CodProducto") & ", " & cantidadActualProduccionString & ") " & vbCrLf
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                            If CodLoteOrigen <> "NULL" Then
                                If cantidadActualProduccion = cantidadProductoActual Then
                                    MsgBox("Esta producción será finalizada", MsgBoxStyle.Information, "Producción Actual")
                                    sql = ""
                                    sql = " UPDATE PRODUCCIONGALLINA SET FECHAFIN = '" & Fecha & "'" & vbCrLf & _
                                            "       WHERE CODPRODUCCION = " & CodProduccion
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()

                                    sql = ""
                                    sql = " UPDATE PRODUCCIONGALLINA SET CANTIDADACTUAL = CANTIDADACTUAL - " & cantidadProductoActualString & " , CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cantidadProductoActualString & "" & _
                                            "       WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                            "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costoProductoActualString & vbCrLf & _
                                            "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
                                            "       AND CODSUCLOTE = " & CodLoteOrigen & "  AND CODSUCURSAL = " & SucursalDestino
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()
                                Else
                                    sql = ""
                                    sql = " UPDATE PRODUCCIONGALLINA SET CANTIDADACTUAL = CANTIDADACTUAL - " & cantidadProductoActualString & " , CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cantidadProductoActualString & "" & _
                                            "       WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                            "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costoProductoActualString & vbCrLf & _
                                            "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
                                            "       AND CODSUCLOTE = " & CodLoteOrigen & "  AND CODSUCURSAL = " & SucursalDestino
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()
                                End If
                            Else
                                sql = vbCrLf & _
                                   " UPDATE PRODUCCIONGALLINA SET CANTIDADACTUAL = CANTIDADACTUAL - " & cantidadProductoActualString & " , CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cantidadProductoActualString & "" & _
                                            "       WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                            "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costoProductoActualString & vbCrLf & _
                                            "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
                                            "       AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                                cmd.CommandText = sql
                                cmd.ExecuteNonQuery()
                            End If

                        End If
                        If I < detalles.Rows.Count Then
                            lineaNumero = lineaNumero + 1
                        End If
                    Next
                Else
                    If CodLoteOrigen <> "NULL" Then
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE = " & CodLoteOrigen & " AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                    Else
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                    End If

                    lineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                    cantidadActualProduccion = CDec(funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    For I As Int32 = 0 To detalles.Rows.Count - 1
                        If detalles.Rows(I).Item("CodProducto") = CODPOLLO Then
                            cantidadProductoActual = CDec(detalles.Rows(I).Item("Cantidad"))
                            cantidadProductoActualString = Math.Round(cantidadProductoActual, 5).ToString()
                            cantidadProductoActualString = cantidadProductoActualString.Replace(".", "")
                            cantidadProductoActualString = cantidadProductoActualString.Replace(",", ".")

                            costoProductoActual = CDec(detalles.Rows(I).Item("CostoPromedio"))
                            costoProductoActualString = Math.Round(costoProductoActual, 5).ToString()
                            costoProductoActualString = costoProductoActualString.Replace(".", "")
                            costoProductoActualString = costoProductoActualString.Replace(",", ".")

                            cantidadActualProduccionString = Math.Round(cantidadActualProduccion, 5).ToString()
                            cantidadActualProduccionString = cantidadActualProduccionString.Replace(".", "")
                            cantidadActualProduccionString = cantidadActualProduccionString.Replace(",", ".")

                            sql = ""
                            sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                            "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                            "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                            "       VALUES(" & CodProduccion & ", " & lineaNumero & ", NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                            "       '" & Fecha & "', " & cantidadProductoActualString & ", " & costoProductoActualString & ", " & vbCrLf & _
                            "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & _
                            "       " & detalles.Rows(I).Item("CodProducto") & ", " & cantidadActualProduccionString & ") " & vbCrLf

                            If CodLote <> "NULL" Then
                                sql = sql & " UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cantidadProductoActualString & "" & _
                                             "       WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                             "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costoProductoActualString & vbCrLf & _
                                             "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
                                             "       AND CODSUCLOTE = " & CodLote & "  AND CODSUCURSAL = " & SucursalDestino

                            Else
                                sql = sql & " UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cantidadProductoActualString & "" & _
                                 "       WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                 "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costoProductoActualString & vbCrLf & _
                                 "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
                                 "       AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                            End If
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                        End If
                        If I < detalles.Rows.Count Then
                            lineaNumero = lineaNumero + 1
                        End If
                    Next
                End If
            End If
            If actualizarProduccionDevolucion Then

                Dim CodProduccion As Long
                If CodLoteOrigen <> "NULL" Then
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & CodLoteOrigen & " AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                Else
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, CodEmpresa)
                End If

                Dim lineaNumero As Integer = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                Dim CodMonedaProduccion As Long = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                Dim cantidadActualProduccion As Decimal = CDec(funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))
                Dim costoAgregarProducto As Decimal
                Dim cotizacionProduccion As Decimal
                Dim CostoProductoActualString As String
                Dim CantidadProductoActualString As String
                For I As Int32 = 0 To detalles.Rows.Count - 1

                    Dim CantidadProductoActual As Decimal = CDec(detalles.Rows(I).Item("Cantidad"))
                    CantidadProductoActualString = Math.Round(CantidadProductoActual, 5).ToString()
                    CantidadProductoActualString = CantidadProductoActualString.Replace(".", "")
                    CantidadProductoActualString = CantidadProductoActualString.Replace(",", ".")

                    Dim CostoProductoActual As Decimal = CDec(detalles.Rows(I).Item("CostoPromedio"))
                    CostoProductoActualString = Math.Round(CostoProductoActual, 5).ToString()
                    CostoProductoActualString = CostoProductoActualString.Replace(".", "")
                    CostoProductoActualString = CostoProductoActualString.Replace(",", ".")

                    Dim CantidadActualProduccionString As String
                    CantidadActualProduccionString = Math.Round(cantidadActualProduccion, 5).ToString()
                    CantidadActualProduccionString = CantidadActualProduccionString.Replace(".", "")
                    CantidadActualProduccionString = CantidadActualProduccionString.Replace(",", ".")

                    sql = ""
                    sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                    "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                    "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                    "       VALUES(" & CodProduccion & ", " & lineaNumero & ", NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                    "       '" & Fecha & "', " & CantidadProductoActualString & ", " & CostoProductoActualString & ", " & vbCrLf & _
                    "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & _
                    "       " & detalles.Rows(I).Item("CodProducto") & ", " & CantidadActualProduccionString & ") "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    costoAgregarProducto = costoAgregarProducto + (CantidadProductoActual * CostoProductoActual)
                    If I < detalles.Rows.Count Then
                        lineaNumero = lineaNumero + 1
                    End If
                Next

                If CodMoneda <> CodMonedaProduccion Then
                    cotizacionProduccion = CDec(funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    costoAgregarProducto = costoAgregarProducto * Decimal.Parse(Cotizacion1, CultureInfo.InvariantCulture) / cotizacionProduccion
                End If

                If cantidadActualProduccion > 0 Then
                    costoAgregarProducto = costoAgregarProducto / cantidadActualProduccion
                End If
                Dim CostoProductoActualAgregarString As String = Math.Round(costoAgregarProducto, 5).ToString()
                CostoProductoActualAgregarString = CostoProductoActualAgregarString.Replace(".", "")
                CostoProductoActualAgregarString = CostoProductoActualAgregarString.Replace(",", ".")

                If CodLoteOrigen <> "NULL" Then
                    sql = ""
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - " & CostoProductoActualAgregarString & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                    " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & CostoProductoActualAgregarString & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & SucursalOrigen & " AND CODSUCLOTE = " & CodLoteOrigen

                Else
                    sql = ""
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - " & CostoProductoActualAgregarString & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                    " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & CostoProductoActualAgregarString & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalOrigen
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            If iniciarProduccionPollo Then
                Dim cantidadTransferencia As Decimal = 0
                Dim costoUnitarioTransferencia As Decimal = 0

                Dim CantidadTransferenciaString As String
                Dim CostoUnitarioTransferenciaString As String
                Dim CodProducto As Long

                sql = ""
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), @CODPRODUCCIONGALLINA AS NUMERIC(9), " & vbCrLf & _
                    "               @NUMPRODUCCION AS NUMERIC(9), @NUMPRODUCCIONGALLINA AS NUMERIC(9) " & vbCrLf & _
                    "       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf & _
                    "       FROM PRODUCCIONPOLLO WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf & _
                    "       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf & _
                    "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf & _
                    "       SET @CODPRODUCCIONGALLINA = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf & _
                    "       FROM PRODUCCIONGALLINA WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf & _
                    "       SET @NUMPRODUCCIONGALLINA = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf & _
                    "       FROM PRODUCCIONGALLINA WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf

                Dim cantidadProducto As Integer = 0
                For I As Int32 = 0 To detalles.Rows.Count - 1
                    If detalles.Rows(I).Item("CodProducto") = CODPOLLITO Or detalles.Rows(I).Item("CodProducto") = CODPOLLO Then
                        cantidadProducto = cantidadProducto + 1
                        cantidadTransferencia = cantidadTransferencia + CDec(detalles.Rows(I).Item("Cantidad"))
                        costoUnitarioTransferencia = costoUnitarioTransferencia + CDec(detalles.Rows(I).Item("CostoPromedio"))
                    End If
                Next
                If cantidadProducto > 0 Then
                    costoUnitarioTransferencia = costoUnitarioTransferencia / cantidadProducto
                End If

                CantidadTransferenciaString = Math.Round(cantidadTransferencia, 5).ToString()
                CantidadTransferenciaString = CantidadTransferenciaString.Replace(".", "")
                CantidadTransferenciaString = CantidadTransferenciaString.Replace(",", ".")

                CostoUnitarioTransferenciaString = Math.Round(costoUnitarioTransferencia, 5).ToString()
                CostoUnitarioTransferenciaString = CostoUnitarioTransferenciaString.Replace(".", "")
                CostoUnitarioTransferenciaString = CostoUnitarioTransferenciaString.Replace(",", ".")


                If funcion.Es_sucursalProduccion(SucursalDestino, CodEmpresa) >= 1 Then
                    CodProducto = CODPOLLO
                    sql = sql & "   INSERT INTO PRODUCCIONGALLINA(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf & _
                            "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf & _
                            "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf & _
                            "               VALUES(@CODPRODUCCIONGALLINA, " & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", " & CodProducto & ", " & vbCrLf & _
                            "               @NUMPRODUCCIONGALLINA, '" & Fecha & "', NULL, " & CantidadTransferenciaString & ", 0, 0, " & CantidadTransferenciaString & ", " & CostoUnitarioTransferenciaString & ", GETDATE(), " & _
                            "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & CostoUnitarioTransferenciaString & " , " & CodLote & ") " & vbCrLf & _
                            "               INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                               "               CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                            "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                            "               VALUES(@CODPRODUCCIONGALLINA, 1, " & " NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                            "               '" & Fecha & "', " & CantidadTransferenciaString & ", " & CostoUnitarioTransferenciaString & ", " & vbCrLf & _
                            "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & CodProducto & ", " & CantidadTransferenciaString & ") " & vbCrLf
                Else
                    CodProducto = CODPOLLITO
                    sql = sql & "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf & _
                            "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf & _
                            "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf & _
                            "               VALUES(@CODPRODUCCION, " & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", " & CodProducto & ", " & vbCrLf & _
                            "               @NUMPRODUCCION, '" & Fecha & "', NULL, " & CantidadTransferenciaString & ", 0, 0, " & CantidadTransferenciaString & ", " & CostoUnitarioTransferenciaString & ", GETDATE(), " & _
                            "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & CostoUnitarioTransferenciaString & " , " & CodLote & ") " & vbCrLf & _
                            "               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                               "               CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                            "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                            "               VALUES(@CODPRODUCCION, 1, " & " NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                            "               '" & Fecha & "', " & CantidadTransferenciaString & ", " & CostoUnitarioTransferenciaString & ", " & vbCrLf & _
                            "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & CodProducto & ", " & CantidadTransferenciaString & ") " & vbCrLf

                End If

                If CodLote <> "NULL" Then
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & CostoUnitarioTransferenciaString & "" & _
                    "               WHERE CODPRODUCTO = " & CodProducto & "" & _
                    "               AND CODSUCURSAL = " & SucursalDestino & "       AND CODSUCLOTE = " & CodLote
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & CostoUnitarioTransferenciaString & "" & _
                "               WHERE CODPRODUCTO = " & CodProducto & "" & _
                "               AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            If iniciarProduccionPolloProductos Then
                Dim cantidadTransferencia As Decimal = 0
                Dim costoUnitarioTransferencia As Decimal = 0


                Dim costoTotalTransferencia As Decimal
                Dim CantidadTransferenciaString As String
                Dim CostoUnitarioTransferenciaString As String
                Dim CostoTotalTransferenciaString As String
                Dim CodProducto As Long

                sql = ""
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), @CODPRODUCCIONGALLINA AS NUMERIC(9), " & vbCrLf & _
                    "               @NUMPRODUCCION AS NUMERIC(9), @NUMPRODUCCIONGALLINA AS NUMERIC(9) " & vbCrLf & _
                    "       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf & _
                    "       FROM PRODUCCIONPOLLO WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf & _
                    "       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf & _
                    "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf & _
                    "       SET @CODPRODUCCIONGALLINA = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf & _
                    "       FROM PRODUCCIONGALLINA WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf & _
                    "       SET @NUMPRODUCCIONGALLINA = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf & _
                    "       FROM PRODUCCIONGALLINA WHERE CODEMPRESA = " & CodEmpresa & "), 0) + 1 " & vbCrLf

                Dim CodProductoInicial As Long = CLng(detalles.Rows(0).Item("CodProducto"))
                Dim cantidadProducto As Integer = 0
                For I As Int32 = 0 To detalles.Rows.Count - 1
                    If detalles.Rows(I).Item("CodProducto") <> CODPOLLITO And detalles.Rows(I).Item("CodProducto") <> CODPOLLO Then
                        cantidadProducto = cantidadProducto + 1
                        costoTotalTransferencia = costoTotalTransferencia + CDec(detalles.Rows(I).Item("Cantidad")) * CDec(detalles.Rows(I).Item("CostoPromedio"))
                        cantidadTransferencia = cantidadTransferencia + CDec(detalles.Rows(I).Item("Cantidad"))
                    End If
                Next

                If cantidadTransferencia <> 0 Then costoUnitarioTransferencia = costoTotalTransferencia / cantidadTransferencia

                CostoTotalTransferenciaString = Math.Round(costoTotalTransferencia, 5).ToString()
                CostoTotalTransferenciaString = CostoTotalTransferenciaString.Replace(".", "")
                CostoTotalTransferenciaString = CostoTotalTransferenciaString.Replace(",", ".")

                CantidadTransferenciaString = Math.Round(cantidadTransferencia, 5).ToString()
                CantidadTransferenciaString = CantidadTransferenciaString.Replace(".", "")
                CantidadTransferenciaString = CantidadTransferenciaString.Replace(",", ".")

                CostoUnitarioTransferenciaString = Math.Round(costoUnitarioTransferencia, 5).ToString()
                CostoUnitarioTransferenciaString = CostoUnitarioTransferenciaString.Replace(".", "")
                CostoUnitarioTransferenciaString = CostoUnitarioTransferenciaString.Replace(",", ".")

                If funcion.Es_sucursalProduccion(SucursalDestino, CodEmpresa) >= 1 Then
                    CodProducto = CODPOLLO
                    sql = sql & "   INSERT INTO PRODUCCIONGALLINA(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf & _
                            "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf & _
                            "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf & _
                            "               VALUES(@CODPRODUCCIONGALLINA, " & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", " & CodProducto & ", " & vbCrLf & _
                            "               @NUMPRODUCCIONGALLINA, '" & Fecha & "', NULL, 0, 0, 0, 0, " & CostoTotalTransferenciaString & ", GETDATE(), " & _
                            "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", 0 , " & CodLote & ") " & vbCrLf & _
                            "               INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                               "               CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                            "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                            "               VALUES(@CODPRODUCCIONGALLINA, 1, " & " NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                            "               '" & Fecha & "', " & CantidadTransferenciaString & ", " & CostoUnitarioTransferenciaString & ", " & vbCrLf & _
                            "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & CodProductoInicial & ", 0) " & vbCrLf

                Else
                    CodProducto = CODPOLLITO
                    sql = sql & "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf & _
                            "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf & _
                            "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) " & vbCrLf & _
                            "               VALUES(@CODPRODUCCION, " & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", " & CodProducto & ", " & vbCrLf & _
                            "               @NUMPRODUCCION, '" & Fecha & "', NULL, 0, 0, 0, 0, " & CostoTotalTransferenciaString & ", GETDATE(), " & _
                            "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", 0 , " & CodLote & ") " & vbCrLf & _
                            "               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                               "               CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                            "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                            "               VALUES(@CODPRODUCCION, 1, " & " NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                            "               '" & Fecha & "', " & CantidadTransferenciaString & ", " & CostoUnitarioTransferenciaString & ", " & vbCrLf & _
                            "               " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & CodProductoInicial & ", 0) " & vbCrLf

                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            If actualizarProduccionPollo Then
                'Operaciones para actualizar costos del producto pollo
                Dim CodProduccion As Long
                Dim CodMonedaProduccion As Long
                Dim cantidadActualProduccion As Decimal
                Dim decimalcosto, decimalCantidad As Decimal
                Dim cotizacionProduccion As Decimal
                Dim CostoProductoActualString As String
                Dim CantidadProductoActualString As String
                Dim costo_prod_act_i As String
                Dim costoTotal As Decimal
                Dim CostoTotalString As String
                Dim lineaNumero As Long
                Dim CodProducto As Long
                If funcion.Es_sucursalProduccion(SucursalDestino, CodEmpresa) >= 1 Then
                    CodProducto = CODPOLLO
                    If CodLote <> "NULL" Then
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL  AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If
                    lineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                    CodMonedaProduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa)
                    cantidadActualProduccion = CDec(funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    For I As Int32 = 0 To detalles.Rows.Count - 1
                        decimalCantidad = CDec(detalles.Rows(I).Item("Cantidad"))
                        CantidadProductoActualString = Math.Round(decimalCantidad, 5).ToString()
                        CantidadProductoActualString = CantidadProductoActualString.Replace(".", "")
                        CantidadProductoActualString = CantidadProductoActualString.Replace(",", ".")

                        decimalcosto = CDec(detalles.Rows(I).Item("CostoPromedio"))
                        CostoProductoActualString = Math.Round(decimalcosto, 5).ToString()
                        CostoProductoActualString = CostoProductoActualString.Replace(".", "")
                        CostoProductoActualString = CostoProductoActualString.Replace(",", ".")

                        costo_prod_act_i = Math.Round(cantidadActualProduccion, 5).ToString()
                        costo_prod_act_i = costo_prod_act_i.Replace(".", "")
                        costo_prod_act_i = costo_prod_act_i.Replace(",", ".")

                        sql = ""
                        sql = " INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                            "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                            "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                            "       VALUES(" & CodProduccion & ", " & lineaNumero & ", NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                            "       '" & Fecha & "', " & CantidadProductoActualString & ", " & CostoProductoActualString & ", " & vbCrLf & _
                            "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & _
                            "       " & detalles.Rows(I).Item("CodProducto") & ", " & costo_prod_act_i & ") "
                        'EJECUCION DE SQL
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        costoTotal = costoTotal + (decimalCantidad * decimalcosto)
                        If I < detalles.Rows.Count Then
                            lineaNumero = lineaNumero + 1
                        End If
                    Next


                    If CodMoneda <> CodMonedaProduccion Then
                        cotizacionProduccion = CDec(funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa))
                        costoTotal = costoTotal * Decimal.Parse(Cotizacion1, CultureInfo.InvariantCulture) / cotizacionProduccion
                    End If
                    If cantidadActualProduccion > 0 Then
                        costoTotal = costoTotal / cantidadActualProduccion
                    End If
                    CostoTotalString = Math.Round(costoTotal, 5).ToString()
                    CostoTotalString = CostoTotalString.Replace(".", "")
                    CostoTotalString = CostoTotalString.Replace(",", ".")

                    sql = ""
                    If CodLote <> "NULL" Then
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & CostoTotalString & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                        " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoTotalString & " WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino

                    Else
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & CostoTotalString & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                        " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoTotalString & " WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Else
                    CodProducto = CODPOLLITO
                    If CodLote <> "NULL" Then
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL  AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If
                    lineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                    CodMonedaProduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                    cantidadActualProduccion = CDec(funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    For I As Int32 = 0 To detalles.Rows.Count - 1
                        decimalCantidad = CDec(detalles.Rows(I).Item("Cantidad"))
                        CantidadProductoActualString = Math.Round(decimalCantidad, 5).ToString()
                        CantidadProductoActualString = CantidadProductoActualString.Replace(".", "")
                        CantidadProductoActualString = CantidadProductoActualString.Replace(",", ".")

                        decimalcosto = CDec(detalles.Rows(I).Item("CostoPromedio"))
                        CostoProductoActualString = Math.Round(decimalcosto, 5).ToString()
                        CostoProductoActualString = CostoProductoActualString.Replace(".", "")
                        CostoProductoActualString = CostoProductoActualString.Replace(",", ".")

                        costo_prod_act_i = Math.Round(cantidadActualProduccion, 5).ToString()
                        costo_prod_act_i = costo_prod_act_i.Replace(".", "")
                        costo_prod_act_i = costo_prod_act_i.Replace(",", ".")

                        sql = ""
                        sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                            "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                            "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                            "       VALUES(" & CodProduccion & ", " & lineaNumero & ", NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                            "       '" & Fecha & "', " & CantidadProductoActualString & ", " & CostoProductoActualString & ", " & vbCrLf & _
                            "       " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & _
                            "       " & detalles.Rows(I).Item("CodProducto") & ", " & costo_prod_act_i & ") "
                        'EJECUCION DE SQL
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        costoTotal = costoTotal + (decimalCantidad * decimalcosto)
                        If I < detalles.Rows.Count Then
                            lineaNumero = lineaNumero + 1
                        End If
                    Next


                    If CodMoneda <> CodMonedaProduccion Then
                        cotizacionProduccion = CDec(funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))
                        costoTotal = costoTotal * Decimal.Parse(Cotizacion1, CultureInfo.InvariantCulture) / cotizacionProduccion
                    End If
                    If cantidadActualProduccion > 0 Then
                        costoTotal = costoTotal / cantidadActualProduccion
                    End If
                    CostoTotalString = Math.Round(costoTotal, 5).ToString()
                    CostoTotalString = CostoTotalString.Replace(".", "")
                    CostoTotalString = CostoTotalString.Replace(",", ".")

                    sql = ""
                    If CodLote <> "NULL" Then
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & CostoTotalString & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                        " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoTotalString & " WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino

                    Else
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & CostoTotalString & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                        " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoTotalString & " WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

            End If


            If actualizarProduccionEntradaInicialPollito Then


                'Operaciones para actualizar costos del producto pollo
                Dim CodProduccion As Long
                Dim CodMonedaProduccion As Long
                Dim cantidadPolloActual, cantidad_cambio, cantidadTotalTransferencia, Cantidad_Pollo_Actual, cantidadTotalProducto, costo_actual_produccion, cantidadTotalAjuste, costos_productos_actualizadas, cotizacionProduccion As Decimal
                Dim cantidadFecha, costoAgregarProducto_individual, costoAgregarProducto As Decimal

                Dim cantidadPolloActualString As String
                Dim cantidad_pollito As String
                Dim cantidadFechaString As String
                Dim CantidadProductoActualString As String
                Dim CostoProductoActualString As String = "0"
                Dim CostoTotalString As String
                Dim lineaNumero As Long
                Dim CodProducto As Long
                If funcion.Es_sucursalProduccion(SucursalDestino, CodEmpresa) >= 1 Then
                    CodProducto = CODPOLLO
                    If CodLote <> "NULL" Then
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL  AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If
                    lineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                    CodMonedaProduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa)
                    costo_actual_produccion = CDec(funcion.Descripcion_Tabla("''), (COSTOACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    costos_productos_actualizadas = funcion.Descripcion_Tabla_Decimal("SUM(CANTIDAD * COSTO)", "PRODUCCIONGALLINADETALLE", "CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ") AND CODPRODUCCION", CodProduccion)
                    cantidadTotalProducto = CDec(funcion.Descripcion_Tabla("''), (CANTIDADCOMPRADA", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    Cantidad_Pollo_Actual = CDec(funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    cantidadTotalTransferencia = funcion.Descripcion_Tabla_Decimal("SUM(CANTIDAD)", "PRODUCCIONGALLINADETALLE", "CODPRODUCTO = " & CODPOLLO & " AND CODAJUSTE IS NOT NULL AND CODPRODUCCION", CodProduccion)
                    cantidadPolloActual = 0
                    For I As Int32 = 0 To detalles.Rows.Count - 1
                        cantidadPolloActual = cantidadPolloActual + CDec(detalles.Rows(I).Item("Cantidad"))
                    Next
                    cantidadPolloActualString = Math.Round(cantidadPolloActual, 5).ToString()
                    cantidadPolloActualString = cantidadPolloActualString.Replace(".", "")
                    cantidadPolloActualString = cantidadPolloActualString.Replace(",", ".")

                    cantidad_cambio = cantidadPolloActual - cantidadTotalTransferencia

                    cantidad_pollito = Math.Round(cantidad_cambio, 5).ToString()
                    cantidad_pollito = cantidad_pollito.Replace(".", "")
                    cantidad_pollito = cantidad_pollito.Replace(",", ".")

                    If Cantidad_Pollo_Actual = 0 Then
                        cantidadFecha = cantidadPolloActual
                    ElseIf Cantidad_Pollo_Actual > 0 Then
                        cantidadFecha = Cantidad_Pollo_Actual + cantidadPolloActual
                    End If

                    cantidadFechaString = Math.Round(cantidadFecha, 5).ToString()
                    cantidadFechaString = cantidadFechaString.Replace(".", "")
                    cantidadFechaString = cantidadFechaString.Replace(",", ".")

                    For I As Int32 = 0 To detalles.Rows.Count - 1
                        cantidadTotalAjuste = CDec(detalles.Rows(I).Item("Cantidad"))
                        CantidadProductoActualString = Math.Round(cantidadTotalAjuste, 5).ToString()
                        CantidadProductoActualString = CantidadProductoActualString.Replace(".", "")
                        CantidadProductoActualString = CantidadProductoActualString.Replace(",", ".")

                        costoAgregarProducto_individual = CDec(detalles.Rows(I).Item("CostoPromedio"))
                        CostoProductoActualString = Math.Round(costoAgregarProducto_individual, 5).ToString()
                        CostoProductoActualString = CostoProductoActualString.Replace(".", "")
                        CostoProductoActualString = CostoProductoActualString.Replace(",", ".")

                        sql = ""
                        sql = "  INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                        "     CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                        "     FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                        "  VALUES(" & CodProduccion & ", " & lineaNumero & ", NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                        "     '" & Fecha & "', " & CantidadProductoActualString & ", " & CostoProductoActualString & ", " & vbCrLf & _
                        "     " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & _
                        "     " & CodProducto & ", " & cantidadFechaString & ") "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        If I < detalles.Rows.Count Then
                            lineaNumero = lineaNumero + 1
                        End If
                    Next
                    If CodMoneda <> CodMonedaProduccion Then
                        cotizacionProduccion = CDec(funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProduccion, CodEmpresa))
                        costoAgregarProducto_individual = costoAgregarProducto_individual * Decimal.Parse(Cotizacion1, CultureInfo.InvariantCulture) / cotizacionProduccion
                        CostoProductoActualString = Math.Round(costoAgregarProducto_individual, 5).ToString()
                        CostoProductoActualString = CostoProductoActualString.Replace(".", "")
                        CostoProductoActualString = CostoProductoActualString.Replace(",", ".")
                    End If
                    If Cantidad_Pollo_Actual = 0 Then
                        costoAgregarProducto = costoAgregarProducto_individual + costo_actual_produccion / cantidadPolloActual
                    ElseIf Cantidad_Pollo_Actual > 0 Then
                        Dim cantidadCompradaNueva As Decimal = cantidadTotalProducto + cantidadPolloActual
                        costoAgregarProducto = costo_actual_produccion + costos_productos_actualizadas * ((cantidadTotalProducto - cantidadCompradaNueva) / (cantidadTotalProducto * cantidadCompradaNueva))
                    End If

                    CostoTotalString = Math.Round(costoAgregarProducto, 5).ToString()
                    CostoTotalString = CostoTotalString.Replace(".", "")
                    CostoTotalString = CostoTotalString.Replace(",", ".")
                    sql = ""
                    If CodLote <> "NULL" Then
                        'otras operaciones
                        If Cantidad_Pollo_Actual <= 0 Then
                            sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = " & CostoTotalString & " ,COSTOINICIAL = " & CostoProductoActualString & vbCrLf & _
                                  " ,CANTIDADCOMPRADA = " & cantidadPolloActualString & vbCrLf & _
                                  " ,CANTIDADACTUAL = " & cantidad_pollito & vbCrLf & _
                                  " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                  " " & vbCrLf & _
                                  " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoTotalString & " WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino & vbCrLf & _
                                  " " & vbCrLf & _
                                  " UPDATE PRODUCCIONGALLINADETALLE SET CANTIDADFECHA = " & cantidadPolloActualString & " WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ")" & vbCrLf & _
                                  " AND CODPRODUCCION = " & CodProduccion
                        ElseIf Cantidad_Pollo_Actual > 0 Then
                            sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = " & CostoTotalString & " ,COSTOINICIAL = " & CostoProductoActualString & vbCrLf & _
                                  " ,CANTIDADCOMPRADA = CANTIDADCOMPRADA + " & cantidadPolloActualString & vbCrLf & _
                                  " ,CANTIDADACTUAL = CANTIDADACTUAL + " & cantidadPolloActualString & vbCrLf & _
                                  " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                  " " & vbCrLf & _
                                  " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoTotalString & " WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino
                        End If

                    Else
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = " & CostoTotalString & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                             " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoTotalString & " WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If
                Else
                    CodProducto = CODPOLLITO
                    If CodLote <> "NULL" Then
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL  AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    Else
                        CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, CodEmpresa)
                    End If
                    lineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, CodEmpresa)
                    CodMonedaProduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa)
                    costo_actual_produccion = CDec(funcion.Descripcion_Tabla("''), (COSTOACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    costos_productos_actualizadas = funcion.Descripcion_Tabla_Decimal("SUM(CANTIDAD * COSTO)", "PRODUCCIONPOLLODETALLE", "CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ") AND CODPRODUCCION", CodProduccion)
                    cantidadTotalProducto = CDec(funcion.Descripcion_Tabla("''), (CANTIDADCOMPRADA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))
                    Cantidad_Pollo_Actual = CDec(funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))

                    cantidadPolloActual = 0
                    For I As Int32 = 0 To detalles.Rows.Count - 1
                        cantidadPolloActual = cantidadPolloActual + CDec(detalles.Rows(I).Item("Cantidad"))
                    Next
                    cantidadPolloActualString = Math.Round(cantidadPolloActual, 5).ToString()
                    cantidadPolloActualString = cantidadPolloActualString.Replace(".", "")
                    cantidadPolloActualString = cantidadPolloActualString.Replace(",", ".")


                    If Cantidad_Pollo_Actual = 0 Then
                        cantidadFecha = cantidadPolloActual
                    ElseIf Cantidad_Pollo_Actual > 0 Then
                        cantidadFecha = Cantidad_Pollo_Actual + cantidadPolloActual
                    End If

                    cantidadFechaString = Math.Round(cantidadFecha, 5).ToString()
                    cantidadFechaString = cantidadFechaString.Replace(".", "")
                    cantidadFechaString = cantidadFechaString.Replace(",", ".")

                    For I As Int32 = 0 To detalles.Rows.Count - 1
                        cantidadTotalAjuste = CDec(detalles.Rows(I).Item("Cantidad"))
                        CantidadProductoActualString = Math.Round(cantidadTotalAjuste, 5).ToString()
                        CantidadProductoActualString = CantidadProductoActualString.Replace(".", "")
                        CantidadProductoActualString = CantidadProductoActualString.Replace(",", ".")

                        costoAgregarProducto_individual = CDec(detalles.Rows(I).Item("CostoPromedio"))
                        CostoProductoActualString = Math.Round(costoAgregarProducto_individual, 5).ToString()
                        CostoProductoActualString = CostoProductoActualString.Replace(".", "")
                        CostoProductoActualString = CostoProductoActualString.Replace(",", ".")

                        sql = ""
                        sql = "  INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                        "     CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                        "     FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                        "  VALUES(" & CodProduccion & ", " & lineaNumero & ", NULL, " & CodigoInsertado & ", NULL, " & vbCrLf & _
                        "     '" & Fecha & "', " & CantidadProductoActualString & ", " & CostoProductoActualString & ", " & vbCrLf & _
                        "     " & CodMoneda & ", " & Cotizacion1 & ", " & Cotizacion2 & ", " & _
                        "     " & CodProducto & ", " & cantidadFechaString & ") "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        If I < detalles.Rows.Count Then
                            lineaNumero = lineaNumero + 1
                        End If
                    Next
                    If CodMoneda <> CodMonedaProduccion Then
                        cotizacionProduccion = CDec(funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, CodEmpresa))
                        costoAgregarProducto_individual = costoAgregarProducto_individual * Decimal.Parse(Cotizacion1, CultureInfo.InvariantCulture) / cotizacionProduccion
                        CostoProductoActualString = Math.Round(costoAgregarProducto_individual, 5).ToString()
                        CostoProductoActualString = CostoProductoActualString.Replace(".", "")
                        CostoProductoActualString = CostoProductoActualString.Replace(",", ".")
                    End If
                    If Cantidad_Pollo_Actual = 0 Then
                        costoAgregarProducto = costoAgregarProducto_individual + costo_actual_produccion / cantidadPolloActual
                    ElseIf Cantidad_Pollo_Actual > 0 Then
                        Dim cantidadCompradaNueva As Decimal = cantidadTotalProducto + cantidadPolloActual
                        costoAgregarProducto = costo_actual_produccion + costos_productos_actualizadas * ((cantidadTotalProducto - cantidadCompradaNueva) / (cantidadTotalProducto * cantidadCompradaNueva))
                    End If

                    CostoTotalString = Math.Round(costoAgregarProducto, 5).ToString()
                    CostoTotalString = CostoTotalString.Replace(".", "")
                    CostoTotalString = CostoTotalString.Replace(",", ".")
                    sql = ""
                    If CodLote <> "NULL" Then
                        'otras operaciones
                        If Cantidad_Pollo_Actual = 0 Then
                            sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & CostoTotalString & " ,COSTOINICIAL = " & CostoProductoActualString & vbCrLf & _
                                  " ,CANTIDADCOMPRADA = " & cantidadPolloActualString & vbCrLf & _
                                  " ,CANTIDADACTUAL = " & cantidadPolloActualString & vbCrLf & _
                                  " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                  " " & vbCrLf & _
                                  " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoTotalString & " WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino & vbCrLf & _
                                  " " & vbCrLf & _
                                  " UPDATE PRODUCCIONPOLLODETALLE SET CANTIDADFECHA = " & cantidadPolloActualString & " WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ")" & vbCrLf & _
                                  " AND CODPRODUCCION = " & CodProduccion
                        ElseIf Cantidad_Pollo_Actual > 0 Then
                            sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & CostoTotalString & " ,COSTOINICIAL = " & CostoProductoActualString & vbCrLf & _
                                  " ,CANTIDADCOMPRADA = CANTIDADCOMPRADA + " & cantidadPolloActualString & vbCrLf & _
                                  " ,CANTIDADACTUAL = CANTIDADACTUAL + " & cantidadPolloActualString & vbCrLf & _
                                  " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                                  " " & vbCrLf & _
                                  " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoTotalString & " WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCLOTE = " & CodLote & " AND CODSUCURSAL = " & SucursalDestino
                        End If
                    Else
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & CostoTotalString & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
                              " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoTotalString & " WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                    End If



                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            End If
            If CodTicketBal <> "" Then
                If CodTicketBal <> "0" Then
                    sql = ""
                    sql = " UPDATE TRANFERENCIA SET CODTICKETBAL = " & LiteralNumerico(CodTicketBal) & " WHERE CODTRANSFERENCIA = " & CodigoInsertado
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    sql = ""
                    sql = " UPDATE TRANSFERENCIABALANCEADO SET ESTADO = 1  WHERE CODTICKETBAL = " & LiteralNumerico(CodTicketBal)
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            End If
            Control = funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa)
            If Control = 1 Then
                sql = " SP_TRANSFERENCIA_GUARDA_XML " & CodigoInsertado & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            auditoria.InsertarMovimiento("Transferencia-Produccion", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalOrigen, CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) & "  ", nroTransferencia, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa), Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString, funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodLote, CodEmpresa) & "  SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa) & "  Codigoticket: " & CodTicketBal, importe, detalles.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)

            myTrans.Commit()

            Return CodigoInsertado
        Catch ex As Exception
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("InsertarTransferencias")
            Catch ew As SqlException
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
