Imports System.Data.SqlClient
Imports System.Math
Imports BD.ABD
'Referencia para el uso del objeto dataset
Imports System.Data
Imports System
Imports System.Data.OleDb
Partial Public Class Ventas


    Public Function Producto_Precio2(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_LISTA As Long) As DataSet
        Dim cnn As SqlConnection = New SqlConnection
        cnn = ser.Abrir
        Dim da As SqlDataAdapter = New SqlDataAdapter
        Dim ds As DataSet

        Dim sql As String = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " " & _
        "SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.CODLISTA,0) AS CODLISTA, ISNULL(PR.CODTIPOCLIENTE,0) AS CODTIPOCLIENTE,ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " & _
        "FROM PRECIO PR " & _
        "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND " & _
        "PR.CODEMPRESA = @EMPRE AND CODLISTA = " & codigo_LISTA & ""

        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)

            ser.Cerrar(cnn)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try
    End Function

    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String, ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataSet
        Dim cnn As SqlConnection = New SqlConnection
        cnn = ser.Abrir
        Dim da As SqlDataAdapter = New SqlDataAdapter
        Dim ds As DataSet

        Dim sql As String = ""
        sql = "SELECT  " & campo_Cod & " , rtrim(" & campo_Num & ") as " & campo_Num & " , rtrim(" & campo_Des & ") as  " & campo_Des & "  " & _
        "FROM " & nombre_tabla & "  " & _
        "WHERE CODEMPRESA = " & valor_empresa & " " & _
        " AND ORDEN = 1"


        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Public Function CargarComprobantes(ByVal codigo_empresa As Long, ByVal condicion As String) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, " & _
        "V.FECHAVENTA, ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, ISNULL(V.TOTALIVA, 0) AS TOTALIVA, " & _
        "ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, ISNULL(V.COTIZACION1, 0) AS COTIZACION1, ISNULL(V.COTIZACION2, 0) AS COTIZACION2, " & _
        "V.NUMVENTA, V.FECGRA, ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, " & _
        "RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
        "ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
        "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
        "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, V.ESTADO " & _
        "FROM VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VD " & _
        "WHERE V.CODEMPRESA = " & codigo_empresa & " AND " & _
        "V.CODCLIENTE = C.CODCLIENTE AND " & _
        "V.CODMONEDA = M.CODMONEDA AND " & _
        "V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND " & _
        "V.CODSUCURSAL = S.CODSUCURSAL AND " & _
        "V.CODVENDEDOR = VD.CODVENDEDOR AND " & _
        "V.ESTADO = 9 "

        sql = sql & condicion

        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try

    End Function

    Public Function ModificaEstado(ByVal dtGenerar As DataTable, ByVal usuCodigo As Long, ByVal empCodigo As Long) As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand
        cmd = cnn.CreateCommand
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDesmarca")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        b = Date.Parse(Now, formato)
        strFecha = b
        Try
            For i As Integer = 0 To dtGenerar.Rows.Count - 1
                If IsDBNull(dtGenerar.Rows.Item(i).Item("autorizado")) = False Then
                    If dtGenerar.Rows.Item(i).Item("autorizado") = True Then
                        sql = ""
                        sql = "UPDATE VENTAS SET ESTADO = 0, CODUSUARIO = " & usuCodigo & ", FECGRA = '" & strFecha & "' WHERE CODVENTA = " & dtGenerar.Rows.Item(i).Item("codventa") & " "

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                        'FECHA DE LA CUOTA
                        Dim cuota As Integer = 0
                        Dim cantidadCuotas As Integer = 0
                        Dim dias_vencimiento As Integer = 0
                        Dim decimales As Integer = 0
                        Dim saldo_cuota As Decimal = 0.0
                        Dim acumulador_saldo As Decimal = 0.0
                        Dim importe_factura As Decimal = 0.0
                        Dim resto_cuota As Decimal = 0.0


                        cuota = 0
                        cantidadCuotas = dtGenerar.Rows.Item(i).Item("NumeroCuotas")
                        dias_vencimiento = dtGenerar.Rows.Item(i).Item("DiasVencimiento")
                        decimales = dtGenerar.Rows.Item(i).Item("CantDecimales")
                        fecha = dtGenerar.Rows.Item(i).Item("PrimerVencimiento")

                        importe_factura = dtGenerar.Rows.Item(i).Item("TotalFactura")

                        resto_cuota = importe_factura / cantidadCuotas

                        resto_cuota = Round(resto_cuota, decimales)

                        For cuota = 1 To cantidadCuotas
                            'Sentencia para recuperar la fecha de vencimiento de la cuota
                            If cuota > 1 Then fecha = fecha.AddDays(dias_vencimiento)

                            'Sentencia para recuperar el saldo de la factura
                            acumulador_saldo = acumulador_saldo + resto_cuota

                            If cuota = cantidadCuotas Then
                                Select Case acumulador_saldo
                                    Case Is < importe_factura
                                        Dim diferenciaUltimaCuota As Decimal
                                        diferenciaUltimaCuota = importe_factura - acumulador_saldo
                                        resto_cuota = resto_cuota + diferenciaUltimaCuota
                                    Case Is > importe_factura
                                        Dim diferenciaUltimaCuota As Decimal
                                        diferenciaUltimaCuota = acumulador_saldo - importe_factura
                                        resto_cuota = resto_cuota - diferenciaUltimaCuota
                                End Select
                            End If

                            'CREAR INFORMACION EN TABLA FACTURASACOBRAR
                            Dim importecorrecto1 As String = ""
                            Dim numeroCuotaAux As Integer

                            importecorrecto1 = ""
                            importecorrecto1 = resto_cuota
                            importecorrecto1 = importecorrecto1.Replace(".", "")
                            importecorrecto1 = importecorrecto1.Replace(",", ".")

                            If cantidadCuotas = 1 Then
                                numeroCuotaAux = 0
                            Else
                                numeroCuotaAux = cuota
                            End If

                            sql = ""
                            sql = "INSERT INTO FACTURACOBRAR(CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, CODVENTA, FECHAVCTO, " & _
                            "SALDOCUOTA,IMPORTECUOTA, FECGRA)" & _
                            "VALUES(" & numeroCuotaAux & ", " & usuCodigo & ", " & empCodigo & ", " & dtGenerar.Rows.Item(i).Item("codventa") & ", " & _
                            "'" & fecha & "', " & importecorrecto1 & ", " & importecorrecto1 & ", GETDATE())"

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
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally

            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function DevuelveMoneda(codVenta As Long) As Long
        Dim cmdBuscar As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim moneda As Long

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS WHERE CODVENTA = " & codVenta & ""
        cmdBuscar.Connection = cnn
        cmdBuscar.CommandText = sql
        Try
            dr = cmdBuscar.ExecuteReader
            While dr.Read
                moneda = dr.Item("CODMONEDA")
                Return moneda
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
        sql = "SELECT V.CODPRESUPUESTO, V.CODPRODUCTO, V.CANTIDAD AS CANTIDADVENTA, " & _
        "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESCUENTO] as [DESC], V.PORCENCOMI, " & _
        "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA " & _
        "FROM PRESUPUESTOVENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & _
        "WHERE V.CODPRESUPUESTO = " & codigo_presupuesto & " " & _
        "ORDER BY V.LINEANUMERO "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()

            Return dr

        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try
    End Function

    Public Function Validar_Presupuesto(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Long

        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""

        sql = "select case when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado & " = @valor and codempresa = @empresa AND ESTADO=1) > 0  then 1 " & _
        "when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado & " = @valor and codempresa = @empresa AND ESTADO=2) > 0  then 2 " & _
        "when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado & " = @valor and codempresa = @empresa AND ESTADO=3) > 0  then 3 end as Existe"

        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@valor", If(variable_ingresada, ""))
            cmd.Parameters.AddWithValue("@empresa", If(codigo_empresa, ""))
            dr = cmd.ExecuteReader()

            Try
                dr.Read()
                Return dr.Item("existe")
            Catch
                Return 0
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Catch
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try

    End Function

    Public Function Existencia_total_Producto(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet
        Dim cnn As SqlConnection = New SqlConnection
        cnn = ser.Abrir
        Dim da As SqlDataAdapter = New SqlDataAdapter
        Dim ds As DataSet

        Dim sql As String = ""
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, S.DESSUCURSAL, ISNULL(PS.CANTIDAD,0) AS CANTIDAD, " & _
               "ISNULL(PS.UBICACION,'') AS UBICACION " & _
               "FROM PRODUCTOSUCURSAL PS, SUCURSAL S " & _
               "WHERE PS.CODSUCURSAL = S.CODSUCURSAL " & _
               "AND PS.CODPRODUCTO = " & codigo_de_producto & " " & _
               "AND PS.CANTIDAD<>0 "

        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)

            ser.Cerrar(cnn)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try
    End Function

    Private Function InsertardetalleMIVA(ByVal detalleMIVA As DataTable, ByVal myTrans As SqlTransaction, ByVal cnn As SqlConnection, ByVal cmd As SqlCommand, _
                                         Optional Codigo_ConCompras As String = "", Optional Codigo_ConVentas As String = "", Optional Codigo_Ventas As String = "") As Boolean
        Try
            Dim i As Integer
            For i = 0 To detalleMIVA.Rows.Count - 1
                Dim importe As String = ""
                importe = detalleMIVA.Rows(i).Item("Importe")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                Dim impuesto As String = ""
                impuesto = detalleMIVA.Rows(i).Item("Impuesto")
                impuesto = impuesto.Replace(".", "")
                impuesto = impuesto.Replace(",", ".")

                sql = ""
                If Codigo_ConCompras <> "" Then
                    sql = "INSERT INTO MAGICIVA (codiva, importe, impuesto, codconcompra) " & _
                                                        "VALUES (  " & detalleMIVA.Rows(i).Item("Codigo") & ", " & importe & ", " & _
                                                        impuesto & ", " & Codigo_ConCompras & ")"
                End If

                If Codigo_ConVentas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codconventas) " & _
                                            "VALUES (  " & detalleMIVA.Rows(i).Item("Codigo") & ", " & importe & ", " & _
                                            impuesto & ", " & Codigo_ConVentas & ")"
                End If

                If Codigo_Ventas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codventa) " & _
                                                             "VALUES (  " & detalleMIVA.Rows(i).Item("Codigo") & ", " & importe & ", " & _
                                                             impuesto & ", " & Codigo_Ventas & ")"
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next i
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
        da = New SqlClient.SqlDataAdapter("SELECT PORCENTAJEIVA, COHEFICIENTE, 0.00 as IMPORTE FROM IVA WHERE CODEMPRESA = " & cod_empresa & "", cnn2)
        ds = New DataSet
        da.Fill(ds)

        ser2.Cerrar(cnn2)
        Return ds

    End Function

    Public Function DsDescuento(ByVal cod_empresa As Long) As DataSet
        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT PORCENTAJEDESCUENTO, 0.00 as IMPORTE FROM DESCUENTOPRODUCTO WHERE CODEMPRESA = " & cod_empresa & "", cnn2)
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

            'Creamos los parametros del SP
            Dim RetValor As SqlParameter
            RetValor = cmd.Parameters.Add("RetValor", SqlDbType.Int)
            RetValor.Direction = ParameterDirection.ReturnValue

            Dim intcodventa As SqlParameter
            intcodventa = cmd.Parameters.Add("@CODIGO", SqlDbType.Int)
            intcodventa.Direction = ParameterDirection.Input

            Dim intCodUsuarioEli As SqlParameter
            intCodUsuarioEli = cmd.Parameters.Add("@USUARIOELIMINACION", SqlDbType.Int)
            intCodUsuarioEli.Direction = ParameterDirection.Input


            Dim intcodaccion As SqlParameter
            intcodaccion = cmd.Parameters.Add("@ACCION", SqlDbType.Int)
            intcodaccion.Direction = ParameterDirection.Input

            intcodventa.Value = codventa
            intCodUsuarioEli.Value = codusuario
            intcodaccion.Value = accion

            Try
                cmd.ExecuteNonQuery()

                If RetValor.Value = 0 Then
                    myTrans.Commit()
                    Return True
                Else
                    If RetValor.Value = 10 Then
                        Return False
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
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

End Class
