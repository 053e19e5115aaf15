Imports System.Data.SqlClient
Imports System.Globalization
Partial Public Class Ventas

    Public Function ModificaEstado(ByVal dtGenerar As DataTable, ByVal usuCodigo As Long, ByVal empCodigo As Long) As Boolean

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Dim trans As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDesmarca")
        cmd.Connection = cnn
        cmd.Transaction = trans

        b = Date.Parse(Now, formato) 'modif
        strFecha = b 'modif

        Try
            Dim i As Integer
            For i = 0 To dtGenerar.Rows.Count - 1
                If Not (IsDBNull(dtGenerar.Rows(i).Item("autorizado"))) Then
                    If CBool(dtGenerar.Rows(i).Item("autorizado")) = True Then

                        sql = ""
                        sql = "UPDATE VENTAS SET ESTADO = 0, CODUSUARIO = " & usuCodigo & ", FECGRA = '" & strFecha & "' WHERE CODVENTA = " & dtGenerar.Rows(i).Item("codventa") & " "

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                        Dim iCuotaActual As Integer = 0
                        Dim iNumeroCuotas As Integer = 0
                        Dim iDiasVencimiento As Integer = 0
                        Dim iCantDecimales As Integer = 0
                        Dim dTotalFactura As Decimal = 0
                        Dim dImporteCuota As Decimal = 0
                        Dim dImporteAcumulado As Decimal = 0
                        Dim dImporteAntesRedondeo As Decimal = 0
                        Dim dDiferencia As Decimal = 0
                        iCuotaActual = 0
                        iNumeroCuotas = dtGenerar.Rows(i).Item("NumeroCuotas")
                        iDiasVencimiento = dtGenerar.Rows(i).Item("DiasVencimiento")
                        iCantDecimales = dtGenerar.Rows(i).Item("CantDecimales")


                        fecha = dtGenerar.Rows(i).Item("PrimerVencimiento")
                        dTotalFactura = dtGenerar.Rows(i).Item("TotalFactura")

                        dImporteAntesRedondeo = dTotalFactura / iNumeroCuotas

                        dImporteCuota = Math.Round(dImporteAntesRedondeo, iCantDecimales)


                        For iCuotaActual = 1 To iNumeroCuotas
                            If iCuotaActual > 1 Then fecha = fecha.AddDays(iDiasVencimiento)
                            dImporteAcumulado = dImporteAcumulado + dImporteCuota
                            If iCuotaActual = iNumeroCuotas Then
                                With dImporteAcumulado
                                    If .CompareTo(dTotalFactura) < 0 Then 'si la suma de las cuotas no cubre el total se suma la diferencia a la ultima cuota
                                        dDiferencia = dTotalFactura - dImporteAcumulado
                                        dImporteCuota = dImporteCuota + dDiferencia
                                    ElseIf .CompareTo(dTotalFactura) > 0 Then 'si la suma de las cuotas supera el total de la factura se resta
                                        dDiferencia = dImporteAcumulado - dTotalFactura
                                        dImporteCuota = dImporteCuota - dDiferencia
                                    End If
                                End With
                            End If

                            Dim importecuotacomoString As String = ""
                            importecuotacomoString = CStr(dImporteCuota)
                            importecuotacomoString = importecuotacomoString.Replace(".", "")
                            importecuotacomoString = importecuotacomoString.Replace(",", ".")
                            Dim iNroCuotaTemp As Integer
                            If iNumeroCuotas = 1 Then
                                iNroCuotaTemp = 0
                            Else
                                iNroCuotaTemp = iCuotaActual
                            End If

                            sql = ""
                            sql = "INSERT INTO FACTURACOBRAR(CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, CODVENTA, FECHAVCTO, SALDOCUOTA,IMPORTECUOTA, FECGRA)" _
                                  & "VALUES(" & iNroCuotaTemp & ", " & usuCodigo & ", " & empCodigo & ", " & dtGenerar.Rows(i).Item("codventa") & ", " _
                                  & "'" & fecha & "', " & importecuotacomoString & ", " & importecuotacomoString & ", GETDATE())"
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                        Next

                    End If
                End If
            Next

            trans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                trans.Rollback("ComprobanteDesmarca")
            Catch ex2 As SqlException
                If trans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function DevuelveMoneda(ByVal codVenta As Long) As Long
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader

        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir

        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS WHERE CODVENTA = " & codVenta & ""


        cmd.Connection = cnn
        cmd.CommandText = sql

        Try
            dr = cmd.ExecuteReader
            While dr.Read
                Return dr.Item("CODMONEDA")
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function drDetallePresupuesto(ByVal codigo_presupuesto As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODPRESUPUESTO, V.CODPRODUCTO, " _
            & "V.CANTIDAD AS CANTIDADVENTA, V.PRECIOVENTABRUTO, " _
            & "V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, " _
            & "V.IVA, V.[DESCUENTO] as [DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " _
            & "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA " _
            & "FROM PRESUPUESTOVENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " _
            & "WHERE V.CODPRESUPUESTO = " & codigo_presupuesto & " " _
            & "ORDER BY V.LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function

    Public Function Validar_Presupuesto(ByVal nombre_campo As String, ByVal nombre_tabla As String, _
                              ByVal campo_buscado As String, ByVal variable_ingresada As String, _
                              ByVal codigo_empresa As String) As Long

        ser = New BD.ABD
        cnn = ser.Abrir

        nombre_campo = NombreSql(nombre_campo)
        nombre_tabla = NombreSql(nombre_tabla)
        campo_buscado = NombreSql(campo_buscado)

        sql = ""
        sql = "select case when " _
                & "(SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla _
                & " where " & campo_buscado & " = @valor" _
                & " and codempresa = @empresa AND ESTADO=1) > 0  then 1 " _
                & "when " _
                & "(SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla _
                & " where " & campo_buscado & " = @valor" _
                & " and codempresa = @empresa AND ESTADO=2) > 0  then 2 " _
                & "when " _
                & "(SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla _
                & " where " & campo_buscado & " = @valor" _
                & " and codempresa = @empresa AND ESTADO=3) > 0  then 3 " _
                & "end as Existe"
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@valor", If(variable_ingresada, ""))
            cmd.Parameters.AddWithValue("@empresa", If(codigo_empresa, ""))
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
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then ser.Cerrar(cnn)
        End Try
    End Function

    Private Shared Function NombreSql(ByVal nombre As String) As String
        Dim partes As String() = nombre.Trim().Split("."c)
        For j As Integer = 0 To partes.Length - 1
            partes(j) = "[" & partes(j).Trim().Replace("]", "]]") & "]"
        Next
        Return String.Join(".", partes)
    End Function

    Public Function Existencia_total_Producto(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, S.DESSUCURSAL, ISNULL(PS.CANTIDAD,0) AS CANTIDAD, " _
            & "ISNULL(PS.UBICACION,'') AS UBICACION " _
            & "FROM PRODUCTOSUCURSAL PS, SUCURSAL S " _
            & "WHERE PS.CODSUCURSAL = S.CODSUCURSAL " _
            & "AND PS.CODPRODUCTO = " & codigo_de_producto & " " _
            & "AND PS.CANTIDAD<>0 "
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet()
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function

    Private Function InsertardetalleMIVA(ByVal detalleMIVA As DataTable, _
                                          ByVal myTrans As SqlTransaction, _
                                          ByVal cnn As SqlConnection, _
                                          ByVal cmd As SqlCommand, _
                                       Optional ByVal Codigo_ConCompras As String = "", _
                                       Optional ByVal Codigo_ConVentas As String = "", _
                                       Optional ByVal Codigo_Ventas As String = "") As Boolean

        Dim i As Integer
        Try
            For i = 0 To detalleMIVA.Rows.Count - 1
                Dim importe, impuesto As String
                importe = CStr(detalleMIVA.Rows(i).Item("Importe"))
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")
                impuesto = CStr(detalleMIVA.Rows(i).Item("Impuesto"))
                impuesto = impuesto.Replace(".", "")
                impuesto = impuesto.Replace(",", ".")
                sql = ""
                If Codigo_ConCompras <> "" Then
                    sql = "INSERT INTO MAGICIVA (codiva, importe, impuesto, codconcompra) " _
                        & "VALUES (  " & detalleMIVA.Rows(i).Item("Codigo") & ", " _
                        & importe & ", " & impuesto & ", " & Codigo_ConCompras & ")"
                End If
                If Codigo_ConVentas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codconventas) " _
                         & "VALUES (  " & detalleMIVA.Rows(i).Item("Codigo") & ", " _
                         & importe & ", " & impuesto & ", " & Codigo_ConVentas & ")"
                End If
                If Codigo_Ventas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codventa) " _
                        & "VALUES (  " & detalleMIVA.Rows(i).Item("Codigo") & ", " _
                        & importe & ", " & impuesto & ", " & Codigo_Ventas & ")"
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
        Dim cantidad_de_productos_a_ingresar As Integer
        Dim aux_con_ceros As Integer
        Dim aux_con_ceros_2 As Integer
        Dim iva(,) As Decimal
        Dim aux As Decimal

        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT " _
                                          & "PORCENTAJEIVA, " _
                                          & "COHEFICIENTE, " _
                                          & "0.00 as IMPORTE " _
                                          & "FROM IVA WHERE " _
                                          & "CODEMPRESA = " & cod_empresa & "" & "", cnn2)
        ds = New DataSet
        da.Fill(ds)
        ser2.Cerrar(cnn2)
        Return ds
    End Function

    Public Function DsDescuento(ByVal cod_empresa As Long) As DataSet
        Dim cantidad_de_productos_a_ingresar As Integer
        Dim aux_con_ceros As Integer
        Dim aux_con_ceros_2 As Integer
        Dim iva(,) As Decimal
        Dim aux As Decimal

        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT " _
                                          & "PORCENTAJEDESCUENTO, " _
                                          & "0.00 as IMPORTE " _
                                          & "FROM DESCUENTOPRODUCTO WHERE " _
                                          & "CODEMPRESA = " & cod_empresa & "" & "", cnn2)
        ds = New DataSet
        da.Fill(ds)
        ser2.Cerrar(cnn2)
        Return ds
    End Function

    Public Function InsertarAuditoria(ByVal codventa As Long, ByVal codusuario As Long, ByVal accion As Long) As Boolean

        ser = New BD.ABD
        cnn = New SqlConnection
        cmd = New SqlCommand
        cnn = ser.Abrir
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarAuditoria")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            cmd.CommandText = "paVentasEli"
            cmd.CommandType = CommandType.StoredProcedure

            Dim retval As SqlParameter = cmd.Parameters.Add("RetValor", SqlDbType.Int)
            retval.Direction = ParameterDirection.ReturnValue

            Dim paramcod As SqlParameter = cmd.Parameters.Add("@CODIGO", SqlDbType.Int)
            paramcod.Direction = ParameterDirection.Input

            Dim paramusu As SqlParameter = cmd.Parameters.Add("@USUARIOELIMINACION", SqlDbType.Int)
            paramusu.Direction = ParameterDirection.Input

            Dim paramacc As SqlParameter = cmd.Parameters.Add("@ACCION", SqlDbType.Int)
            paramacc.Direction = ParameterDirection.Input

            paramcod.Value = codventa
            paramusu.Value = codusuario
            paramacc.Value = accion

            Try
                cmd.ExecuteNonQuery()
                If retval.Value = 0 Then
                    myTrans.Commit()
                    Return True
                Else
                    If retval.Value = 10 Then
                        Return False
                    End If
                End If
            Catch a As Exception
                MsgBox(a.ToString)
                Return False
            End Try
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarAuditoria")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try
    End Function

    Public Function DsRecorrerDetalle(ByVal codigo As Long, Optional ByVal tipo As Integer = 0) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        If tipo = 0 Then
            sql = "SELECT V.CODVENTA, V.CODPRODUCTO, " _
              & "V.CANTIDADVENTA AS CANTIDAD, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, " _
              & "V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, " _
              & "V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " _
              & "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, VE.CODMONEDA, P.CODIVA, I.COHEFICIENTE, " _
              & "V.CODSUCURSAL AS CODSUCURSAL, ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO " _
              & "FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " _
              & "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " _
              & "INNER JOIN VENTAS VE ON V.CODVENTA = VE.CODVENTA " _
              & "INNER JOIN CLIENTES CL ON VE.CODCLIENTE = CL.CODCLIENTE " _
              & "WHERE V.CODVENTA = " & codigo & " " _
              & "ORDER BY V.LINEANUMERO"
        Else
            sql = "SELECT PRE.CODPRESUPUESTO, PRE.CODPRODUCTO, " _
                & "PRE.CANTIDAD AS CANTIDAD, 0 AS COSTOPROMEDIO, PRE.PRECIOVENTABRUTO, PRE.PRECIOVENTANETO, " _
                & "PRE.PRECIOVENTALISTA, PRE.COSTOULTIMO, PRE.IVA, PRE.DESCUENTO AS 'DESC', " _
                & "PRE.PORCENCOMI, PREV.CODMONEDA AS MONEDAPRESUPUESTO, " _
                & "PREV.COTIZACION1 AS COTIZACION, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " _
                & "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, " _
                & "ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO " _
                & "FROM PRESUPUESTOVENTASDETALLE PRE INNER JOIN PRODUCTOS P ON PRE.CODPRODUCTO = P.CODPRODUCTO " _
                & "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " _
                & "INNER JOIN PRESUPUESTOVENTAS PREV ON PRE.CODPRESUPUESTO = PREV.CODPRESUPUESTO " _
                & "INNER JOIN CLIENTES CL ON PREV.CODCLIENTE = CL.CODCLIENTE " _
                & "WHERE PRE.CODPRESUPUESTO = " & codigo & " " _
                & "ORDER BY PRE.LINEANUMERO"
        End If
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    Public Function DsRecorrerCuotas(ByVal codigo_venta As Long) As DataTable
        Dim dtCuotas As New DataTable("COBRANZA")
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT F.CODVENTA, " _
            & "F.CODNUMEROCUOTA AS CUOTA, " _
            & "F.IMPORTECUOTA AS IMPORTE, " _
            & "F.FECHAVCTO AS VENCIMIENTO, " _
            & "F.FECGRA " _
            & "FROM FACTURACOBRAR F " _
            & "WHERE F.CODVENTA = " & codigo_venta & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCuotas)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCuotas
    End Function

    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, " _
            & "PORCENTAJEDESCUENTO, " _
            & "COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, " _
            & "I.PORCENTAJEIVA, I.COHEFICIENTE " _
            & "FROM PRODUCTOS P " _
            & "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " _
            & "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " _
            & "WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    Public Function ProductoPrecio(ByVal codigo_de_producto As Long, _
                               ByVal codigo_empresa As Long, _
                               ByVal codigo_sucursal As Long) As DataTable

        ser.Abrir(sqlc)
        dtPrecio.Rows.Clear()
        sql = ""

        If codigo_sucursal <> 0 Then
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " " _
                & "SELECT PR.CODPRODUCTO, " _
                & "PR.CODTIPOCLIENTE, " _
                & "PR.CODPRIORIDAD, " _
                & "PR.CODMONEDA, " _
                & "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " _
                & "FROM PRECIO PR " _
                & "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " _
                & "AND PR.CODEMPRESA = @EMPRE " _
                & "AND PR.CODSUCURSAL = @SUCU "
        Else
            sql = "SELECT PR.CODPRODUCTO, " _
                    & "PR.CODTIPOCLIENTE, " _
                    & "PR.CODPRIORIDAD, " _
                    & "PR.CODMONEDA, " _
                    & "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " _
                    & "FROM PRECIO PR " _
                    & "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " _
                    & "AND PR.CODEMPRESA = " & codigo_empresa & " "

        End If

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrecio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrecio
    End Function

End Class
