Imports System.Data.SqlClient
Imports System.Globalization
Partial Public Class Form1
    Inherits Form

    Public Function insertar1506(ByVal nroTimbradoDetpc As String, ByVal codMoneda As Long, _
                              ByVal codUsuario As Long, _
                              ByVal codEmpresa As Long, ByVal codSucursal As Int32, ByVal codCliente As Long, _
                              ByVal codComprobante As Int32, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, _
                              ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, _
                              ByVal codvendedor As Int32, ByVal estado As Int32, _
                              ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, _
                              ByVal tipoprecio As Int32, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long, ByVal codcondicion As Long, _
                              ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal NroTimbrado As String, ByVal DetallePedido As DataTable, ByVal todoentregado As Boolean, ByVal codremision As Long, Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long
        If codPedido = "0" Then
            codPedido = "NULL"
        End If
        Dim codVent As Long = 0
        Dim precioBruto As String
        Dim precioNeto As String
        Dim precioLista As String
        Dim iva As String
        Dim descuento As String
        Dim canti As String
        Dim comis As String
        Dim codCompra As String
        Dim cmdd As New SqlCommand
        Dim codSucur As Int32
        Dim precio As String
        Dim numVentaTimbrado As String
        Dim montoCuota As String
        Dim cantidadpendiente As String
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        costo_promedio = 0

        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If
        b = Date.Parse(Now, formato)
        strFecha = b
        Dim tran As SqlTransaction
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmdd.Connection = cnn
        cmdd.Transaction = tran

        Dim existe As Long = 0
        existe = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", " NUMVENTA ", numVenta, codEmpresa & " and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime) and CODSUCURSAL = " & Val(codSucursal) & " and CODCOMPROBANTE = " & codComprobante & " ", "")
        If Not existe > 0 Then
            Dim Ssql = promedioComision
            Ssql = Ssql.Replace(".", "")
            Ssql = Ssql.Replace(",", ".")
            promedioComision = Ssql
            Try
                sql = ""
                sql = "declare @EXISTE numeric(18), " & vbCrLf & _
                "@CODVENTA numeric(9), @CONDICION integer, " & vbCrLf & _
                "@NUMEROCOMPROBANTE varchar(20), " & vbCrLf & _
                "@NUMEROCOMPROBANTE1 varchar(20), " & vbCrLf & _
                "@NUMORDEN numeric(18), " & vbCrLf & _
                "@NUMSUCURSAL char(3), " & vbCrLf & _
                "@NROTIMBRADO char(3) " & vbCrLf & _
                "set @NUMSUCURSAL = @pNUMSUCURSAL" & vbCrLf & _
                "set @CODVENTA = (select isnull(max(CODVENTA),0)+1 from VENTAS with (updlock, holdlock)) set @CONDICION = 10 " & vbCrLf & _
                "set @NROTIMBRADO = @pNROTIMBRADO " & vbCrLf & _
                "set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO from DETPC D " & vbCrLf & _
                "where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                "and D.IP = @pIP " & vbCrLf & _
                "and D.CODCOMPROBANTE = " & codCompro & "), 1)) " & vbCrLf & _
                "while @CONDICION = 10 " & vbCrLf & _
                vbTab & "begin" & vbCrLf & _
                "       set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + replicate('0', 7 - len(@NUMORDEN)) + rtrim(@NUMORDEN) " & vbCrLf & _
                vbTab & vbTab & "select @EXISTE= isnull(max(CODVENTA),0) from VENTAS " & vbCrLf & _
                "       where NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                "       and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime)" & vbCrLf & _
                "       and CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                "       and CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                vbTab & vbTab & "if @EXISTE = 0 " & vbCrLf & _
                vbTab & vbTab & vbTab & "begin" & vbCrLf & _
                vbTab & vbTab & vbTab & vbTab & "set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                vbTab & vbTab & vbTab & vbTab & "set @CONDICION = 20 " & vbCrLf & _
                vbTab & vbTab & vbTab & "end" & vbCrLf & _
                vbTab & vbTab & "else" & vbCrLf & _
                vbTab & vbTab & vbTab & "begin" & vbCrLf & _
                vbTab & vbTab & vbTab & vbTab & "set @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                vbTab & vbTab & vbTab & "end" & vbCrLf & _
                vbTab & "end" & vbCrLf & _
                "insert into VENTAS(CODVENTA,NROTIMBRADO, CODMONEDA, CODUSUARIO, CODEMPRESA, " & _
                "CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, " & _
                "NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, " & _
                "CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, " & _
                "MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, " & _
                "TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, " & _
                "CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS) values (@CODVENTA," & "@pNROTIMBRADODETPC, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & _
                ", @NUMEROCOMPROBANTE1, @NUMORDEN, '" & fechaVenta & "', @pPORCENDESCUENTO, " & codvendedor & ", @pTIPOVENTA, @pCOTIZACION1, @pCOTIZACION2, @pMODALIDAD, @pTOTALEXENTA, @pTOTALGRAVADA, @pTOTALIVA, @pTOTALDESCUENTO, " & estado & ", getdate(), " & tipoprecio & ", @pDIRENVIO, @pCOMISIONPROFESIONAL, @pCODCLIENTEPROFESIONAL, " & codruta & ", " & codcondicion & ", " & codlista & ", " & codchofer & ", @pPROMEDIOCOMISION, NULL, " & entregado & ", @pCUOTAS) " & _
                "update DETPC set ULTIMO = @NUMORDEN where IP = @pIP and CODEMPRESA = " & codEmpresa & " and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = " & codCompro & " " & _
                "select @CODVENTA as CODIGO, @NUMEROCOMPROBANTE as NUMERO "
                cmdd.CommandText = sql
                cmdd.Parameters.AddWithValue("@pNUMSUCURSAL", If(numSucursalPertenece, ""))
                cmdd.Parameters.AddWithValue("@pNROTIMBRADO", If(NroTimbrado, ""))
                cmdd.Parameters.AddWithValue("@pIP", If(codigo_ip, ""))
                cmdd.Parameters.AddWithValue("@pNROTIMBRADODETPC", If(nroTimbradoDetpc, ""))
                cmdd.Parameters.AddWithValue("@pMODALIDAD", If(modalidad, ""))
                cmdd.Parameters.AddWithValue("@pDIRENVIO", If(direnvio, ""))
                cmdd.Parameters.AddWithValue("@pPORCENDESCUENTO", If(porcendescuento, ""))
                cmdd.Parameters.AddWithValue("@pTIPOVENTA", If(tipoVenta, ""))
                cmdd.Parameters.AddWithValue("@pCOTIZACION1", If(cotizacion1, ""))
                cmdd.Parameters.AddWithValue("@pCOTIZACION2", If(cotizacion2, ""))
                cmdd.Parameters.AddWithValue("@pTOTALEXENTA", If(total_exenta, ""))
                cmdd.Parameters.AddWithValue("@pTOTALGRAVADA", If(total_gravada, ""))
                cmdd.Parameters.AddWithValue("@pTOTALIVA", If(total_iva, ""))
                cmdd.Parameters.AddWithValue("@pTOTALDESCUENTO", If(total_descuento, ""))
                cmdd.Parameters.AddWithValue("@pCOMISIONPROFESIONAL", If(comisionprofesional, ""))
                cmdd.Parameters.AddWithValue("@pCODCLIENTEPROFESIONAL", If(codClienteprofesional = "NULL", CObj(DBNull.Value), CObj(codClienteprofesional)))
                cmdd.Parameters.AddWithValue("@pPROMEDIOCOMISION", If(promedioComision, ""))
                cmdd.Parameters.AddWithValue("@pCUOTAS", If(cuotas, ""))
                dr = cmdd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    codVent = dr("CODIGO")
                    numVentaTimbrado = dr("NUMERO")
                    dr.Close()
                End If
                cmdd.Parameters.Clear()
                For i As Integer = 0 To detalles.Rows.Count - 1
                    canti = CStr(detalles.Rows(i).Item("cantidad"))
                    Ssql = canti
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    canti = Ssql
                    cantidadpendiente = CStr(detalles.Rows(i).Item("CantidadPendiente"))
                    Ssql = cantidadpendiente
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    cantidadpendiente = Ssql

                    precioBruto = CStr(detalles.Rows(i).Item("precioventabruto"))
                    Ssql = precioBruto
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    precioBruto = Ssql

                    precioNeto = CStr(detalles.Rows(i).Item("precioventaneto"))
                    Ssql = precioNeto
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    precioNeto = Ssql

                    precioLista = CStr(detalles.Rows(i).Item("precioventalista"))
                    Ssql = precioLista
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    precioLista = Ssql

                    If detalles.Rows(i).Item("suc") = "001" Then
                        codSucur = 17
                    Else
                        If detalles.Rows(i).Item("suc") = "002" Then
                            codSucur = 18
                        End If
                    End If

                    iva = CStr(detalles.Rows(i).Item("costopromedio"))
                    If CDbl(iva) > 0 Then
                        iva = CStr(detalles.Rows(i).Item("costopromedio"))
                    Else
                        iva = CStr(detalles.Rows(i).Item("ultimocosto"))
                    End If
                    Ssql = iva
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    iva = Ssql

                    descuento = CStr(detalles.Rows(i).Item("ultimocosto"))
                    Ssql = descuento
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    descuento = Ssql

                    comis = CStr(detalles.Rows(i).Item("poriva"))
                    Ssql = comis
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    comis = Ssql

                    codCompra = CStr(detalles.Rows(i).Item("pordesc"))
                    Ssql = codCompra
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    codCompra = Ssql

                    precio = CStr(detalles.Rows(i).Item("porcencomi"))
                    Ssql = precio
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    precio = Ssql
                    sql = ""
                    sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, " & _
                                  "CODVENTA, CODMONEDA, " & _
                                  "CANTIDADVENTA, " & _
                                  "PRECIOVENTABRUTO, PRECIOVENTANETO, " & _
                                  "PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, " & _
                                  "[DESC], PORCENCOMI,RETIRO, LINEANUMERO, LINEAPEDIDO) VALUES (@pCODPRODUCTO, " & codVent & ", @pCODMONEDA, @pCANTIDAD, @pPRECIOBRUTO, @pPRECIONETO, @pPRECIOLISTA, @pCOSTOPROMEDIO, @pCOSTOULTIMO, @pIVA, @pDESC, @pPORCENCOMI, " & codSucur & "," & i & " + 1, @pLINEAPEDIDO) "
                    cmdd.CommandText = sql
                    cmdd.Parameters.AddWithValue("@pCODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                    cmdd.Parameters.AddWithValue("@pCODMONEDA", detalles.Rows(i).Item("codmoneda"))
                    cmdd.Parameters.AddWithValue("@pCANTIDAD", canti)
                    cmdd.Parameters.AddWithValue("@pPRECIOBRUTO", precioBruto)
                    cmdd.Parameters.AddWithValue("@pPRECIONETO", precioNeto)
                    cmdd.Parameters.AddWithValue("@pPRECIOLISTA", precioLista)
                    cmdd.Parameters.AddWithValue("@pCOSTOPROMEDIO", iva)
                    cmdd.Parameters.AddWithValue("@pCOSTOULTIMO", descuento)
                    cmdd.Parameters.AddWithValue("@pIVA", comis)
                    cmdd.Parameters.AddWithValue("@pDESC", codCompra)
                    cmdd.Parameters.AddWithValue("@pPORCENCOMI", precio)
                    cmdd.Parameters.AddWithValue("@pLINEAPEDIDO", detalles.Rows(i).Item("LINEAPEDIDO"))
                    cmdd.ExecuteNonQuery()
                    cmdd.Parameters.Clear()
                Next
                Dim existencia As Integer = 0
                Dim pexis As Decimal = 0
                Dim cantidad As Decimal
                For i2 As Integer = 0 To detalles.Rows.Count - 1
                    sql = ""
                    sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL " & _
                          "WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @pCODPRODUCTO"
                    cmdd.CommandText = sql
                    cmdd.Parameters.AddWithValue("@pCODPRODUCTO", detalles.Rows(i2).Item("CODPRODUCTO"))
                    dr = cmdd.ExecuteReader
                    existencia = 0
                    pexis = 0
                    Try
                        dr.Read()
                        If dr("existe") = 0 Then
                            existencia = 0
                        Else
                            existencia = 1
                            pexis = dr("EXISTENCIA")
                        End If
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                    cantidad = CDec(detalles.Rows(i2).Item("cantidad"))
                    canti = CStr(detalles.Rows(i2).Item("cantidad"))
                    Ssql = canti
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    canti = Ssql
                    cantidadpendiente = CStr(detalles.Rows(i2).Item("CantidadPendiente"))
                    Ssql = cantidadpendiente
                    Ssql = Ssql.Replace(".", "")
                    Ssql = Ssql.Replace(",", ".")
                    cantidadpendiente = Ssql
                    cmdd.Parameters.AddWithValue("@pCANTIDAD", canti)
                    cmdd.Parameters.AddWithValue("@pCANTIDADPENDIENTE", cantidadpendiente)
                    If existencia = 0 Then
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@pCODPRODUCTO, " & codSucursal & ", @pCANTIDAD *-1, " & "0, '" & fechaVenta & "', GETDATE())"
                    Else
                        If Not codremision = Nothing Then
                            If todoentregado = False Then
                                If Not cantidadpendiente = 0 Then
                                    sql = ""
                                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @pCANTIDADPENDIENTE WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @pCODPRODUCTO"
                                End If
                            End If
                        Else
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @pCANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @pCODPRODUCTO"
                        End If
                    End If

                    cmdd.CommandText = sql
                    cmdd.ExecuteNonQuery()
                    cmdd.Parameters.Clear()
                Next

                Dim fechafinal As String
                fechafinal = fechaVenta.AddDays(30).ToShortDateString
                If estado = 0 And Val(modalidad) = 1 Then
                    For j As Integer = 0 To detcobranza.Rows.Count - 1
                        montoCuota = CStr(detcobranza.Rows(j).Item("importe"))
                        Ssql = montoCuota
                        Ssql = Ssql.Replace(".", "")
                        Ssql = Ssql.Replace(",", ".")
                        montoCuota = Ssql
                        sql = ""
                        sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, " & _
                                    "IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & codVent & ", @pCUOTA, " & codUsuario & ", " & "" & codEmpresa & ", " & "'" & fechafinal & "', @pIMPORTECUOTA, @pIMPORTECUOTA, " & "GETDATE())"
                        cmdd.CommandText = sql
                        cmdd.Parameters.AddWithValue("@pCUOTA", detcobranza.Rows(j).Item("cuota"))
                        cmdd.Parameters.AddWithValue("@pIMPORTECUOTA", montoCuota)
                        cmdd.ExecuteNonQuery()
                        cmdd.Parameters.Clear()
                    Next
                End If
                If codpresupuesto > 0 Then
                    sql = ""
                    sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codVent & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                    cmdd.CommandText = sql
                    cmdd.ExecuteNonQuery()
                End If

                If codPedido = "NULL" Then
                    codPedido = 0
                End If
                If CDbl(codPedido) > 0 Then
                    sql = ""
                    sql = "UPDATE PRESUPUESTOVENTAS SET ESTADO = 1, CODVENTAS = " & codVent & " WHERE CODPRESUPUESTO = " & codPedido & " "
                    cmdd.CommandText = sql
                    cmdd.ExecuteNonQuery()
                End If

                'Si se transforma una remision
                If codremision > 0 Then
                    sql = ""
                    sql = "UPDATE REMISION SET CODVENTA =  " & codVent & " WHERE CODREMISION = " & codremision & " "
                    cmdd.CommandText = sql
                    cmdd.ExecuteNonQuery()
                End If

                auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), codEmpresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante), codEmpresa) & "  ", numVentaTimbrado, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), codEmpresa), cotizacion1, cotizacion2, CStr(fechaVenta), Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", CStr(codCliente), codEmpresa), montoCuota, CStr(detalles.Rows.Count), 1, 0, 0, codUsuario, codEmpresa, cmdd)
                tran.Commit()
                insertar1506 = codVent
            Catch ex As SqlException
                MsgBox("Error" & vbCrLf & ex.Message)
                Try
                    tran.Rollback("Comprobanteventas")
                Catch exrb As SqlException
                    If tran.Connection IsNot Nothing Then
                        MsgBox("Error" & vbCrLf & exrb.Message)
                        insertar1506 = 0
                        Exit Function
                    End If
                End Try
                MsgBox("Error" & vbCrLf & ex.Message)
                insertar1506 = 0
                Exit Function
            Finally
                ser.Cerrar(cnn)
            End Try
        Else
            tran.Rollback("Comprobanteventas")
            ser.Cerrar(cnn)
        End If
    End Function
End Class
