Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Public Function ModificaEstado(ByVal dtGenerar As DataTable, usuCodigo As Long, empCodigo As Long) As Boolean
        Dim Transaccion As SqlTransaction
        Dim Comando As SqlCommand

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Comando = cnn.CreateCommand()
        Transaccion = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDesmarca")

        Comando.Connection = cnn
        Comando.Transaction = Transaccion

        b = Date.Parse(Now, formato)
        strFecha = b

        Try
            For indice As Integer = 0 To dtGenerar.Rows.Count - 1
                If Not IsDBNull(dtGenerar.Rows(indice)("autorizado")) Then
                    If dtGenerar.Rows(indice)("autorizado") Then
                        sql = ""
                        sql = "UPDATE VENTAS SET ESTADO = 0, CODUSUARIO = " & usuCodigo & ", FECGRA = '" & strFecha & "' WHERE CODVENTA = " & dtGenerar.Rows(indice)("codventa") & " "

                        Comando.CommandText = sql
                        Comando.ExecuteNonQuery()
                        Dim cuota As Integer = 0
                        Dim cantcuotas As Integer = 0
                        Dim cantDias As Integer = 0
                        Dim cantDecimales As Integer = 0
                        Dim totalFactura As Decimal = 0
                        Dim importecuota As Decimal = 0
                        Dim sumacuota As Decimal = 0
                        Dim impcuota As String

                        cuota = 0
                        cantcuotas = dtGenerar.Rows(indice)("NumeroCuotas")
                        cantDias = dtGenerar.Rows(indice)("DiasVencimiento")
                        cantDecimales = dtGenerar.Rows(indice)("CantDecimales")
                        fecha = dtGenerar.Rows(indice)("PrimerVencimiento")
                        totalFactura = dtGenerar.Rows(indice)("TotalFactura")
                        importecuota = totalFactura / cantcuotas
                        importecuota = Math.Round(importecuota, cantDecimales)
                        For cuota = 1 To cantcuotas
                            If cuota > 1 Then fecha = fecha.AddDays(cantDias)
                            sumacuota = sumacuota + importecuota
                            If cuota = cantcuotas Then
                                Select Case sumacuota
                                    Case Is < totalFactura
                                        Dim dif As Decimal = totalFactura - sumacuota
                                        importecuota = importecuota + dif
                                    Case Is > totalFactura
                                        Dim dif As Decimal = sumacuota - totalFactura
                                        importecuota = importecuota - dif
                                End Select
                            End If

                            impcuota = ""
                            impcuota = importecuota
                            impcuota = impcuota.Replace(".", "")
                            impcuota = impcuota.Replace(",", ".")

                            Dim cod As Integer
                            If cantcuotas = 1 Then
                                cod = 0
                            Else
                                cod = cuota
                            End If

                            sql = ""
                            sql = "INSERT INTO FACTURACOBRAR(CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, CODVENTA, FECHAVCTO, SALDOCUOTA,IMPORTECUOTA, FECGRA)" &
                                        "VALUES(" & cod & ", " & usuCodigo & ", " & empCodigo & ", " & dtGenerar.Rows(indice)("codventa") & ", " & "'" & fecha & "', " & impcuota & ", " & impcuota & ", GETDATE())"

                            Comando.CommandText = sql
                            Comando.ExecuteNonQuery()
                        Next
                    End If
                End If
            Next
            Transaccion.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                Transaccion.Rollback("ComprobanteDesmarca")
            Catch ex2 As SqlException
                If Not Transaccion.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    Public Function DevuelveMoneda(ByVal codVenta As Long) As Long
        Dim moneda As Long
        Dim drVentas As SqlClient.SqlDataReader = Nothing
        Dim cmdVentas As New SqlClient.SqlCommand

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()

        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS WHERE CODVENTA = " & codVenta & ""

        cmdVentas.Connection = cnn
        cmdVentas.CommandText = sql

        Try
            drVentas = cmdVentas.ExecuteReader
            Do While drVentas.Read
                moneda = drVentas("CODMONEDA")
                Exit Do
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If drVentas IsNot Nothing Then drVentas.Close()
            ser.Cerrar(cnn)
        End Try
        Return moneda
    End Function

    Function drDetallePresupuesto(ByVal codigo_presupuesto As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT V.CODPRESUPUESTO, V.CODPRODUCTO, V.CANTIDAD AS CANTIDADVENTA, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, " _
           & "V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESCUENTO] as [DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " _
           & "P.CODMONEDA, P.CODIVA " _
           & "FROM PRESUPUESTOVENTASDETALLE V " _
           & "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " _
           & "WHERE V.CODPRESUPUESTO = " & codigo_presupuesto & " " _
           & "ORDER BY V.LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try
    End Function
    Public Function Validar_Presupuesto(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Long
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        Dim campo As String = Identificador(nombre_campo)
        Dim tabla As String = Identificador(nombre_tabla)
        Dim buscado As String = Identificador(campo_buscado)
        sql = "select " &
             "case " &
             "   when (SELECT MAX(" & campo & ") AS maximo FROM " & tabla & " where " & buscado & " = @valor and codempresa = @empresa AND ESTADO=1) > 0  then 1 " &
             "   when (SELECT MAX(" & campo & ") AS maximo FROM " & tabla & " where " & buscado & " = @valor and codempresa = @empresa AND ESTADO=2) > 0  then 2 " &
             "   when (SELECT MAX(" & campo & ") AS maximo FROM " & tabla & " where " & buscado & " = @valor and codempresa = @empresa AND ESTADO=3) > 0  then 3 " &
             "end as Existe"
        Try
            cmd = New SqlCommand(sql, cnn)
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
            End Try
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    Private Shared Function Identificador(ByVal nombre As String) As String
        Dim partes() As String = If(nombre, "").Split("."c)
        For i As Integer = 0 To partes.Length - 1
            partes(i) = "[" & partes(i).Trim().TrimStart("["c).TrimEnd("]"c).Replace("]", "]]") & "]"
        Next
        Return String.Join(".", partes)
    End Function
    Function Existencia_total_Producto(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, S.DESSUCURSAL, ISNULL(PS.CANTIDAD,0) AS CANTIDAD, ISNULL(PS.UBICACION,'') AS UBICACION FROM PRODUCTOSUCURSAL PS, SUCURSAL S WHERE " _
            & "PS.CODSUCURSAL = S.CODSUCURSAL" _
            & " AND PS.CODPRODUCTO = " & codigo_de_producto & " AND PS.CANTIDAD<>0 "
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            Return ds
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    Private Sub MakeTabletrans()
        detTransferencias = New DataTable("detTransferencias")

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim CostoUltimo As New DataColumn("CostoUltimo", GetType(String))
        Dim CostoPromedio As New DataColumn("CostoPromedio", GetType(String))
        Dim Total As New DataColumn("Total", GetType(String))

        detTransferencias.Columns.Add(Lin)
        detTransferencias.Columns.Add(Descripcion)
        detTransferencias.Columns.Add(CodProducto)
        detTransferencias.Columns.Add(Codigo)
        detTransferencias.Columns.Add(Cantidad)
        detTransferencias.Columns.Add(CostoUltimo)
        detTransferencias.Columns.Add(CostoPromedio)
        detTransferencias.Columns.Add(Total)

    End Sub
    Private Function InsertardetalleMIVA(ByVal detalleMIVA As DataTable,
                                         ByVal myTrans As SqlClient.SqlTransaction,
                                         ByVal cnn As SqlClient.SqlConnection,
                                         ByVal cmd As SqlClient.SqlCommand,
                                         Optional ByVal Codigo_ConCompras As String = "",
                                         Optional ByVal Codigo_ConVentas As String = "",
                                         Optional ByVal Codigo_Ventas As String = "") As Boolean
        Try
            Dim Importe As String
            Dim Impuesto As String
            For i As Integer = 0 To detalleMIVA.Rows.Count - 1

                Importe = detalleMIVA.Rows(i)("Importe")
                Importe = Importe.Replace(".", "")
                Importe = Importe.Replace(",", ".")

                Impuesto = detalleMIVA.Rows(i)("Impuesto")
                Impuesto = Impuesto.Replace(".", "")
                Impuesto = Impuesto.Replace(",", ".")

                sql = ""
                If Codigo_ConCompras <> "" Then
                    sql = "INSERT INTO MAGICIVA (" _
                        & "codiva, importe, impuesto, codconcompra) VALUES (  " _
                        & detalleMIVA.Rows(i)("Codigo") & ", " _
                        & Importe & ", " _
                        & Impuesto & ", " _
                        & Codigo_ConCompras & ")"
                End If
                If Codigo_ConVentas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( " _
                        & "codiva, importe, impuesto, codconventas) VALUES (  " _
                        & detalleMIVA.Rows(i)("Codigo") & ", " _
                        & Importe & ", " _
                        & Impuesto & ", " _
                        & Codigo_ConVentas & ")"
                End If
                If Codigo_Ventas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( " _
                        & "codiva, importe, impuesto, codventa) VALUES (  " _
                        & detalleMIVA.Rows(i)("Codigo") & ", " _
                        & Importe & ", " _
                        & Impuesto & ", " _
                        & Codigo_Ventas & ")"
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally
        End Try

    End Function
    Function DsIva(ByVal cod_empresa As Long) As DataSet
        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir()
        da = New SqlClient.SqlDataAdapter

        da = New SqlClient.SqlDataAdapter("SELECT PORCENTAJEIVA, COHEFICIENTE, 0.00 as IMPORTE FROM IVA WHERE CODEMPRESA = " & cod_empresa & "", cnn2)
        ds = New DataSet
        da.Fill(ds)
        ser2.Cerrar(cnn2)

        Return ds
    End Function
    Function DsDescuento(ByVal cod_empresa As Long) As DataSet
        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir()
        da = New SqlClient.SqlDataAdapter

        da = New SqlClient.SqlDataAdapter("SELECT PORCENTAJEDESCUENTO, 0.00 as IMPORTE FROM DESCUENTOPRODUCTO WHERE CODEMPRESA = " & cod_empresa & "", cnn2)
        ds = New DataSet
        da.Fill(ds)
        ser2.Cerrar(cnn2)

        Return ds
    End Function
    Public Function InsertarAuditoria(ByVal codventa As Long, ByVal codusuario As Long, ByVal accion As Long) As Boolean
        Dim Transac As SqlClient.SqlTransaction
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
        cnn = ser.Abrir()
        Transac = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarAuditoria")
        cmd.Connection = cnn
        cmd.Transaction = Transac
        Try
            cmd.CommandText = "paVentasEli"
            cmd.CommandType = CommandType.StoredProcedure

            Dim ReturnValue As SqlClient.SqlParameter
            ReturnValue = cmd.Parameters.Add("RetValor", SqlDbType.Int)
            ReturnValue.Direction = ParameterDirection.ReturnValue

            Dim param1 As SqlClient.SqlParameter
            param1 = cmd.Parameters.Add("@CODIGO", SqlDbType.Int)
            param1.Direction = ParameterDirection.Input

            Dim param2 As SqlClient.SqlParameter
            param2 = cmd.Parameters.Add("@USUARIOELIMINACION", SqlDbType.Int)
            param2.Direction = ParameterDirection.Input

            Dim param3 As SqlClient.SqlParameter
            param3 = cmd.Parameters.Add("@ACCION", SqlDbType.Int)
            param3.Direction = ParameterDirection.Input

            param1.Value = codventa
            param2.Value = codusuario
            param3.Value = accion

            Try
                cmd.ExecuteNonQuery()
                If ReturnValue.Value = 0 Then
                    Transac.Commit()
                    Return True
                ElseIf ReturnValue.Value = 10 Then
                    Return False
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return False
            End Try
        Catch ex As Exception
            Try
                Transac.Rollback("InsertarAuditoria")
            Catch ex2 As SqlException
                If Not Transac.Connection Is Nothing Then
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
        Select Case tipo
            Case Is = 0
                sql = "SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA AS CANTIDAD, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, " _
                & "V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " _
                & "VE.CODMONEDA, P.CODIVA, I.COHEFICIENTE, V.CODSUCURSAL AS CODSUCURSAL, ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO " _
                & "FROM VENTASDETALLE V " _
                & "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " _
                & "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " _
                & "INNER JOIN VENTAS VE ON V.CODVENTA = VE.CODVENTA " _
                & "INNER JOIN CLIENTES CL ON VE.CODCLIENTE = CL.CODCLIENTE " _
                & "WHERE V.CODVENTA = " & codigo & " " _
                & "ORDER BY V.LINEANUMERO"

            Case Is = 1
                sql = "SELECT PRE.CODPRESUPUESTO, PRE.CODPRODUCTO, PRE.CANTIDAD AS CANTIDAD, 0 AS COSTOPROMEDIO, PRE.PRECIOVENTABRUTO, PRE.PRECIOVENTANETO, " _
                    & "PRE.PRECIOVENTALISTA, PRE.COSTOULTIMO, PRE.IVA, PRE.DESCUENTO AS 'DESC', PRE.PORCENCOMI, PREV.CODMONEDA AS MONEDAPRESUPUESTO, PREV.COTIZACION1 AS COTIZACION, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " _
                    & "P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO " _
                    & "FROM PRESUPUESTOVENTASDETALLE PRE " _
                    & "INNER JOIN PRODUCTOS P ON PRE.CODPRODUCTO = P.CODPRODUCTO " _
                    & "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " _
                    & "INNER JOIN PRESUPUESTOVENTAS PREV ON PRE.CODPRESUPUESTO = PREV.CODPRESUPUESTO " _
                    & "INNER JOIN CLIENTES CL ON PREV.CODCLIENTE = CL.CODCLIENTE " _
                    & "WHERE PRE.CODPRESUPUESTO = " & codigo & " " _
                    & "ORDER BY PRE.LINEANUMERO"

            Case Is = 2
                sql = "SELECT V.LINEANUMERO AS LINEA, V.CODVENTA, V.CODPRODUCTO, 1 AS CANTIDAD, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, " _
                    & "V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " _
                    & "VE.CODMONEDA, P.CODIVA, I.COHEFICIENTE, V.CODSUCURSAL AS CODSUCURSAL, ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO, ISNULL(VG.CODVTAGARANTIA, 0) AS CODVTAGARANTIA, ISNULL(VG.SERIE, 0) AS SERIE " _
                    & "FROM VENTASDETALLE V " _
                    & "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " _
                    & "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " _
                    & "INNER JOIN VENTAS VE ON V.CODVENTA = VE.CODVENTA " _
                    & "INNER JOIN CLIENTES CL ON VE.CODCLIENTE = CL.CODCLIENTE " _
                    & "INNER JOIN VENTASGARANTIA VG ON VG.CODVENTA = V.CODVENTA AND VG.CODPRODUCTO = V.CODPRODUCTO " _
                    & "WHERE V.CODVENTA = " & codigo & " AND P.GARANTIA = 1 " _
                    & "UNION ALL " _
                    & "SELECT V.LINEANUMERO AS LINEA, V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA AS CANTIDAD, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, " _
                    & "V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " _
                    & "VE.CODMONEDA, P.CODIVA, I.COHEFICIENTE, V.CODSUCURSAL AS CODSUCURSAL, ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO, 0, '' " _
                    & "FROM VENTASDETALLE V " _
                    & "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " _
                    & "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " _
                    & "INNER JOIN VENTAS VE ON V.CODVENTA = VE.CODVENTA " _
                    & "INNER JOIN CLIENTES CL ON VE.CODCLIENTE = CL.CODCLIENTE " _
                    & "WHERE V.CODVENTA = " & codigo & " AND P.GARANTIA = 0 ORDER BY LINEA"
        End Select
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function
    Function DsRecorrerCuotas(ByVal codigo_venta As Long) As DataTable
        Dim dtCobranza As DataTable = New DataTable("COBRANZA")
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT F.CODVENTA, F.CODNUMEROCUOTA AS CUOTA, F.IMPORTECUOTA AS IMPORTE, F.FECHAVCTO AS VENCIMIENTO, F.FECGRA " _
             & "FROM FACTURACOBRAR F " _
             & "WHERE F.CODVENTA = " & codigo_venta & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCobranza)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCobranza
    End Function
End Class
