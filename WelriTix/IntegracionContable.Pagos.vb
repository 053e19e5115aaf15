Imports System.Data.SqlClient


Partial Public Class IntegracionContable

    '#############################################################################################################
    '#############################################################################################################
    '############################################ PAGOS A PROVEEDORES ####################################################
    '#############################################################################################################
    '#############################################################################################################
    
    '#######################################################################################
    Public Function Pagos(ByVal codEmpresa As Long, ByVal codUsuario As Long, _
                            ByVal codMonedaPrincipal As Long, ByVal fecha_asiento As Date, ByVal tipo_detalle As Boolean)

        sql = ""
        '###############################################################################################
        '############################### IMPORTEDEBE ###################################################
        '###############################################################################################
        '################################# CURSOR DEBE #####################################################
        sql = " DECLARE @CODPAGANZA NUMERIC(18) " & _
                " DECLARE @IMPORTEDEBE NUMERIC(18,5) " & _
                " DECLARE @CUENTADEBE NUMERIC(18) " & _
                " DECLARE @NUMCOMPROBANTE CHAR(20) " & _
                " DECLARE @FECHA DATETIME " & _
                " DECLARE @CODSUCURSAL NUMERIC(9) " & _
                " DECLARE @TABLA TABLE( " & _
                " CODPAGANZA NUMERIC(18), " & _
                " IMPORTEDEBE NUMERIC(18,5), " & _
                " CUENTADEBE NUMERIC(18), " & _
                " NUMCOMPROBANTE CHAR(20), " & _
                " FECHA DATETIME, " & _
                " CODSUCURSAL NUMERIC(9)) " & _
                " DECLARE CURSORPAGODEBE CURSOR " & _
                " FOR " & _
                " /*PAGOS*/ " & _
                " SELECT P.CODPAGANZAS AS CODPAGANZAS, SUM(P.IMPORTE * P.COTIZACION1) AS IMPORTEDEBE, " & _
                " MAX(PR.CODPLANCUENTA) AS CUENTADEBE, " & _
                " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, MAX(P.CODSUCURSAL) AS CODSUCURSAL " & _
                " FROM PAGANZAS P, PROVEEDOR PR, TIPOPAGO TP, SUCURSAL SU " & _
                " WHERE P.CODPROVEEDOR = PR.CODPROVEEDOR " & _
                " AND P.CODTIPOPAGO = TP.CODTIPOPAGO " & _
                " AND P.CODSUCURSAL = SU.CODSUCURSAL " & _
                " AND PR.CODPLANCUENTA IS NOT NULL " & _
                " AND TP.CODPLANCUENTA IS NOT NULL " & _
                " AND TP.NUMTIPOPAGO <> 'CHE' " & _
                " AND P.CODEMPRESA =  " & codEmpresa & " " & _
                " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & _
                " " & condiciones & " " & _
                " GROUP BY P.CODPAGANZAS " & _
                " UNION ALL " & _
                " SELECT P.CODPAGANZAS AS CODPAGANZAS, SUM(P.IMPORTE * P.COTIZACION1) AS IMPORTEDEBE, " & _
                " MAX(PR.CODPLANCUENTA) AS CUENTADEBE, " & _
                " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO, MAX(P.CODSUCURSAL) AS CODSUCURSAL " & _
                " FROM PAGANZAS P, PROVEEDOR PR, TIPOPAGO TP, SUCURSAL SU, CHEQUEEMITIDO CH, DEBITOS D " & _
                " WHERE P.CODPROVEEDOR = PR.CODPROVEEDOR " & _
                " AND P.CODTIPOPAGO = TP.CODTIPOPAGO " & _
                " AND P.CODSUCURSAL = SU.CODSUCURSAL " & _
                " AND CH.CODPAGANZAS = P.CODPAGANZAS " & _
                " AND CH.NUMEROCHEQUE = D.NUMBOLETA AND CH.CODBANCO = D.CODBANCO " & _
                " AND PR.CODPLANCUENTA IS NOT NULL " & _
                " AND TP.CODPLANCUENTA IS NOT NULL " & _
                " AND TP.NUMTIPOPAGO = 'CHE' " & _
                " AND P.CODEMPRESA =  " & codEmpresa & " " & _
                " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & _
                " " & condiciones & " " & _
                " GROUP BY P.CODPAGANZAS " & _
                " OPEN CURSORPAGODEBE " & _
                " FETCH NEXT FROM CURSORPAGODEBE INTO @CODPAGANZA, @IMPORTEDEBE, @CUENTADEBE, @NUMCOMPROBANTE, @FECHA, @CODSUCURSAL " & _
                " WHILE @@FETCH_STATUS = 0 " & _
                " BEGIN " & _
                " INSERT INTO @TABLA (CODPAGANZA, IMPORTEDEBE, CUENTADEBE, NUMCOMPROBANTE, FECHA, CODSUCURSAL ) " & _
                " VALUES(@CODPAGANZA, @IMPORTEDEBE, @CUENTADEBE, @NUMCOMPROBANTE, @FECHA, @CODSUCURSAL ) " & _
                " FETCH NEXT FROM CURSORPAGODEBE INTO @CODPAGANZA, @IMPORTEDEBE, @CUENTADEBE, @NUMCOMPROBANTE, @FECHA, @CODSUCURSAL " & _
                " END " & _
                " CLOSE CURSORPAGODEBE " & _
                " DEALLOCATE CURSORPAGODEBE " & _
                " SELECT MAX(CODPAGANZA) AS CODPAGANZA, SUM(IMPORTEDEBE) AS IMPORTEDEBE, " & _
                " MAX(CUENTADEBE) AS CUENTADEBE, MAX(NUMCOMPROBANTE) AS NUMCOMPROBANTE, " & _
                " MAX(FECHA) AS FECHAPAGO, MAX(CODSUCURSAL) AS CODSUCURSAL" & _
                " FROM @TABLA "
        If tipo_detalle Then
            sql += "GROUP BY CODPAGANZA " & _
                " ORDER BY CODPAGANZA "
        Else
            sql += "GROUP BY CUENTADEBE" & _
                " ORDER BY CUENTADEBE "
        End If
        Dim msjErr As String

        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir
            ser = New BD.ABD
            cnn1 = New SqlConnection
            cnn1 = ser.Abrir
            Dim codAsieto As Long = sentFuncion.MaximoMas1("CODASIENTO", "MOVIASIENTO", cnn)
            Dim codAsiento1 As Long = codAsieto
            Dim codMovimiento As Long = 1
            Dim numMovimiento As Long = sentFuncion.MaximoMas1("NUMMOVIMIENTO", "MOVIASIENTO", cnn)
            '##################################################################################################
            Dim codPago As Long

            dt = New DataTable

            dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")

            cotizacion1 = dt.Rows(0)("Cotizacion1venta")

            cotizacion1 = cotizacion1.Replace(".", "")

            cotizacion1 = cotizacion1.Replace(",", ".")

            cotizacion2 = dt.Rows(0)("Cotizacion2venta")

            cotizacion2 = cotizacion2.Replace(".", "")

            cotizacion2 = cotizacion2.Replace(",", ".")

            cmd.Connection = cnn
            cmd.CommandText = sql

            dr = cmd.ExecuteReader()
            Dim debe As Boolean = dr.HasRows
            Dim haber As Boolean
            '##############################################################
            Dim codSistema As Long
            codSistema = sentFuncion.Validar_Tabla("CODSISTEMAS", "SISTEMAS", "NUMSISTEMAS", 7, codEmpresa)

            If Not tipo_detalle Then
                If dr.HasRows Then
                    sql = ""
                    '#####################################################################################################
                    '########################### Insertar MOVIASIENTO Cabecera a mostrar ##############################################
                    '#####################################################################################################
                    sql = "INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, CODCENTRO, " & _
                            "NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) VALUES(" & codAsieto & ", " & sucursal & ", " & codSistema & ", 1, " & _
                            codUsuario & ", " & codEmpresa & ", " & cenCosto & ", " & numMovimiento & ", GETDATE(), " & _
                            codMonedaPrincipal & ", '" & fecha_asiento & "', " & cotizacion1 & ", " & cotizacion2 & ") " & vbCrLf
                Else
                    sql = ""
                End If
            End If
         
            While dr.Read()
                If tipo_detalle Then
                    sql = sql & "INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA, CODCENTRO, " & _
                            "NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2) VALUES(" & codAsieto & ", " & dr("CODSUCURSAL") & ", " & codSistema & ", 1, " & _
                            codUsuario & ", " & codEmpresa & ", " & cenCosto & ", " & numMovimiento & ", GETDATE(), " & _
                            codMonedaPrincipal & ", '" & dr("FECHAPAGO") & "', " & cotizacion1 & ", " & cotizacion2 & ") " & vbCrLf
                    codMovimiento = 1
                    numMovimiento += 1
                End If


                importeDebe = dr("IMPORTEDEBE")
                importeDebe = importeDebe.Replace(".", "")
                importeDebe = importeDebe.Replace(",", ".")
                cuentaD = dr("CUENTADEBE")
                If tipo_detalle Then
                    comentarioD = "Pago s/ Doc.Nº: " & Funcion.Cadenas.AllTrim(dr("NUMCOMPROBANTE")) & " del " & dr("FECHAPAGO")
                Else
                    comentarioD = "Pagos a Proveedores " & fechaDesde & " al " & fechaHasta
                End If
                '############################################################################################################
                '################################ INSERTAR MOVIASIENTODET ###################################################
                '############################################################################################################
                sql = sql & "INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                                " VALUES(" & codMovimiento & ", " & codAsieto & ", " & cuentaD & ", '" & comentarioD.Replace("'", "''") & "', " & importeDebe & ", 0) " & vbCrLf
                If tipo_detalle Then
                    codAsieto = codAsieto + 1
                Else
                    codMovimiento = codMovimiento + 1
                End If
            End While
            dr.Close()
            '##################################################################################################
            '########################################## IMPORTEHABER ##########################################
            '##################################################################################################
            Dim grouCU As String = ""
            Dim grouCU1 As String = ""
            Dim grouLV As String = ""
            If tipo_detalle Then
                grouCU = "GROUP BY P.CODPAGANZAS, I.CUENTAHABER "
                grouCU1 = "GROUP BY P.CODPAGANZAS, TD.CODPLANCUENTA " & _
                            " "
                grouLV = "GROUP BY P.CODPAGANZAS, TP.CODPLANCUENTA " & _
                            " "
            Else
                grouCU = "GROUP BY I.CUENTAHABER "
                grouCU1 = "GROUP BY TD.CODPLANCUENTA" & _
                            " "
                grouLV = "GROUP BY TP.CODPLANCUENTA" & _
                            " "
            End If
            sql1 = ""
            '##################################################################################################################
            '############################################ Condiciones de Nota de Credito ######################################
            '##################################################################################################################
            sql1 = " /*HABER TIPO PAGO = 'CHE'*/ " & _
                        " SELECT 1 AS ORDEN, SUM(CH.IMPORTE * P.COTIZACION1) AS IMPORTEHABER, " & _
                        " MAX(TD.CODPLANCUENTA) AS CUENTAHABER, MAX(P.CODPAGANZAS) AS CODPAGANZAS, " & _
                        " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO " & _
                        " FROM PAGANZAS P, PROVEEDOR PR, DEBITOS D, TIPODEBITO TD, CHEQUEEMITIDO CH, SUCURSAL SU " & _
                        " WHERE(P.CODPROVEEDOR = PR.CODPROVEEDOR) " & _
                        " AND P.CODSUCURSAL = SU.CODSUCURSAL " & _
                        " AND P.CODEMPRESA =  " & codEmpresa & " " & _
                        "  AND P.CODPAGANZAS =  CH.CODPAGANZAS " & _
                        " AND CH.CODBANCO = D.CODBANCO " & _
                        " AND CH.NUMEROCHEQUE = D.NUMBOLETA " & _
                        " AND D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
                        " AND P.CODTIPOPAGO = CH.CODTIPOPAGO " & _
                        " AND PR.CODPLANCUENTA IS NOT NULL " & _
                        " AND TD.CODPLANCUENTA IS NOT NULL " & _
                        " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & _
                        " " & condiciones & " " & _
                        grouCU1 & _
                        " UNION ALL " & _
                        " /*HABER TIPO PAGO <> 'CHE' <> Nota de Credito*/ " & _
                        " SELECT 2 AS ORDEN, SUM(P.IMPORTE * P.COTIZACION1) AS IMPORTEHABER, " & _
                        " MAX(TP.CODPLANCUENTA) AS CUENTAHABER, MAX(P.CODPAGANZAS) AS CODPAGANZAS, " & _
                        " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO " & _
                        " FROM PAGANZAS P, PROVEEDOR PR, TIPOPAGO TP, SUCURSAL SU " & _
                        " WHERE(P.CODTIPOPAGO = TP.CODTIPOPAGO) " & _
                        " AND P.CODPROVEEDOR = PR.CODPROVEEDOR AND P.CODSUCURSAL = SU.CODSUCURSAL " & _
                        " AND P.CODEMPRESA =   " & codEmpresa & " " & _
                        " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & _
                        condiciones & " " & _
                        " AND TP.NUMTIPOPAGO <> 'CHE' " & _
                        " AND PR.CODPLANCUENTA IS NOT NULL " & _
                        " AND TP.CODPLANCUENTA IS NOT NULL " & _
                        " AND P.CODPAGANZAS NOT IN(SELECT NC.CODPAGANZAS FROM PAGONOTACREDITO NC " & condiciones_notacredito & " ) " & _
                        "" & grouLV & _
                        " UNION ALL " & _
                        " /*HABER - TIPO PAGO = Nota de Credito */ " & _
                        " SELECT 3 AS ORDEN, SUM(PNC.TOTALEXENTA * PNC.COTIZACION1) + SUM(PNC.TOTALGRAVADA * PNC.COTIZACION1) - SUM(PNC.TOTALDESCUENTO * PNC.COTIZACION1) AS IMPORTEHABER, " & _
                        " MAX(TP.CODPLANCUENTA) AS CUENTAHABER, MAX(P.CODPAGANZAS) AS CODPAGANZAS, " & _
                        " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO " & _
                        " FROM PAGANZAS P, PROVEEDOR PR, TIPOPAGO TP, PAGONOTACREDITO PNC, SUCURSAL SU " & _
                        " WHERE P.CODTIPOPAGO = TP.CODTIPOPAGO " & _
                        " AND P.CODPROVEEDOR = PR.CODPROVEEDOR " & _
                        " AND P.CODPAGANZAS = PNC.CODPAGANZAS " & _
                        " AND P.CODSUCURSAL = SU.CODSUCURSAL " & _
                        " AND P.CODEMPRESA =   " & codEmpresa & " " & _
                        " AND PR.CODPLANCUENTA IS NOT NULL " & _
                        " AND TP.CODPLANCUENTA IS NOT NULL " & _
                        " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & _
                        " " & condiciones & " " & _
                        " AND TP.NUMTIPOPAGO <> 'CHE' " & _
                        "" & grouLV & _
                        " UNION ALL " & _
                        " /*HABER - Desglose de IVA de Nota de Credito */ " & _
                        " SELECT 4 AS ORDEN, SUM(MI.IMPUESTO) AS IMPORTEHABER, " & _
                        " MAX(I.CUENTAHABER) AS CUENTAHABER, MAX(P.CODPAGANZAS) AS CODPAGANZAS, " & _
                        " MAX(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, MAX(P.FECHAPAGO) AS FECHAPAGO " & _
                        " FROM PAGANZAS P, PROVEEDOR PR, TIPOPAGO TP, PAGONOTACREDITO PNC, MAGICIVA MI, IVA I, SUCURSAL SU " & _
                        " WHERE P.CODTIPOPAGO = TP.CODTIPOPAGO " & _
                        " AND P.CODPROVEEDOR = PR.CODPROVEEDOR " & _
                        " AND P.CODPAGANZAS = PNC.CODPAGANZAS " & _
                        " AND PNC.CODNCREDITO = MI.CODNCREDITO " & _
                        " AND MI.CODIVA = I.CODIVA " & _
                        " AND P.CODSUCURSAL = SU.CODSUCURSAL " & _
                        " AND P.CODEMPRESA =  " & codEmpresa & " " & _
                        " AND PR.CODPLANCUENTA IS NOT NULL " & _
                        " AND I.CUENTAHABER IS NOT NULL " & _
                        " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & _
                        " " & condiciones & " " & _
                        " AND TP.NUMTIPOPAGO <> 'CHE' " & _
                        "" & grouCU & _
                        " ORDER BY CODPAGANZAS, ORDEN "
            
            cmd.Connection = cnn
            cmd.CommandText = sql1

            dr = cmd.ExecuteReader()
            haber = dr.HasRows
            Dim cont As Integer = 1
            While dr.Read()
                importeHaber = dr("IMPORTEHABER")
                importeHaber = importeHaber.Replace(".", "")
                importeHaber = importeHaber.Replace(",", ".")
                cuentaH = dr("CUENTAHABER")
                If tipo_detalle Then
                    comentarioD = "Pago s/ Doc.Nº: " & Funcion.Cadenas.AllTrim(dr("NUMCOMPROBANTE")) & " del " & dr("FECHAPAGO")

                Else
                    comentarioD = "Pagos a Proveedores " & fechaDesde & " al " & fechaHasta
                End If
                If tipo_detalle Then
                    If cont = 1 Then
                        codPago = dr("CODPAGANZAS")
                        codMovimiento = 2
                        codAsieto = codAsiento1
                    Else
                        If codPago <> dr("CODPAGANZAS") Then
                            codPago = dr("CODPAGANZAS")
                            codMovimiento = 2
                            codAsieto = codAsieto + 1
                        End If
                    End If
                End If
                sql = sql & "INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                            " VALUES(" & codMovimiento & ", " & codAsieto & ", " & cuentaH & ", '" & comentarioD.Replace("'", "''") & "' , 0, " & importeHaber & ") " & vbCrLf
                codMovimiento = codMovimiento + 1
                cont = cont + 1
            End While
            '########################################################################################################
            '##################################### INSERTAR TABLA MOVIASIENTOMOVI ###############################
            '######################################################################################################
            sql1 = ""
            sql1 = " DECLARE @CODPAGANZA NUMERIC(18) " & _
                     " DECLARE @TABLA TABLE( " & _
                     " CODPAGANZA NUMERIC(18)) " & _
                     " DECLARE CURSORPAGOS CURSOR " & _
                     " FOR " & _
                     " SELECT P.CODPAGANZAS AS CODPAGANZAS " & _
                     " FROM PAGANZAS P, PROVEEDOR PR, TIPOPAGO TP, SUCURSAL SU " & _
                     " WHERE P.CODPROVEEDOR = PR.CODPROVEEDOR " & _
                     " AND P.CODTIPOPAGO = TP.CODTIPOPAGO " & _
                     " AND P.CODSUCURSAL = SU.CODSUCURSAL " & _
                     " AND PR.CODPLANCUENTA IS NOT NULL " & _
                     " AND TP.CODPLANCUENTA IS NOT NULL " & _
                     " AND TP.NUMTIPOPAGO <> 'CHE' " & _
                     " AND P.CODEMPRESA =  " & codEmpresa & " " & _
                     " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & _
                     " " & condiciones & " " & _
                     " GROUP BY P.CODPAGANZAS " & _
                     " UNION ALL " & _
                     " SELECT P.CODPAGANZAS AS CODPAGANZAS " & _
                     " FROM PAGANZAS P, PROVEEDOR PR, TIPOPAGO TP, SUCURSAL SU, CHEQUEEMITIDO CH, DEBITOS D " & _
                     " WHERE P.CODPROVEEDOR = PR.CODPROVEEDOR " & _
                     " AND P.CODTIPOPAGO = TP.CODTIPOPAGO " & _
                     " AND P.CODSUCURSAL = SU.CODSUCURSAL " & _
                     " AND CH.CODPAGANZAS = P.CODPAGANZAS " & _
                     " AND CH.NUMEROCHEQUE = D.NUMBOLETA AND CH.CODBANCO = D.CODBANCO " & _
                     " AND PR.CODPLANCUENTA IS NOT NULL " & _
                     " AND TP.CODPLANCUENTA IS NOT NULL " & _
                     " AND TP.NUMTIPOPAGO = 'CHE' " & _
                     " AND P.CODEMPRESA = " & codEmpresa & " " & _
                     " AND (SELECT COUNT(M.CODPAGANZAS) FROM MOVIASIENTOMOVI M WHERE M.CODPAGANZAS = P.CODPAGANZAS) = 0 " & _
                     " " & condiciones & " " & _
                     " GROUP BY P.CODPAGANZAS " & _
                     " OPEN CURSORPAGOS " & _
                     " FETCH NEXT FROM CURSORPAGOS INTO @CODPAGANZA " & _
                     " WHILE @@FETCH_STATUS = 0 " & _
                     " BEGIN " & _
                     " INSERT INTO @TABLA (CODPAGANZA) " & _
                     " VALUES(@CODPAGANZA) " & _
                     " FETCH NEXT FROM CURSORPAGOS INTO @CODPAGANZA " & _
                     " END " & _
                     " CLOSE CURSORPAGOS " & _
                     " DEALLOCATE CURSORPAGOS " & _
                     " SELECT CODPAGANZA AS CODPAGANZAS FROM @TABLA " & _
                     " GROUP BY CODPAGANZA " & _
                     " ORDER BY CODPAGANZA "

            Dim ok As Boolean
            Try
                cmd1.Connection = cnn1
                cmd1.CommandText = sql1
                dr1 = cmd1.ExecuteReader
                If tipo_detalle Then
                    codAsieto = codAsiento1
                End If
                While dr1.Read
                    sql = sql & "INSERT INTO MOVIASIENTOMOVI(CODPAGANZAS, CODASIENTO) VALUES(" & dr1("CODPAGANZAS") & ", " & codAsieto & ") " & vbCrLf
                    If tipo_detalle Then
                        codAsieto = codAsieto + 1
                    End If
                End While
                ok = dr1.HasRows
                If Not debe And Not haber Then
                    ok = False
                End If
            Catch ex As Exception
                Throw
            Finally
                dr1.Close()
            End Try
            If Not ok Then
                msjErr = "No existen comprobantes para la integración!"
                Return msjErr
            End If
        Catch ex As Exception
            msjErr = "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
            Return msjErr
        Finally
            ser.Cerrar(cnn)
            ser.Cerrar(cnn1)
        End Try
        '###################################################################
        Try
            myTrans = Nothing
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionContableDebitos")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                If Not myTrans Is Nothing Then myTrans.Rollback("IntegracionContableDebitos")
            Catch ex1 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    msjErr = "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
                End If
            Finally

            End Try
            msjErr = "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
        End Try
        If msjErr <> Nothing Then
            Return msjErr
        Else
            Return "El proceso de integración ha culminado satisfactoriamente!"
        End If
    End Function
    Public Sub VerificaTipoPago(ByVal codEmpresa As Long, ByVal dt As DataTable)
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT DISTINCT RTRIM(TP.NUMTIPOPAGO) AS NUMERO, RTRIM(TP.DESTIPOPAGO) AS DESCRIPCION FROM PAGANZAS P, TIPOPAGO TP, SUCURSAL SU " & _
                "WHERE P.CODTIPOPAGO = TP.CODTIPOPAGO " & _
                "AND P.CODSUCURSAL = SU.CODSUCURSAL " & _
                "AND TP.CODPLANCUENTA IS NULL " & _
                "AND P.CODEMPRESA = " & codEmpresa & " " & condiciones
        Try
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

End Class
