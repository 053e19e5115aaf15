Imports BD
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Math
Imports Funcion
Imports SentDetallePc.DetPc
Imports SentAuditoria.Auditoria


Public Class VentasCaja

    Dim sql As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim cnn2 As SqlClient.SqlConnection

    Dim ser As New ABD
    Dim ser2 As New ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim sentdetpc As New SentDetallePc.DetPc

    Dim codA As Long
    Dim costo_promedio As Decimal

    Dim ds As DataSet
    Dim myTrans As SqlClient.SqlTransaction

    Dim auditoria As New SentAuditoria.Auditoria
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As System.DateTime
    Dim b As System.DateTime

    Public mIVA As DataTable

    Dim dtFormaCobro As New DataTable("FORMACOBRO")
    Dim dtCheque As New DataTable("CHEQUE")
    Dim dtTarjeta As New DataTable("TARJETA")
    Dim dtNotaCredito As New DataTable("NOTACREDITO")


    Public Function ActualizarNroVentaFE(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal codCliente As Long, ByVal codventa As Long, ByVal fechaVenta As String, ByVal codigo_ip As String, ByVal codSucursal As Integer, ByVal numsucursal As String,
                                     ByVal codCompro As Integer, ByVal codComprobante As Integer, ByVal NroTimbrado As String, ByVal InicioValidezTimbrado As String, ByVal NroSerie As String) As Long

        Dim cmd As New SqlClient.SqlCommand
        Dim TmpNumero As String
        Dim tmpUltimo As String

        ser = New ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizarNroVentaFE")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf &
                  "@CONDICION INTEGER, @TIMBRADO char(20)," & vbCrLf &
                  "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf &
                  "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf &
                  "@NUMORDEN NUMERIC(18), " & vbCrLf &
                  "@NUMSUCURSAL AS CHAR(3) " & vbCrLf &
                  "SET @NUMSUCURSAL = @pNumSucursal " & vbCrLf &
                  "SET @TIMBRADO = @pTimbrado " & vbCrLf &
                  "SET @CONDICION = 10 " & vbCrLf &
                  "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf &
                  "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                  "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                  "AND D.IP = @pIp " & vbCrLf &
                  "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbCrLf &
                  "WHILE @CONDICION = 10 " & vbCrLf &
                  "	BEGIN " & vbCrLf &
                  "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @pIp + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf &
                  "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf &
                  "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf &
                  "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                  "       AND NROTIMBRADO= @TIMBRADO " & vbCrLf &
                  "       --AND CODCOMPROBANTE = " & codCompro & " " & vbCrLf &
                  "		IF @EXISTE = 0 " & vbCrLf &
                  "			BEGIN " & vbCrLf &
                  "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf &
                  "				SET @CONDICION = 20 " & vbCrLf &
                  "			END " & vbCrLf &
                  "		ELSE " & vbCrLf &
                  "			BEGIN " & vbCrLf &
                  "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf &
                  "			END " & vbCrLf &
                  "	END " & vbCrLf &
                  " UPDATE VENTAS SET FECHAREMISION=FECHAVENTA, NUMREMISION=NUMVENTA,FECHAVENTA=@pFechaVenta,NUMVENTA=@NUMEROCOMPROBANTE1,CODCOMPROBANTE=" & codComprobante & ", " & vbCrLf &
                  "INICIOVALIDEZTIMBRADO= @pInicioValidez,SERIE= @pSerie,NROTIMBRADO= @pTimbrado " & vbCrLf &
                  " WHERE CODVENTA=" & codventa & " " & vbCrLf &
                  " UPDATE DETPC Set ULTIMO =  @NUMORDEN " & vbCrLf &
                  " WHERE IP = @pIp AND CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                  " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codCompro & " " & vbCrLf &
                  " select " & codventa & " as CODIGO,@NUMORDEN  as UltimoNro,@NUMEROCOMPROBANTE1 NUMERO  " & vbCrLf

            cmd.Parameters.AddWithValue("@pNumSucursal", If(numsucursal, ""))
            cmd.Parameters.AddWithValue("@pTimbrado", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@pIp", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@pFechaVenta", If(fechaVenta, ""))
            cmd.Parameters.AddWithValue("@pInicioValidez", If(InicioValidezTimbrado, ""))
            cmd.Parameters.AddWithValue("@pSerie", If(NroSerie, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()
            If dr.HasRows Then
                dr.Read()
                codventa = dr("CODIGO")
                tmpUltimo = dr("UltimoNro")
                TmpNumero = dr("NUMERO")
                dr.Close()
            End If

            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
                                             (sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa)) & " A: " &
                                              (sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codCompro, codEmpresa)), TmpNumero, 0, 1, 1,
                                              fechaVenta, Date.Now.ToShortDateString, "CLIENTE :   " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa),
                                               0, 0, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return codventa

        Catch ex As Exception
            Try
                myTrans.Rollback("ActualizarNroVentaFE")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex1.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    Public Function ActualizarNroVentaFEMasivo(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal codCliente As Long, ByVal codventa As Long, ByVal fechaVenta As String, ByVal codigo_ip As String, ByVal codSucursal As Integer, ByVal numsucursal As String,
                                     ByVal codCompro As Integer, ByVal codComprobante As Integer, ByVal NroTimbrado As String, ByVal InicioValidezTimbrado As String, ByVal NroSerie As String) As Long

        Dim cmd As New SqlClient.SqlCommand
        Dim TmpNumero As String
        Dim tmpUltimo As String

        ser = New ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizarNroVentaFE")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf &
                  "@CONDICION INTEGER, @TIMBRADO char(20)," & vbCrLf &
                  "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf &
                  "@NUMEROCOMPROBANTE1 AS VARCHAR(20), @IPMASIVO VARCHAR(20)," & vbCrLf &
                  "@NUMORDEN NUMERIC(18), " & vbCrLf &
                  "@NUMSUCURSAL AS CHAR(3) " & vbCrLf &
                  "SET @IPMASIVO = (SELECT SUBSTRING(RTRIM(NUMVENTA),4,3) FROM VENTAS WHERE CODVENTA = " & codventa & ")" & vbCrLf &
                  "SET @NUMSUCURSAL = @pNumSucursal " & vbCrLf &
                  "SET @TIMBRADO = @pTimbrado " & vbCrLf &
                  "SET @CONDICION = 10 " & vbCrLf &
                  "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf &
                  "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                  "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                  "AND D.IP = @IPMASIVO " & vbCrLf &
                  "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbCrLf &
                  "WHILE @CONDICION = 10 " & vbCrLf &
                  "	BEGIN " & vbCrLf &
                  "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @IPMASIVO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf &
                  "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf &
                  "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf &
                  "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                  "       AND NROTIMBRADO= @TIMBRADO " & vbCrLf &
                  "       --AND CODCOMPROBANTE = " & codCompro & " " & vbCrLf &
                  "		IF @EXISTE = 0 " & vbCrLf &
                  "			BEGIN " & vbCrLf &
                  "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf &
                  "				SET @CONDICION = 20 " & vbCrLf &
                  "			END " & vbCrLf &
                  "		ELSE " & vbCrLf &
                  "			BEGIN " & vbCrLf &
                  "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf &
                  "			END " & vbCrLf &
                  "	END " & vbCrLf &
                  " UPDATE VENTAS SET FECHAREMISION=FECHAVENTA, NUMREMISION=NUMVENTA,FECHAVENTA=@pFechaVenta,NUMVENTA=@NUMEROCOMPROBANTE1,CODCOMPROBANTE=" & codComprobante & ", " & vbCrLf &
                  "INICIOVALIDEZTIMBRADO= @pInicioValidez,SERIE= @pSerie,NROTIMBRADO= @pTimbrado " & vbCrLf &
                  " WHERE CODVENTA=" & codventa & " " & vbCrLf &
                  " UPDATE DETPC Set ULTIMO =  @NUMORDEN " & vbCrLf &
                  " WHERE IP = @IPMASIVO AND CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                  " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codCompro & " " & vbCrLf &
                  " select " & codventa & " as CODIGO,@NUMORDEN  as UltimoNro,@NUMEROCOMPROBANTE1 NUMERO  " & vbCrLf

            cmd.Parameters.AddWithValue("@pNumSucursal", If(numsucursal, ""))
            cmd.Parameters.AddWithValue("@pTimbrado", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@pFechaVenta", If(fechaVenta, ""))
            cmd.Parameters.AddWithValue("@pInicioValidez", If(InicioValidezTimbrado, ""))
            cmd.Parameters.AddWithValue("@pSerie", If(NroSerie, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()
            If dr.HasRows Then
                dr.Read()
                codventa = dr("CODIGO")
                tmpUltimo = dr("UltimoNro")
                TmpNumero = dr("NUMERO")
                dr.Close()
            End If

            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
                                             (sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa)) & " A: " &
                                              (sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codCompro, codEmpresa)), TmpNumero, 0, 1, 1,
                                              fechaVenta, Date.Now.ToShortDateString, "CLIENTE :   " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa),
                                               0, 0, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return codventa

        Catch ex As Exception
            Try
                myTrans.Rollback("ActualizarNroVentaFE")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex1.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    Public Function insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long,
                             ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String,
                             ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String,
                             ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String,
                             ByVal codruta As Long, ByVal numsucursal As String, ByVal numCaja As Long, ByVal vuelto As String,
                             ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable,
                             ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String, ByVal InicioValidezTimbrado As String, ByVal NroSerie As String,
                            Optional codpresupuesto As Long = 0, Optional timbradnro As String = "0") As Long

        Dim cmd As New SqlClient.SqlCommand
        Dim codigoIngreso As Long
        Dim numeroCobro As String
        Dim tmpCodigo As Long

        Dim tmpcotizacion1 As String
        Dim tmpcotizacion2 As String
        Dim tmpimporte As String
        Dim tmpEntera As String
        Dim tmpCosto As String
        Dim tmpCostoU As String
        Dim tmpPorcenIva As String
        Dim tmpDescuento As String
        Dim tmpPorcenComi As String
        Dim tmpPorcenPrecio As String
        Dim tmpLineaVenta As String
        Dim linea As Integer
        Dim drHija As DataRow

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        costo_promedio = 0

        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If

        If IsNothing(timbradnro) Then
            timbradnro = "999"
        End If


        b = Date.Parse(Now, formato)
        strFecha = "GETDATE()"
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf &
                  "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf &
                  "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf &
                  "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf &
                  "@NUMORDEN NUMERIC(18), " & vbCrLf &
                  "@NUMSUCURSAL AS CHAR(3) " & vbCrLf &
                  "SET @NUMSUCURSAL = @pNumSucursal " & vbCrLf &
                  "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS) " &
                  "SET @CONDICION = 10 " & vbCrLf &
                  "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf &
                  "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                  "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                  "AND D.IP = @pIp " & vbCrLf &
                  "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbCrLf &
                  "WHILE @CONDICION = 10 " & vbCrLf &
                  "	BEGIN " & vbCrLf &
                  "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @pIp + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf &
                  "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf &
                  "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf &
                  "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                  "       AND FECHAVENTA = '" & fechaVenta & "' " & vbCrLf &
                  "       AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf &
                  "		IF @EXISTE = 0 " & vbCrLf &
                  "			BEGIN " & vbCrLf &
                  "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf &
                  "				SET @CONDICION = 20 " & vbCrLf &
                  "			END " & vbCrLf &
                  "		ELSE " & vbCrLf &
                  "			BEGIN " & vbCrLf &
                  "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf &
                  "			END " & vbCrLf &
                  "	END " & vbCrLf &
                  "INSERT INTO VENTAS(CODVENTA, NROTIMBRADO, CODMONEDA, CODUSUARIO, CODEMPRESA, " &
                               "CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, " &
                               "FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, " &
                               "TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, " &
                               "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, " &
                               "FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, IMPUTAIVA, IMPUTAIRE, IMPUTAIRP_RSP, NOIMPUTA, INICIOVALIDEZTIMBRADO, SERIE) " &
                        " VALUES (@CODVENTA, @pTimbrado, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " &
                                  codSucursal & ", " & codCliente & ", " & codComprobante & ", @NUMEROCOMPROBANTE, @NUMORDEN, '" & fechaVenta & "', " & porcendescuento & ", " & codvendedor & ", " &
                                  tipoVenta & ", " & cotizacion1 & ", " & cotizacion2 & ", @pModalidad, " & total_exenta & ", " & total_gravada & ", " & total_iva & ", " &
                                  total_descuento & ", " & estado & ", " & strFecha & ", " & tipoprecio & ", @pDirEnvio, " & comisionprofesional & ", " & codClienteprofesional & ", " & codruta & ", " & IVA_VENTAS & ", " & IRE_VENTAS & ", " & IRP_RSP_VENTAS & ", " & NOIMPUTA_VENTAS & ", @pInicioValidez, @pSerie) " &
                          "UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @pIp AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codCompro & " " &
                          "SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.Parameters.AddWithValue("@pDirEnvio", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@pNumSucursal", If(numsucursal, ""))
            cmd.Parameters.AddWithValue("@pIp", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@pTimbrado", If(timbradnro, ""))
            cmd.Parameters.AddWithValue("@pModalidad", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@pInicioValidez", If(InicioValidezTimbrado, ""))
            cmd.Parameters.AddWithValue("@pSerie", If(NroSerie, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigoIngreso = dr("CODIGO")
                numeroCobro = dr("NUMERO")
                dr.Close()
            End If


            For i = 0 To detalles.Rows.Count - 1
                'CAMBIAMOS EL SIGNO DE PUNTO DE MILES POR EL SIGNO DE COMA
                tmpcotizacion2 = detalles.Rows(i)("cantidad")
                tmpcotizacion2 = tmpcotizacion2.Replace(".", "")
                tmpcotizacion2 = tmpcotizacion2.Replace(",", ".")

                tmpcotizacion1 = detalles.Rows(i)("precioventabruto")
                tmpcotizacion1 = tmpcotizacion1.Replace(".", "")
                tmpcotizacion1 = tmpcotizacion1.Replace(",", ".")

                tmpimporte = detalles.Rows(i)("precioventaneto")
                tmpimporte = tmpimporte.Replace(".", "")
                tmpimporte = tmpimporte.Replace(",", ".")

                tmpEntera = detalles.Rows(i)("precioventalista")
                tmpEntera = tmpEntera.Replace(".", "")
                tmpEntera = tmpEntera.Replace(",", ".")

                tmpCosto = detalles.Rows(i)("costopromedio")
                If tmpCosto > 0 Then
                    tmpCosto = detalles.Rows(i)("costopromedio")
                Else
                    tmpCosto = detalles.Rows(i)("ultimocosto")
                End If
                tmpCosto = tmpCosto.Replace(".", "")
                tmpCosto = tmpCosto.Replace(",", ".")

                tmpCostoU = detalles.Rows(i)("ultimocosto")
                tmpCostoU = tmpCostoU.Replace(".", "")
                tmpCostoU = tmpCostoU.Replace(",", ".")

                tmpPorcenIva = detalles.Rows(i)("poriva")
                tmpPorcenIva = tmpPorcenIva.Replace(".", "")
                tmpPorcenIva = tmpPorcenIva.Replace(",", ".")

                tmpDescuento = detalles.Rows(i)("pordesc")
                tmpDescuento = tmpDescuento.Replace(".", "")
                tmpDescuento = tmpDescuento.Replace(",", ".")

                tmpPorcenComi = detalles.Rows(i)("porcencomi")
                tmpPorcenComi = tmpPorcenComi.Replace(".", "")
                tmpPorcenComi = tmpPorcenComi.Replace(",", ".")

                tmpPorcenPrecio = detalles.Rows(i)("porcenPrecio")
                tmpPorcenPrecio = tmpPorcenPrecio.Replace(".", "")
                tmpPorcenPrecio = tmpPorcenPrecio.Replace(",", ".")

                If detalles.Rows(i)("Exenta") > 0 Then
                    tmpLineaVenta = detalles.Rows(i)("Exenta")
                    tmpLineaVenta = tmpLineaVenta.Replace(".", "")
                    tmpLineaVenta = tmpLineaVenta.Replace(",", ".")
                Else
                    tmpLineaVenta = detalles.Rows(i)("Gravada")
                    tmpLineaVenta = tmpLineaVenta.Replace(".", "")
                    tmpLineaVenta = tmpLineaVenta.Replace(",", ".")
                End If

                sql = ""

                sql = "INSERT INTO " &
                      "VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " &
                                "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, " &
                                "COSTOULTIMO, IVA, [DESC], PORCENCOMI, IMPORTELINEA, PORCENPRECIO) " &
                      "VALUES (" & detalles.Rows(i)("Codproducto") & ", " & codigoIngreso & ", " & "" &
                                detalles.Rows(i)("codmoneda") & ", " & "" & tmpcotizacion2 & ", " & "" &
                                tmpcotizacion1 & ", " & "" & tmpimporte & ", " & "" & tmpEntera & ", " & "" &
                                tmpCosto & ", " & "" & tmpCostoU & ", " & "" & tmpPorcenIva & ", " & "" &
                                tmpDescuento & ", " & "" & tmpPorcenComi & ", " & "" & tmpLineaVenta & ", " & "" & tmpPorcenPrecio & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i)("CODPRODUCTO") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Dim valor As Integer = 0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        valor = 0
                    Else
                        valor = 1
                    End If
                Catch
                Finally
                    dr.Close()
                End Try

                tmpimporte = detalles.Rows(i)("cantidad")
                tmpimporte = tmpimporte.Replace(".", "")
                tmpimporte = tmpimporte.Replace(",", ".")

                If detalles.Rows(i)("ActualizarStock") = "1" Then
                    If valor = 0 Then
                        sql = ""
                        sql = "INSERT INTO " &
                              "PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, " &
                                                     "ULTIMOINVENTARIO, FECGRA) " &
                              "VALUES (" & detalles.Rows(i)("Codproducto") & ", " & codSucursal & ", " &
                                           "" & tmpimporte & " *-1, 0, " &
                                           "'" & fechaVenta & "', " & strFecha & ")"
                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & tmpimporte & " " &
                              "WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & ""
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next

            '-----------------------------------------------------------------------------------
            ' INGRESO LAS COBRANZAS CONTADO
            '-----------------------------------------------------------------------------------
            If estado = 0 And Val(modalidad) = 1 Then

                For i = 0 To detcobranza.Rows.Count - 1
                    'CAMBIAMOS EL SIGNO DE PUNTO DE MILES POR EL SIGNO DE COMA
                    tmpimporte = detcobranza.Rows(i)("importe")
                    tmpimporte = tmpimporte.Replace(".", "")
                    tmpimporte = tmpimporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO " &
                          "FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, " &
                                        "IMPORTECUOTA, SALDOCUOTA, FECGRA) " &
                          "VALUES (" & codigoIngreso & ", " & detcobranza.Rows(i)("cuota") & ", " & codUsuario & ", " & "" &
                                    codEmpresa & ", '" & detcobranza.Rows(i)("vencimiento") & "', " & "" &
                                    tmpimporte & ", " & tmpimporte & ", " & "" & strFecha & ")"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next

            End If
            '-----------------------------------------------------------------------------------

            If modalidad = "0" Then
                '-----------------------------------------------------------------------------------
                ' Cobranza
                '-----------------------------------------------------------------------------------
                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")

                sql = ""
                sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS )" & vbCrLf &
                      "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, " &
                      "COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION) VALUES(" &
                      "@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", " & numCaja & ", " & codMoneda & ", " &
                      cotizacion1 & ", " & cotizacion2 & ", " & vuelto & ", '" & fechaVenta & "', GETDATE(), '') " & vbCrLf &
                      "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codigoIngreso & ") " &
                      "SELECT @CODIGO AS CODIGO "

                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    tmpCodigo = dr("CODIGO")

                    dr.Close()
                End If

                sql = ""

                For i = 0 To dtFormaCobro.Rows.Count - 1

                    tmpcotizacion1 = dtFormaCobro.Rows(i)("cotizacion1")
                    tmpcotizacion2 = dtFormaCobro.Rows(i)("cotizacion2")
                    tmpimporte = dtFormaCobro.Rows(i)("importeformacobro")

                    tmpcotizacion1 = tmpcotizacion1.Replace(".", "")
                    tmpcotizacion1 = tmpcotizacion1.Replace(",", ".")
                    tmpcotizacion2 = tmpcotizacion2.Replace(".", "")
                    tmpcotizacion2 = tmpcotizacion2.Replace(",", ".")
                    tmpimporte = tmpimporte.Replace(".", "")
                    tmpimporte = tmpimporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO " &
                            "CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, " &
                                            "COTIZACION2, IMPORTE) " &
                            "VALUES(" & dtFormaCobro.Rows(i)("LINEA") & ", " & "" & tmpCodigo & ", " & "" &
                                          dtFormaCobro.Rows(i)("CODFORCOBRO") & ", " & "" & dtFormaCobro.Rows(i)("CODMONEDA") & ", " &
                                          "" & tmpcotizacion1 & ", " & "" & tmpcotizacion2 & ", " & "" & tmpimporte & ") "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

                sql = ""
                For i = 0 To dtCheque.Rows.Count - 1

                    linea = dtCheque.Rows(i)("linea")

                    drHija = dtFormaCobro.Rows.Find(linea)

                    tmpcotizacion1 = drHija("cotizacion1")
                    tmpcotizacion2 = drHija("cotizacion2")
                    tmpimporte = drHija("importeformacobro")

                    tmpcotizacion1 = tmpcotizacion1.Replace(".", "")
                    tmpcotizacion1 = tmpcotizacion1.Replace(",", ".")
                    tmpcotizacion2 = tmpcotizacion2.Replace(".", "")
                    tmpcotizacion2 = tmpcotizacion2.Replace(",", ".")
                    tmpimporte = tmpimporte.Replace(".", "")
                    tmpimporte = tmpimporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO " &
                             "CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, " &
                                                  "CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, " &
                                                  "IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " &
                             "VALUES(" & linea & ", " & tmpCodigo & ", " &
                                         dtCheque.Rows(i)("CODBANCO") & ", @pNumCheque, " & "" &
                                         drHija("CODMONEDA") & ", " & codSucursal & ", " & "" &
                                         dtCheque.Rows(i)("CODESTADO") & ", " & codUsuario & ", " & codEmpresa & ", " & "'" &
                                         dtCheque.Rows(i)("VENCIMIENTO") & "', " & tmpimporte & ", " & "" & tmpcotizacion1 & ", " & "" &
                                         tmpcotizacion2 & ", GETDATE(), @pLibrador) "

                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pNumCheque", dtCheque.Rows(i)("NUMERO").ToString)
                    cmd.Parameters.AddWithValue("@pLibrador", dtCheque.Rows(i)("LIBRADOR").ToString)
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

                sql = ""
                For i = 0 To dtTarjeta.Rows.Count - 1

                    linea = dtTarjeta.Rows(i)("linea")

                    drHija = dtFormaCobro.Rows.Find(linea)

                    tmpcotizacion1 = drHija("cotizacion1")
                    tmpcotizacion2 = drHija("cotizacion2")
                    tmpimporte = drHija("importeformacobro")

                    tmpcotizacion1 = tmpcotizacion1.Replace(".", "")
                    tmpcotizacion1 = tmpcotizacion1.Replace(",", ".")
                    tmpcotizacion2 = tmpcotizacion2.Replace(".", "")
                    tmpcotizacion2 = tmpcotizacion2.Replace(",", ".")
                    tmpimporte = tmpimporte.Replace(".", "")
                    tmpimporte = tmpimporte.Replace(",", ".")

                    sql = " "
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, " &
                                              "IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
                          "VALUES(" & linea & ", " & tmpCodigo & ", " & "" &
                                      dtTarjeta.Rows(i)("CODTARJETA") & ", " & "" & dtTarjeta.Rows(i)("NUMERO") & ", " & "" &
                                      tmpimporte & ", 0, " & "" &
                                      drHija("CODMONEDA") & ", " & "" & tmpcotizacion1 & ", " & "" &
                                      tmpcotizacion2 & ") "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

                Dim codNota As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)
                sql = ""
                For i = 0 To dtNotaCredito.Rows.Count - 1

                    linea = dtNotaCredito.Rows(i)("linea")

                    drHija = dtFormaCobro.Rows.Find(linea)

                    If codNota = 0 Then
                        codNota = drHija("CODFORCOBRO")
                    End If

                    tmpcotizacion1 = drHija("cotizacion1")
                    tmpcotizacion2 = drHija("cotizacion2")
                    tmpimporte = drHija("importeformacobro")

                    tmpcotizacion1 = tmpcotizacion1.Replace(".", "")
                    tmpcotizacion1 = tmpcotizacion1.Replace(",", ".")
                    tmpcotizacion2 = tmpcotizacion2.Replace(".", "")
                    tmpcotizacion2 = tmpcotizacion2.Replace(",", ".")
                    tmpimporte = tmpimporte.Replace(".", "")
                    tmpimporte = tmpimporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, " &
                                                 "IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
                          "VALUES(" & linea & ", " & tmpCodigo & ", " & codNota & ", " & "" &
                               dtNotaCredito.Rows(i)("NUMERO") & ", " & tmpimporte & ", 0, " & "" &
                               drHija("CODMONEDA") & ", " & "" & tmpcotizacion1 & ", " & "" &
                               tmpcotizacion2 & ") "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next
                '-----------------------------------------------------------------------------------
                ' Fin cobranza
                '-----------------------------------------------------------------------------------

            End If

            If codpresupuesto > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codigoIngreso & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If


            tmpimporte = Str(CDec(total_exenta) + CDec(total_gravada) + CDec(total_iva) - CDec(total_descuento))

            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), (sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa)) & "  ", numeroCobro, (sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa)), cotizacion1,
                                             cotizacion2, fechaVenta, Date.Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa),
                                             tmpimporte, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return codigoIngreso

        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable,
                             ByVal Usucodigo As Long, ByVal codempresa As Long, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal numero As String, ByVal codcomprobante As Long, ByVal codusuario As Long, ByVal fecha As String, ByVal importe As String,
                             ByVal codcliente As Long) As Boolean
        ser = New ABD
        cnn = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
        cnn = ser.Abrir
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")

        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            Dim codventa As Long = sentFuncion.Validar_Tabla_Sin_Empresa("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA", cod_venta)

            sql = ""
            sql = "DELETE FROM VENTASDE WHERE CODVENTA = " & cod_venta & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJATARJETAS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim Linea As Integer
            Dim tmpCantidad As String
            For Linea = 0 To detalles.Rows.Count - 1
                'CAMBIAMOS EL SIGNO DE PUNTO DE MILES POR EL SIGNO DE COMA
                tmpCantidad = detalles.Rows(Linea)("cantidad")
                tmpCantidad = tmpCantidad.Replace(".", "")
                tmpCantidad = tmpCantidad.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & tmpCantidad & " " &
                      "WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & detalles.Rows(Linea)("Codproducto") & ""

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            If detcobranza.Rows.Count > 0 Then
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            sql = ""
            sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = NULL WHERE CODVENTAS = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ventasdetalle WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ventas WHERE codventa = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()

            importe = 0

            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), (sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa)) & "  ", numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1,
                                                cotizacion2, fecha, Date.Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, codempresa),
                                                importe, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobanteventas")

                sql = ""
                sql = "DELETE FROM VENTASDETALLE_ELI WHERE CODVENTA = " & cod_venta & " " & vbCrLf &
                      "DELETE FROM VENTAS_ELI WHERE CODVENTA = " & cod_venta & " "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    Public Function anularANT(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable,
                              ByVal codempresa As Long, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                               ByVal numero As String, ByVal codcomprobante As Long, ByVal codusuario As Long, ByVal fecha As String, ByVal importe As String,
                               ByVal codcliente As Long) As Boolean


        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        b = Date.Parse(Now, formato)
        strFecha = b
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            Dim Linea As Integer
            Dim tmpCantidad As String
            For Linea = 0 To detalles.Rows.Count - 1
                'CAMBIAMOS EL SIGNO DE PUNTO DE MILES POR EL SIGNO DE COMA
                tmpCantidad = detalles.Rows(Linea)("cantidad")
                tmpCantidad = tmpCantidad.Replace(".", "")
                tmpCantidad = tmpCantidad.Replace(",", ".")
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & tmpCantidad & " " &
                      "WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & detalles.Rows(Linea)("Codproducto") & ""

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            If detcobranza.Rows.Count > 0 Then
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            sql = ""
            sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = NULL WHERE CODVENTAS = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE VENTAS SET ESTADO = 1, FECGRA = '" & strFecha & "' WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), (sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa)) & " ANULACIÓN DE FACTURAS. ", numero, (sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa)), cotizacion1,
                                                 cotizacion2, fecha, Date.Now.ToShortDateString, "ANULACIÓN DE FACTURAS DEL CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, codempresa),
                                                 importe, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    Public Function anular(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable,
                              ByVal codempresa As Long, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                              ByVal numero As String, ByVal codcomprobante As Long, ByVal codusuario As Long, ByVal fecha As String, ByVal importe As String,
                              ByVal codcliente As Long) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Dim Linea As Integer
        Dim tmpCantidad As String
        b = Date.Parse(Now, formato)
        strFecha = b

        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")

        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            Dim codventa As Long = sentFuncion.Validar_Tabla_Sin_Empresa("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA", cod_venta)

            sql = ""
            sql = "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJATARJETAS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            For Linea = 0 To detalles.Rows.Count - 1

                'CAMBIAMOS EL SIGNO DE PUNTO DE MILES POR EL SIGNO DE COMA
                tmpCantidad = detalles.Rows(Linea)("cantidad")
                tmpCantidad = tmpCantidad.Replace(".", "")
                tmpCantidad = tmpCantidad.Replace(",", ".")
                If detalles.Rows(Linea)("ActualizarStock") = "1" Then
                    sql = sql & " " & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & tmpCantidad & " " &
                          "WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & detalles.Rows(Linea)("Codproducto") & "" & " " & vbCrLf
                End If

            Next
            If sql <> "" Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If


            sql = ""
            If detcobranza.Rows.Count > 0 Then
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If


            sql = ""
            sql = "UPDATE VENTAS SET ESTADO = 1 WHERE CODVENTA = " & cod_venta & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa),
                                         (sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa)) & " ANULACIÓN DE FACTURAS STOCK ", numero,
                                         (sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa)), cotizacion1,
                                         cotizacion2, fecha, Date.Now.ToShortDateString, "ANULACIÓN DE FACTURAS DEL CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)",
                                        "CLIENTES", "CODCLIENTE", codcliente, codempresa),
                                         importe, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    Public Function Modificar(ByVal cod_venta As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer,
                              ByVal codigo_cliente As Long, ByVal codigo_comprobante As Integer, ByVal numero_venta As String, ByVal fecha_venta As Date,
                              ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                              ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String,
                              ByVal codvendedor As Integer, ByVal estado As String, ByVal tipoventa As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String,
                              ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String,
                              ByVal CODRUTA As Long, ByVal numCaja As Long, ByVal vuelto As String,
                              ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Dim tmpcotizacion1 As String
        Dim tmpcotizacion2 As String
        Dim tmpimporte As String
        Dim codventa As Long
        Dim drHija As DataRow
        Dim linea As Integer
        Dim tmpPreBru As String
        Dim tmpPreNet As String
        Dim tmpPreLista As String
        Dim tmpCosto As String
        Dim tmpCostoU As String
        Dim tmpPorcenIva As String
        Dim tmpDescuento As String
        Dim tmpPorcenComi As String
        Dim tmpPorcenPrecio As String
        Dim tmpLineaVenta As String
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        b = Date.Parse(Now, formato)
        strFecha = b

        Try
            codventa = sentFuncion.Validar_Tabla_Sin_Empresa("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA", cod_venta)

            sql = ""
            sql = "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJATARJETAS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & codventa & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            sql = "select VD.*, V.CODSUCURSAL from ventasdetalle VD, ventas v where vd.codventa = v.codventa and VD.codventa = " & cod_venta & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim dtdetanterior As DataTable = New DataTable("detanterior")
            Dim colLinea As New DataColumn("Lin", GetType(Long))
            Dim Codproducto As New DataColumn("CodProducto", GetType(Long))
            Dim Cantidad As New DataColumn("Cantidad", GetType(String))

            dtdetanterior.Columns.Add(colLinea)
            dtdetanterior.Columns.Add(Cantidad)
            dtdetanterior.Columns.Add(Codproducto)

            Dim codSucursal As Long
            Dim numLinea As Integer
            While dr.Read()
                numLinea = dtdetanterior.Rows.Count + 1
                Dim drNew As DataRow = dtdetanterior.NewRow
                drNew("Lin") = numLinea
                dtdetanterior.Rows.Add(drNew)
                dtdetanterior.Rows(numLinea - 1)("Codproducto") = dr("Codproducto")
                dtdetanterior.Rows(numLinea - 1)("Cantidad") = dr("Cantidadventa")
                codSucursal = dr("codsucursal")
            End While
            dr.Close()


            Dim tmpCantidad As String
            Dim detanterior As Integer
            Dim codProdImportante As Integer
            Dim a As Double
            Dim fichado As Boolean
            Dim actStock As String
            Dim j As Integer

            For detanterior = 0 To dtdetanterior.Rows.Count - 1
                codProdImportante = dtdetanterior.Rows(detanterior)("Codproducto")
                a = dtdetanterior.Rows(detanterior)("Cantidad")
                fichado = False
                For j = 0 To detalles.Rows.Count - 1
                    Dim codProdNuevo As Integer
                    codProdNuevo = detalles.Rows(j)("Codproducto")

                    If codProdImportante = codProdNuevo Then
                        fichado = True
                        If detalles.Rows(j)("ActualizarStock").ToString = "1" Then
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + '" & cadenas.Reemplazar(dtdetanterior.Rows(detanterior)("Cantidad").ToString, ",", ".") & "' WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & codProdImportante & ""

                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        End If

                        Exit For
                    End If


                Next

                actStock = sentFuncion.Descripcion_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", dtdetanterior.Rows(detanterior)("Codproducto"), codigo_empresa)
                If fichado = False Then
                    If actStock = "1" Then
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + '" & cadenas.Reemplazar(a.ToString, ",", ".") & "' WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & codProdImportante & ""

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If

                End If
            Next

            sql = ""
            sql = "DELETE FROM ventasdetalle WHERE codventa = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            sql = "UPDATE VENTAS SET CODMONEDA = " & codigo_moneda & ", CODUSUARIOFINAL = " & codigo_usuario & ", CODSUCURSAL = " & codigo_sucursal & ", CODCLIENTE = " & codigo_cliente & ", " &
                  "CODCOMPROBANTE = " & codigo_comprobante & "/*Comentado, NUMVENTA*/, PORCENTAJEDESCUENTO = " & porcendescuento & ", CODVENDEDOR = " & codvendedor & ", " &
                  "FECHAVENTA = '" & fecha_venta & "', TIPOVENTA = '" & tipoventa & "', COTIZACION1 = @pCotizacion1, " &
                  "COTIZACION2 = @pCotizacion2, MODALIDADPAGO = @pModalidad, ESTADO = " & estado & ", TOTALEXENTA = " & total_exenta & ", " &
                  "TOTALGRAVADA = " & total_gravada & ", TOTALIVA = " & total_iva & ", CODRUTA = " & CODRUTA & ", DIRENVIO = @pDirEnvio, TOTALDESCUENTO = " & total_descuento & ", FECGRA = '" & strFecha & "' " &
                  "WHERE CODVENTA = " & cod_venta & ""

            cmd.Parameters.AddWithValue("@pDirEnvio", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@pCotizacion1", cadenas.Reemplazar(cotizacion1, ",", "."))
            cmd.Parameters.AddWithValue("@pCotizacion2", cadenas.Reemplazar(cotizacion2, ",", "."))
            cmd.Parameters.AddWithValue("@pModalidad", If(modalidad, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'INGRESA LAS FILAS AL DETALLE
            For i = 0 To detalles.Rows.Count - 1
                'CAMBIAMOS EL SIGNO DE PUNTO DE MILES POR EL SIGNO DE COMA
                tmpCantidad = detalles.Rows(i)("cantidad")
                tmpCantidad = tmpCantidad.Replace(".", "")
                tmpCantidad = tmpCantidad.Replace(",", ".")

                tmpPreBru = detalles.Rows(i)("precioventabruto")
                tmpPreBru = tmpPreBru.Replace(".", "")
                tmpPreBru = tmpPreBru.Replace(",", ".")

                tmpPreNet = detalles.Rows(i)("precioventaneto")
                tmpPreNet = tmpPreNet.Replace(".", "")
                tmpPreNet = tmpPreNet.Replace(",", ".")

                tmpPreLista = detalles.Rows(i)("precioventalista")
                tmpPreLista = tmpPreLista.Replace(".", "")
                tmpPreLista = tmpPreLista.Replace(",", ".")

                tmpCosto = detalles.Rows(i)("costopromedio")
                If tmpCosto > 0 Then
                    tmpCosto = detalles.Rows(i)("costopromedio")
                Else
                    tmpCosto = detalles.Rows(i)("ultimocosto")
                End If

                tmpCosto = tmpCosto.Replace(".", "")
                tmpCosto = tmpCosto.Replace(",", ".")

                tmpCostoU = detalles.Rows(i)("ultimocosto")
                tmpCostoU = tmpCostoU.Replace(".", "")
                tmpCostoU = tmpCostoU.Replace(",", ".")

                tmpPorcenIva = detalles.Rows(i)("poriva")
                tmpPorcenIva = tmpPorcenIva.Replace(".", "")
                tmpPorcenIva = tmpPorcenIva.Replace(",", ".")

                tmpDescuento = detalles.Rows(i)("pordesc")
                tmpDescuento = tmpDescuento.Replace(".", "")
                tmpDescuento = tmpDescuento.Replace(",", ".")

                tmpPorcenComi = detalles.Rows(i)("porcencomi")
                tmpPorcenComi = tmpPorcenComi.Replace(".", "")
                tmpPorcenComi = tmpPorcenComi.Replace(",", ".")

                tmpPorcenPrecio = detalles.Rows(i)("porcenPrecio")
                tmpPorcenPrecio = tmpPorcenPrecio.Replace(".", "")
                tmpPorcenPrecio = tmpPorcenPrecio.Replace(",", ".")

                If detalles.Rows(i)("Exenta") > 0 Then
                    tmpLineaVenta = detalles.Rows(i)("Exenta")
                    tmpLineaVenta = tmpLineaVenta.Replace(".", "")
                    tmpLineaVenta = tmpLineaVenta.Replace(",", ".")
                Else
                    tmpLineaVenta = detalles.Rows(i)("Gravada")
                    tmpLineaVenta = tmpLineaVenta.Replace(".", "")
                    tmpLineaVenta = tmpLineaVenta.Replace(",", ".")
                End If

                sql = ""

                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " &
                                                "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, " &
                                                "COSTOULTIMO, IVA, [DESC], PORCENCOMI, IMPORTELINEA, PORCENPRECIO) " &
                      "VALUES (" & detalles.Rows(i)("Codproducto") & ", " & cod_venta & ", " & "" &
                              detalles.Rows(i)("codmoneda") & ", " & "" & tmpCantidad & ", " & "" &
                              tmpPreBru & ", " & "" & tmpPreNet & ", " & "" & tmpPreLista & ", " & "" &
                              tmpCosto & ", " & "" & tmpCostoU & ", " & "" & tmpPorcenIva & ", " & "" &
                              tmpDescuento & ", " & "" & tmpPorcenComi & ", " & "" &
                              tmpLineaVenta & ", " & "" & tmpPorcenPrecio & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            If estado = "0" Then
                For i = 0 To detalles.Rows.Count - 1
                    sql = ""
                    sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & detalles.Rows(i)("Codproducto") & ""
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    Dim valor As Integer = 0
                    Try
                        dr.Read()
                        If dr("existe") = 0 Then
                            valor = 0
                        Else
                            valor = 1
                        End If
                    Catch

                    Finally
                        dr.Close()
                    End Try


                    'CAMBIAMOS EL SIGNO DE PUNTO DE MILES POR EL SIGNO DE COMA
                    tmpCantidad = detalles.Rows(i)("cantidad")
                    tmpCantidad = tmpCantidad.Replace(".", "")
                    tmpCantidad = tmpCantidad.Replace(",", ".")

                    If detalles.Rows(i)("ActualizarStock") = "1" Then
                        If valor = 0 Then
                            sql = ""
                            sql = "INSERT INTO " &
                                  "PRODUCTOSUCURSAL(" &
                                                    "CODPRODUCTO, CODSUCURSAL, CANTIDAD, " &
                                                    "STOCKINICIAL, ULTIMOINVENTARIO, FECGRA" &
                                                    ") " &
                                  "VALUES " &
                                        "(" & detalles.Rows(i)("Codproducto") & ", " & codigo_sucursal & ", " & "" &
                                        "" & tmpCantidad & " *-1, 0, '" & fecha_venta & "', '" & strFecha & "')"

                        Else
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & tmpCantidad & " " &
                                  "WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & ""

                        End If
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If

                Next
            End If

            sql = ""
            sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '-----------------------------------------------------------------------------------
            ' INGRESO LAS COBRANZAS CONTADO
            '-----------------------------------------------------------------------------------
            If estado = "0" Then
                For i = 0 To detcobranza.Rows.Count - 1
                    'CAMBIAMOS EL SIGNO DE PUNTO DE MILES POR EL SIGNO DE COMA
                    tmpimporte = detcobranza.Rows(i)("importe")
                    tmpimporte = tmpimporte.Replace(".", "")
                    tmpimporte = tmpimporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, " & _
                                          "IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                          "VALUES (" & cod_venta & ", " & detcobranza.Rows(i)("cuota") & ", " & "" & codigo_usuario & ", " & "" & _
                                    codigo_empresa & ", " & "'" & detcobranza.Rows(i)("vencimiento") & "', " & "" & _
                                    tmpimporte & ", " & "" & tmpimporte & ", '" & strFecha & "')"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If

            '-----------------------------------------------------------------------------------
            ' Cobranza
            '-----------------------------------------------------------------------------------
            If modalidad = "0" Then

                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")

                sql = ""
                sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS )" & vbCrLf & _
                      "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, " & _
                      "COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION) VALUES(" & _
                      "@CODIGO, 0, " & codigo_usuario & ", " & codigo_empresa & ", " & numCaja & ", " & codigo_moneda & ", " & _
                      cotizacion1 & ", " & cotizacion2 & ", " & vuelto & ", '" & fecha_venta & "', GETDATE(), '') " & vbCrLf & _
                      "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & cod_venta & ") " & _
                      "SELECT @CODIGO AS CODIGO "

                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    codventa = dr("CODIGO")

                    dr.Close()
                End If

                sql = ""
                For i = 0 To dtFormaCobro.Rows.Count - 1

                    tmpcotizacion1 = dtFormaCobro.Rows(i)("cotizacion1")
                    tmpcotizacion2 = dtFormaCobro.Rows(i)("cotizacion2")
                    tmpimporte = dtFormaCobro.Rows(i)("importeformacobro")

                    tmpcotizacion1 = tmpcotizacion1.Replace(".", "")
                    tmpcotizacion1 = tmpcotizacion1.Replace(",", ".")
                    tmpcotizacion2 = tmpcotizacion2.Replace(".", "")
                    tmpcotizacion2 = tmpcotizacion2.Replace(",", ".")
                    tmpimporte = tmpimporte.Replace(".", "")
                    tmpimporte = tmpimporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, " & _
                                                "COTIZACION2, IMPORTE) " & _
                                                "VALUES(" & dtFormaCobro.Rows(i)("LINEA") & ", " & "" & codventa & ", " & "" & _
                                                              dtFormaCobro.Rows(i)("CODFORCOBRO") & ", " & "" & dtFormaCobro.Rows(i)("CODMONEDA") & ", " & _
                                                              "" & tmpcotizacion1 & ", " & "" & tmpcotizacion2 & ", " & "" & tmpimporte & ") "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

                sql = ""
                For i = 0 To dtCheque.Rows.Count - 1

                    linea = dtCheque.Rows(i)("linea")

                    drHija = dtFormaCobro.Rows.Find(linea)

                    tmpcotizacion1 = drHija("cotizacion1")
                    tmpcotizacion2 = drHija("cotizacion2")
                    tmpimporte = drHija("importeformacobro")

                    tmpcotizacion1 = tmpcotizacion1.Replace(".", "")
                    tmpcotizacion1 = tmpcotizacion1.Replace(",", ".")
                    tmpcotizacion2 = tmpcotizacion2.Replace(".", "")
                    tmpcotizacion2 = tmpcotizacion2.Replace(",", ".")
                    tmpimporte = tmpimporte.Replace(".", "")
                    tmpimporte = tmpimporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, " & _
                                              "CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, " & _
                                              "IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " & _
                          "VALUES(" & linea & ", " & codventa & ", " & _
                                      dtCheque.Rows(i)("CODBANCO") & ", @pNumCheque, " & "" & _
                                      drHija("CODMONEDA") & ", " & codigo_sucursal & ", " & "" & _
                                      dtCheque.Rows(i)("CODESTADO") & ", " & codigo_usuario & ", " & codigo_empresa & ", " & "'" & _
                                      dtCheque.Rows(i)("VENCIMIENTO") & "', " & tmpimporte & ", " & "" & tmpcotizacion1 & ", " & "" & _
                                      tmpcotizacion2 & ", GETDATE(), @pLibrador) "

                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pNumCheque", dtCheque.Rows(i)("NUMERO").ToString)
                    cmd.Parameters.AddWithValue("@pLibrador", dtCheque.Rows(i)("LIBRADOR").ToString)
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

                sql = ""
                For i = 0 To dtTarjeta.Rows.Count - 1

                    linea = dtTarjeta.Rows(i)("linea")

                    drHija = dtFormaCobro.Rows.Find(linea)

                    tmpcotizacion1 = drHija("cotizacion1")
                    tmpcotizacion2 = drHija("cotizacion2")
                    tmpimporte = drHija("importeformacobro")

                    tmpcotizacion1 = tmpcotizacion1.Replace(".", "")
                    tmpcotizacion1 = tmpcotizacion1.Replace(",", ".")
                    tmpcotizacion2 = tmpcotizacion2.Replace(".", "")
                    tmpcotizacion2 = tmpcotizacion2.Replace(",", ".")
                    tmpimporte = tmpimporte.Replace(".", "")
                    tmpimporte = tmpimporte.Replace(",", ".")

                    sql = " "
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, " & _
                                              "IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                          "VALUES(" & linea & ", " & codventa & ", " & "" & _
                                    dtTarjeta.Rows(i)("CODTARJETA") & ", " & "" & dtTarjeta.Rows(i)("NUMERO") & ", " & "" & _
                                    tmpimporte & ", 0, " & "" & _
                                    drHija("CODMONEDA") & ", " & "" & tmpcotizacion1 & ", " & "" & _
                                    tmpcotizacion2 & ") "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

                Dim codNota As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codigo_empresa)

                sql = ""
                For i = 0 To dtNotaCredito.Rows.Count - 1

                    linea = dtNotaCredito.Rows(i)("linea")

                    drHija = dtFormaCobro.Rows.Find(linea)

                    If codNota = 0 Then
                        codNota = drHija("CODFORCOBRO")
                    End If

                    tmpcotizacion1 = drHija("cotizacion1")
                    tmpcotizacion2 = drHija("cotizacion2")
                    tmpimporte = drHija("importeformacobro")

                    tmpcotizacion1 = tmpcotizacion1.Replace(".", "")
                    tmpcotizacion1 = tmpcotizacion1.Replace(",", ".")
                    tmpcotizacion2 = tmpcotizacion2.Replace(".", "")
                    tmpcotizacion2 = tmpcotizacion2.Replace(",", ".")
                    tmpimporte = tmpimporte.Replace(".", "")
                    tmpimporte = tmpimporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, " & _
                                                 "IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                          "VALUES(" & linea & ", " & codventa & ", " & codNota & ", " & "" & _
                               dtNotaCredito.Rows(i)("NUMERO") & ", " & tmpimporte & ", 0, " & "" & _
                               drHija("CODMONEDA") & ", " & "" & tmpcotizacion1 & ", " & "" & _
                               tmpcotizacion2 & ") "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

            End If


            Dim numeroCobro As String
            numeroCobro = Str(CDec(total_exenta) + CDec(total_gravada) + CDec(total_iva) - CDec(total_descuento))
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa),
                                         (sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa)) & "  ",
                                         numero_venta, (sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa)), cotizacion1,
                                         cotizacion2, fecha_venta, Date.Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES",
                                        "CODCLIENTE", codigo_cliente, codigo_empresa),
                                         numeroCobro, detalles.Rows.Count, 0, 1, 0, codigo_usuario, codigo_empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal tipoprecio As Integer, Optional ByVal con_presupuesto As String = "N") As DataSet

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        If con_presupuesto = "N" Then
            sql = "select codventa from ventas V " &
                  "where V.codempresa = " & codigo_empresa & " " &
                  "and V.ESTADO <> 5 " &
                  "ORDER BY CODCOMPROBANTE, YEAR(FECHAVENTA), NUMVENTA "
        Else
            sql = "select codventa from ventas V, PRESUPUESTOVENTAS PRS " &
                  "where V.tipoprecio = " & tipoprecio & " " &
                  "and PRS.CODVENTAS = V.CODVENTA AND V.codempresa = " & codigo_empresa & " " &
                  "and V.ESTADO <> 5 "
        End If

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)

        ser.Cerrar(cnn)
        Return ds

    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet

        ser = New ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = " SELECT " & vbCrLf &
              " V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, ISNULL(V.CODCLIENTEPROFESIONAL,0) AS CODCLIENTEPROFESIONAL, V.COMISIONPROFESIONAL, " & vbCrLf &
              " CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, V.TOTALEXENTA, V.TOTALGRAVADA, V.TOTALIVA, V.TOTALDESCUENTO, V.COTIZACION1, " & vbCrLf &
              " V.COTIZACION2, V.NUMVENTA, V.FECGRA, V.TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, " & vbCrLf &
              " ISNULL(R.CODRUTA,0) AS CODRUTA, ISNULL(RTRIM(R.DESRUTA), ' ') AS DESRUTA, ISNULL(RTRIM(R.NUMRUTA),' ') AS NUMRUTA, " & vbCrLf &
              " RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & vbCrLf &
              " RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & vbCrLf &
              " ISNULL((SELECT RTRIM(CL.NUMCLIENTE) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NUMCLIENTEPROFESIONAL, " & vbCrLf &
              " ISNULL((SELECT (RTRIM(CL.APELLIDO)+', ' + RTRIM(CL.NOMBRE)) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NOMBRECLIENTEPROFESIONAL, " & vbCrLf &
              " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & vbCrLf &
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & vbCrLf &
              " RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, V.PORCENTAJEDESCUENTO, V.ESTADO, V.TIPOPRECIO, V.DIRENVIO, " & vbCrLf &
              " ISNULL((SELECT PRS.CODPRESUPUESTO AS CODPRESUPUESTO FROM PRESUPUESTOVENTAS PRS WHERE PRS.CODVENTAS = V.CODVENTA),0) AS CODPRESUPUESTO, " & vbCrLf &
              " ISNULL((SELECT PRS.NUMPRESUPUESTO AS NUMPRESUPUESTO FROM PRESUPUESTOVENTAS PRS WHERE PRS.CODVENTAS = V.CODVENTA),0) AS NUMPRESUPUESTO, " & vbCrLf &
              " ISNULL((SELECT TC.NUMTIPOCOMPRO AS NUMCOMPROPRESU FROM PRESUPUESTOVENTAS PRS, TIPOCOMPROBANTE TC WHERE PRS.CODVENTAS = V.CODVENTA AND PRS.CODCOMPROBANTE = TC.CODCOMPROBANTE),0) AS NUMCOMPROPRESU, " & vbCrLf &
              " ISNULL((SELECT TC.DESCOMPROBANTE AS DESCOMPROPRESU FROM PRESUPUESTOVENTAS PRS, TIPOCOMPROBANTE TC WHERE PRS.CODVENTAS = V.CODVENTA AND PRS.CODCOMPROBANTE = TC.CODCOMPROBANTE),0) AS DESCOMPROPRESU,  " & vbCrLf &
              " ISNULL(V.FECHAREMISION, '') AS FECHAREMISION, ISNULL(V.NUMREMISION, '') AS NUMREMISION  " & vbCrLf &
              " FROM VENTAS V WITH (NOLOCK) " & vbCrLf &
              " INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE " & vbCrLf &
              " INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA " & vbCrLf &
              " INNER JOIN VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR " & vbCrLf &
              " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
              " INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf &
              " LEFT OUTER JOIN RUTAS R ON V.CODRUTA = R.CODRUTA " & vbCrLf &
              " WHERE V.CODVENTA = " & codigo_de_busqueda & " AND V.ESTADO <> 5 "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)

        ser.Cerrar(cnn)
        Return ds

    End Function

    Public Function drDetallePRE(ByVal codigo_presupuesto As Long) As SqlDataReader

        ser = New ABD
        cnn = ser.Abrir

        sql = ""
        sql = " SELECT " & vbCrLf &
              " V.CODPRESUPUESTO, V.CODPRODUCTO, V.CANTIDAD AS CANTIDADVENTA, 0 AS PORCENPRECIO," & vbCrLf &
              " V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.DESCUENTO AS [DESC], V.PORCENCOMI, " & vbCrLf &
              " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
              " P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, ISNULL(V.IMPORTELINEA,0) AS IMPORTELINEA " & vbCrLf &
              " FROM PRESUPUESTOVENTASDETALLE V " & vbCrLf &
              " INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
              " INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & vbCrLf &
              " WHERE V.CODPRESUPUESTO = " & codigo_presupuesto & " " & vbCrLf &
              " order by v.LINEANUMERO "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            drDetallePRE = dr

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try

    End Function

    Public Function drDetalle(ByVal codigo_venta As Long) As SqlDataReader

        ser = New ABD
        cnn = ser.Abrir

        sql = ""
        sql = " SELECT " & vbCrLf &
              " V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & vbCrLf &
              " V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], ISNULL(V.PORCENCOMI,0) AS PORCENCOMI, " & vbCrLf &
              " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf &
              " P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, ISNULL(V.[DESC],0) AS DESCUENTOLINEA, ISNULL(V.PORCENPRECIO,0) AS PORCENPRECIO, ISNULL(V.IMPORTELINEA,0) AS IMPORTELINEA  " & vbCrLf &
              " FROM VENTASDETALLE V " & vbCrLf &
              " INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
              " INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & vbCrLf &
              " WHERE V.CODVENTA = " & codigo_venta & " " & vbCrLf &
              " ORDER BY V.LINEANUMERO"

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader
            drDetalle = dr

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try

    End Function
    Public Function drDetalleRecalcular(ByVal codigo_venta As Long) As SqlDataReader

        ser = New ABD
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], ISNULL(V.PORCENCOMI,0) AS PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, ISNULL(V.[DESC],0) AS DESCUENTOLINEA, ISNULL(V.PORCENPRECIO,0) AS PORCENPRECIO, ISNULL(V.IMPORTELINEA,0) AS IMPORTELINEA  FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON I.CODIVA = P.CODIVA WHERE V.CODVENTA = " & codigo_venta & " order by v.LINEANUMERO"


        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader
            drDetalleRecalcular = dr

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try

    End Function

    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, _
                                    ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        cnn = ser.Abrir
        sql = ""

        sql = "DECLARE @EMPRE NUMERIC(9), " & _
              "@SUCU NUMERIC(9), " & _
              "@TIPOLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & _
              "SET @EMPRE = " & codigo_empresa & " " & _
              "SET @SUCU = " & codigo_sucursal & " " & _
              "SET @TIPOLI = " & codigo_tipolista & " " & _
              "SET @MONEDAVENTA = " & codigo_moneda & " " & _
              "SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, " & _
              "P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, " & _
              "ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , " & _
              "ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " & _
              "ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "P.COSTOANTERIOR, ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , " & _
              "P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI, " & _
              "P.ULTIMOCOSTO, P.PRODUCTOACTIVO, P.COSTOPP, ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'') AS NUMLISTA, " & _
              "ISNULL(RTRIM(TL.DESLISTA),'') DESLISTA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F " & _
                                "WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F " & _
                                "WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L " & _
                                "WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L " & _
                                "WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R " & _
                                "WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R " & _
                                "WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I " & _
                                "WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I " & _
                                "WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
              "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I " & _
                                "WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
              "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I " & _
                                "WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M " & _
                                "WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M " & _
                                "WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U " & _
                                "WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U " & _
                                "WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E " & _
                                "WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E " & _
                                "WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D " & _
                                "WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
              "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D " & _
                                "WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA " & _
                                "WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA " & _
                                "WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA " & _
                                "WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA " & _
                                                 "WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA " & _
                                               "WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA " & _
                                               "WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & _
              "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO " & _
                                                                  "AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU " & _
                                                                  "AND PR.CODLISTA = @TIPOLI AND PR.CODMONEDA = @MONEDAVENTA " & _
                                                                  "AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " & _
              "FROM PRODUCTOS P INNER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
                                "LEFT OUTER JOIN TIPOLISTA TL ON PR.CODLISTA = TL.CODLISTA " & _
              "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & " "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)

        ser.Cerrar(cnn)
        Return ds

    End Function

    Public Function BuscarConfiguracion(ByVal Codigo_Empresa As Long) As SqlDataReader

        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODCONFIG, V.CODEMPRESA, " & _
              "isnull(V.VENCIMIENTOFACTURA, 0) as VENCIMIENTOFACTURA, " & _
              " isnull(V.PORCIENTODESCUENTO, 0) as PORCIENTODESCUENTO, " & _
              " isnull(V.CONTROLLIMITE, 0) as CONTROLLIMITE, " & _
              " isnull(V.MODIFICAPRECIO, 0) as MODIFICAPRECIO, " & _
              " isnull(V.STOCKNEGATIVO, 0) as STOCKNEGATIVO " & _
              " FROM VENTASCONFIG V WHERE V.CODEMPRESA = " & Codigo_Empresa & ""

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            BuscarConfiguracion = dr

        Catch
        Finally

        End Try

    End Function

    Public Function drfaccob(ByVal codigo_venta As Long) As SqlDataReader

        ser = New ABD
        cnn = ser.Abrir

        sql = ""
        sql = "select f.codventa, f.codnumerocuota as cuota, f.importecuota as importe, f.fechavcto as vencimiento, f.fecgra " & _
              "from facturacobrar f where f.codventa = " & codigo_venta & " "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Finally

        End Try
    End Function

    Public Function Producto_Sucursal(ByVal codigo_de_producto As Long, ByVal codigo_sucursal As Long) As SqlDataReader

        ser = New ABD
        cnn = ser.Abrir

        sql = ""
        sql = "SELECT ISNULL(SUM(PS.CANTIDAD),0) AS CANTIDAD FROM PRODUCTOSUCURSAL PS, " & _
              "SUCURSAL S WHERE PS.CODPRODUCTO = " & codigo_de_producto & " " & _
              "AND PS.CODSUCURSAL = S.CODSUCURSAL AND S.NUMSUCURSAL <> 'UNI' "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Producto_Sucursal = dr
        Catch
        Finally

        End Try
    End Function

    Public Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long,
                                    ByVal codigo_sucursal As Long) As DataSet

        Dim ds As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) " & _
              "set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " " & _
              "SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, " & _
              "ISNULL(PR.CODLISTA,0) AS CODLISTA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " & _
              "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
              "AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU "

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String,
                                   ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = "SELECT  " & campo_Cod & " , rtrim(" & campo_Num & ") as " & campo_Num & " , rtrim(" & campo_Des & ") as  " & campo_Des & "  FROM " & nombre_tabla & "  " & _
              " WHERE CODEMPRESA = " & valor_empresa & "  AND ORDEN = 1"

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    Public Function CargarComprobantes(ByVal codigo_empresa As Long, ByVal condicion As String) As SqlDataReader

        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, V.FECHAVENTA, " & _
              "ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, " & _
              "ISNULL(V.TOTALIVA, 0) AS TOTALIVA, ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, " & _
              "ISNULL(V.COTIZACION1, 0) AS COTIZACION1, ISNULL(V.COTIZACION2, 0) AS COTIZACION2, " & _
              "V.NUMVENTA, V.FECGRA, ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, " & _
              "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
              "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
              "ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
              "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
              "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, V.ESTADO " & _
              "FROM VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, " & _
              "VENDEDOR VD " & _
              "WHERE V.CODEMPRESA = " & codigo_empresa & " AND V.CODCLIENTE = C.CODCLIENTE AND " & _
              "V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND V.CODSUCURSAL = S.CODSUCURSAL " & _
              "AND V.CODVENDEDOR = VD.CODVENDEDOR AND V.ESTADO = 9 "

        sql += condicion

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader
            CargarComprobantes = dr
        Finally

        End Try
    End Function

    Public Function ModificaEstado(ByVal dtGenerar As DataTable, ByVal usuCodigo As Long, ByVal empCodigo As Long) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDesmarca")
        cmd.Connection = cnn
        cmd.Transaction = myTrans


        b = Date.Parse(Now, formato)
        strFecha = b

        Try

            For i As Integer = 0 To dtGenerar.Rows.Count - 1
                If Not IsDBNull(dtGenerar.Rows(i)("autorizado")) Then
                    If dtGenerar.Rows(i)("autorizado") Then
                        sql = ""

                        sql = "UPDATE VENTAS SET ESTADO = 0, CODUSUARIO = " & usuCodigo & ", FECGRA = '" & strFecha & "' WHERE CODVENTA = " & dtGenerar.Rows(i)("codventa") & " "

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                        Dim Linea As Integer = 0
                        Dim cuotas As Integer = 0
                        Dim diasVcto As Integer = 0
                        Dim Decimales As Integer = 0
                        Dim totaliva As Decimal = 0
                        Dim Sumatoria As Decimal = 0
                        Dim importeCuota As Decimal = 0

                        Linea = 0
                        cuotas = dtGenerar.Rows(i)("NumeroCuotas")
                        diasVcto = dtGenerar.Rows(i)("DiasVencimiento")
                        Decimales = dtGenerar.Rows(i)("CantDecimales")
                        fecha = dtGenerar.Rows(i)("PrimerVencimiento")

                        totaliva = dtGenerar.Rows(i)("TotalFactura")
                        importeCuota = Round(totaliva / cuotas, Decimales)

                        For Linea = 1 To cuotas
                            If Linea > 1 Then fecha = fecha.AddDays(diasVcto)
                            Sumatoria += importeCuota
                            If Linea = cuotas Then
                                Select Case Sumatoria
                                    Case Is < totaliva
                                        Dim dife As Decimal = totaliva - Sumatoria
                                        importeCuota += dife
                                    Case Is > totaliva
                                        Dim dife As Decimal = Sumatoria - totaliva
                                        importeCuota -= dife
                                End Select
                            End If

                            Dim importe_loc As String
                            importe_loc = ""
                            importe_loc = importeCuota
                            importe_loc = importe_loc.Replace(".", "")
                            importe_loc = importe_loc.Replace(",", ".")

                            Dim codcuota As Integer

                            If cuotas = 1 Then
                                codcuota = 0
                            Else
                                codcuota = Linea
                            End If

                            sql = ""
                            sql = "INSERT INTO FACTURACOBRAR(CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, CODVENTA, FECHAVCTO, " & _
                                                   "SALDOCUOTA,IMPORTECUOTA, FECGRA)" & _
                                  "VALUES(" & codcuota & ", " & usuCodigo & ", " & empCodigo & ", " & _
                                              dtGenerar.Rows(i)("codventa") & ", " & "'" & fecha & "', " & _
                                              importe_loc & ", " & importe_loc & ", GETDATE())"

                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        Next

                    End If
                End If
            Next

            myTrans.Commit()
            Return True

        Catch ex As Exception

            MsgBox(ex.ToString)

            Try
                myTrans.Rollback("ComprobanteDesmarca")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function DevuelveMoneda(ByVal codVenta As Long) As Long

        Dim codMoneda As Long
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        ser = New ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS WHERE CODVENTA = " & codVenta & ""

        cmd.Connection = cnn
        cmd.CommandText = sql

        Try
            dr = cmd.ExecuteReader

            While dr.Read()
                codMoneda = dr("CODMONEDA")
                Exit While
            End While

        Catch ex As Exception

            MsgBox(ex.ToString)

        Finally

            dr.Close()
            ser.Cerrar(cnn)

        End Try

        Return codMoneda

    End Function

    Public Function drDetallePresupuesto(ByVal codigo_presupuesto As Long) As SqlDataReader

        ser = New ABD
        cnn = ser.Abrir

        sql = ""
        sql = "SELECT V.CODPRESUPUESTO, V.CODPRODUCTO, V.CANTIDAD AS CANTIDADVENTA, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, " & _
              "V.COSTOULTIMO, V.IVA, V.[DESCUENTO] as [DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA " & _
              "FROM PRESUPUESTOVENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & _
              "WHERE V.CODPRESUPUESTO = " & codigo_presupuesto & " " & _
              "ORDER BY V.LINEANUMERO "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            drDetallePresupuesto = dr

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try

    End Function

    Public Function Validar_Presupuesto(ByVal nombre_campo As String, ByVal nombre_tabla As String, _
                                            ByVal campo_buscado As String, ByVal variable_ingresada As String, _
                                            ByVal codigo_empresa As String) As Long

        ser = New ABD
        cnn = ser.Abrir

        sql = ""
        sql = "select case " & _
              "when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado & " = @valor and codempresa = " & codigo_empresa & " AND ESTADO=1) > 0  then 1 " & _
              "when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado & " = @valor and codempresa = " & codigo_empresa & " AND ESTADO=2) > 0  then 2 " & _
              "when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado & " = @valor and codempresa = " & codigo_empresa & " AND ESTADO=3) > 0  then 3 " & _
              "end as Existe"

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@valor", If(variable_ingresada, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Return dr("existe")
            Catch
                Return 0
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try

        Finally

        End Try

    End Function

    Public Function Existencia_total_Producto(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet

        Dim cmd As SqlClient.SqlCommand

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, S.DESSUCURSAL, ISNULL(PS.CANTIDAD,0) AS CANTIDAD " & _
              "FROM PRODUCTOSUCURSAL PS, SUCURSAL S WHERE PS.CODSUCURSAL = S.CODSUCURSAL " & _
              "AND PS.CODPRODUCTO = " & codigo_de_producto & " AND PS.CANTIDAD<>0 "

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Catch
        Finally

        End Try
    End Function

    Private Function InsertardetalleMIVA(ByVal detalleMIVA As DataTable, ByVal myTrans As SqlTransaction, ByVal cnn As SqlClient.SqlConnection, _
                                         ByVal cmd As SqlClient.SqlCommand, Optional ByVal Codigo_ConCompras As String = "", Optional ByVal Codigo_ConVentas As String = "", _
                                         Optional ByVal Codigo_Ventas As String = "") As Boolean
        Try
            Dim tmpImporte As String
            Dim tmpImpuesto As String
            Dim Linea As Integer

            For Linea = 0 To detalleMIVA.Rows.Count - 1
                'CAMBIAMOS EL SIGNO DE PUNTO DE MILES POR EL SIGNO DE COMA
                tmpImporte = detalleMIVA.Rows(Linea)("Importe")
                tmpImporte = tmpImporte.Replace(".", "")
                tmpImporte = tmpImporte.Replace(",", ".")

                tmpImpuesto = detalleMIVA.Rows(Linea)("Impuesto")
                tmpImpuesto = tmpImpuesto.Replace(".", "")
                tmpImpuesto = tmpImpuesto.Replace(",", ".")

                sql = ""
                If Codigo_ConCompras <> "" Then
                    sql = "INSERT INTO MAGICIVA (codiva, importe, impuesto, codconcompra) " & _
                          "VALUES (  " & detalleMIVA.Rows(Linea)("Codigo") & ", " & tmpImporte & ", " & _
                                    "" & tmpImpuesto & ", " & Codigo_ConCompras & ")"
                End If

                If Codigo_ConVentas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codconventas) " & _
                          "VALUES (  " & detalleMIVA.Rows(Linea)("Codigo") & ", " & tmpImporte & ", " & _
                                    "" & tmpImpuesto & ", " & Codigo_ConVentas & ")"
                End If

                If Codigo_Ventas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codventa) " & _
                          "VALUES (  " & detalleMIVA.Rows(Linea)("Codigo") & ", " & tmpImporte & ", " & _
                                    "" & tmpImpuesto & ", " & Codigo_Ventas & ")"
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally

        End Try
        Return True
    End Function

    Public Function DsIva(ByVal cod_empresa As Long) As DataSet

        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir
        da = New SqlClient.SqlDataAdapter

        da = New SqlClient.SqlDataAdapter("SELECT PORCENTAJEIVA, COHEFICIENTE, 0.00 as IMPORTE FROM IVA " & _
                                          "WHERE CODEMPRESA = " & cod_empresa & "", cnn2)
        ds = New DataSet
        da.Fill(ds)

        ser2.Cerrar(cnn2)
        Return ds

    End Function
    Public Function DsDescuento(ByVal cod_empresa As Long) As DataSet

        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir
        da = New SqlClient.SqlDataAdapter

        da = New SqlClient.SqlDataAdapter("SELECT PORCENTAJEDESCUENTO, 0.00 as IMPORTE FROM DESCUENTOPRODUCTO " & _
                                          "WHERE CODEMPRESA = " & cod_empresa & "", cnn2)
        ds = New DataSet
        da.Fill(ds)

        ser2.Cerrar(cnn2)
        Return ds

    End Function

    Public Function InsertarAuditoria(ByVal codventa As Long, ByVal codusuario As Long, ByVal accion As Long) As Boolean
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
        cnn = ser.Abrir
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarAuditoria")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            cmd.CommandText = "paVentasEli"
            cmd.CommandType = CommandType.StoredProcedure
            Dim Retorno As SqlParameter = cmd.Parameters.Add("RetValor", SqlDbType.Int)
            Retorno.Direction = ParameterDirection.ReturnValue

            Dim codigo As SqlParameter = cmd.Parameters.Add("@CODIGO", SqlDbType.Int)
            codigo.Direction = ParameterDirection.Input

            Dim UsuarioEliminacion As SqlParameter = cmd.Parameters.Add("@USUARIOELIMINACION", SqlDbType.Int)
            UsuarioEliminacion.Direction = ParameterDirection.Input

            Dim Accion_auditoria As SqlParameter = cmd.Parameters.Add("@ACCION", SqlDbType.Int)
            Accion_auditoria.Direction = ParameterDirection.Input

            codigo.Value = codventa
            UsuarioEliminacion.Value = codusuario
            Accion_auditoria.Value = accion

            Try
                cmd.ExecuteNonQuery()

                If Retorno.Value = 0 Then
                    myTrans.Commit()
                    Return True
                ElseIf Retorno.Value = 10 Then
                    Return False
                End If

            Catch ex As Exception
                Return False
            End Try

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarAuditoria")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try

    End Function

    Public Function DsRecorrerFormasCobro(ByVal CodigoIngreso As Long) As DataTable

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
        cnn = ser.Abrir

        dtFormaCobro.Rows.Clear()

        sql = ""
        sql = "SELECT FC.CODFORMACOBRO AS CODFORMACOBRO, FC.CODFORCOBRO AS CODFORCOBRO, RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO, " & _
                "FC.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, FC.IMPORTE AS IMPORTEFORMACOBRO, " & _
                "COTIZACION1 AS COTIZACION1, COTIZACION2 AS COTIZACION2" & _
                " FROM CAJAFORMACOBRO FC INNER JOIN TIPOFORMACOBRO TF ON FC.CODFORCOBRO = TF.CODFORCOBRO" & _
                " INNER JOIN MONEDA M ON FC.CODMONEDA = M.CODMONEDA" & _
                " WHERE FC.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"

        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtFormaCobro)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtFormaCobro


    End Function
    Public Function DsRecorrerCheque(ByVal CodigoIngreso As Long) As DataTable


        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
        cnn = ser.Abrir

        dtCheque.Rows.Clear()

        sql = ""
        sql = "SELECT C.CODFORMACOBRO AS CODFORMACOBRO, C.CODBANCO AS CODBANCO, RTRIM(B.NUMBANCO) AS NUMBANCO," & _
                " RTRIM(B.DESBANCO)AS DESBANCO, RTRIM(C.NUMCHEQUE) AS NUMCHEQUE, C.CODESTADO AS CODESTADO," & _
                " RTRIM(C.LIBRADOR) AS LIBRADOR,CONVERT(VARCHAR(10), C.FECHAVCTO, 103) AS VENCIMIENTO" & _
                " FROM CAJACHEQUESRECIBIDOS C INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO" & _
                " WHERE C.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"

        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCheque)

        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtCheque


    End Function
    Public Function DsRecorrerTarjeta(ByVal CodigoIngreso As Long) As DataTable


        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
        cnn = ser.Abrir

        dtTarjeta.Rows.Clear()

        sql = ""
        sql = "SELECT CT.CODFORMACOBRO AS CODFORMACOBRO, CT.CODTARJETA AS CODTARJETA," & _
                " RTRIM(T.DESTARJETA) AS DESTARJETA," & _
                " RTRIM(CT.NUMTARJETA) AS NUMTARJETA" & _
                " FROM CAJATARJETAS CT INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA" & _
                " WHERE CT.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"

        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtTarjeta)

        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtTarjeta


    End Function
    Public Function DsRecorrerNotaCredito(ByVal CodigoIngreso As Long) As DataTable


        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
        cnn = ser.Abrir

        dtNotaCredito.Rows.Clear()

        sql = ""
        sql = "SELECT NC.CODFORMACOBRO, NC.NUMNOTACREDITO" & _
              " FROM CAJANOTACREDITO NC" & _
              " WHERE CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"

        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtNotaCredito)

        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtNotaCredito


    End Function

    Public Function UltimoNumero(ByVal codEmpresa As Long) As String

        Dim ultimoCliente As Long


        ser.Abrir(cnn)
        sql = ""
        sql = " SELECT ISNULL(MAX(CAST(NUMCLIENTE AS NUMERIC(10))), 0) AS ULTIMO FROM CLIENTES " & vbCrLf &
              " WHERE ISNUMERIC(NUMCLIENTE) = 1 " & vbCrLf &
              " AND CODEMPRESA = " & codEmpresa & " "

        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()

            While dr.Read()
                ultimoCliente = dr("ULTIMO")
            End While

        Catch ex As Exception
        Finally
            dr.Close()
            ser.Cerrar(cnn)
        End Try

        Return ultimoCliente

    End Function
    Public Function recuperarTimbrado(ByVal codSucursal As String, ByVal codComprobante As String, ByVal ipMaq As String, ByVal codigo_empresa As String) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(NROTIMBRADO,0)AS TIMBRADO FROM DETPC WHERE CODEMPRESA = " & codigo_empresa & _
              " AND CODSUCURSAL= " & codSucursal & "AND CODCOMPROBANTE = " & codComprobante & "AND IP =  " & ipMaq & ""

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.CommandTimeout = 3000000
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Return dr("TIMBRADO")
            Catch
                Return 0
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try

        Finally

        End Try

    End Function
    Public Function DsDatosNumeracion(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataSet

        Dim ds As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) " &
              "set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " " &
              "SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, " &
              "ISNULL(PR.CODLISTA,0) AS CODLISTA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " &
              "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " &
              "AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU "

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

End Class
