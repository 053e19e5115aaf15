Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Funcion
Imports BD
Imports SentDetallePc

Partial Public Class EntregaMercaderia

    Private Shared Function ValorSql(ByVal valor As String) As Object
        If String.IsNullOrWhiteSpace(valor) OrElse String.Equals(valor.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        Return valor
    End Function

#Region "GRABAR"

    Public Function insertarTransferencia(ByVal codtransferencia As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, _
     ByVal codigo_empresa As Long, ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, _
     ByVal codigo_comprobante As Integer, ByVal numero_transferencia As String, ByVal cotizacion1 As String, _
     ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal numeroRemision As String, ByVal codigoVenta As String, ByVal codigo_ip As String, ByVal codigo_sucursal As Integer) As Long


        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim numero As String
        Dim no_existe As Integer
        Dim actualizarinventariouno As String
        Dim inventarioinsertar As String
        costo_promedio = 0
        codtransferencia = max.MaximoMas1("CODTRANSFERENCIA", "TRANFERENCIA", cnn)
        fecha = CDate(Now)
        strFecha = CStr(fecha)
        '***************************** varibles para el detalle
        Dim cantidadAEntregar As Decimal
        Dim costoPromedio As Decimal
        Dim costoUltimo As Decimal
        '************************************
        If codtransferencia = 0 Then
            codtransferencia = 1
        End If

        Dim tran As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobantetransferencia")


        cmd.Connection = cnn
        cmd.Transaction = tran
        cmd.Parameters.AddWithValue("@numero_transferencia", If(numero_transferencia, ""))
        cmd.Parameters.AddWithValue("@codigo_ip", If(codigo_ip, ""))
        cmd.Parameters.AddWithValue("@numeroRemision", If(numeroRemision, ""))
        cmd.Parameters.AddWithValue("@cotizacion1", ValorSql(cotizacion1))
        cmd.Parameters.AddWithValue("@cotizacion2", ValorSql(cotizacion2))
        cmd.Parameters.AddWithValue("@ultimo", ValorSql(numero_transferencia))
        cmd.Parameters.AddWithValue("@codigoVenta", ValorSql(codigoVenta))

        Try
            sql = ""
            sql = "insert into TRANFERENCIA(CODTRANSFERENCIA, CODMONEDA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
            "CODSUCURSAL, SUCURSALDESTINO, " & vbCrLf & _
            "CODCOMPROBANTE, NUMTRANSFERENCIA, FECHATRANSFERENCIA, " & vbCrLf & _
            "COTIZACION1, COTIZACION2, FECGRA, CODCHOFER) " & vbCrLf & _
            " values (" & codtransferencia & ", " & codigo_moneda & ", " & codigo_usuario & ", " & vbCrLf & _
            codigo_empresa & ", " & sucursalorigen & ", " & sucursaldestino & ", " & vbCrLf & _
            codigo_comprobante & ", @numero_transferencia, convert(char(10),'" & strFecha & "', 103), " & vbCrLf & _
            "@cotizacion1, @cotizacion2, '" & strFecha & "', " & _
            "null )" & vbCrLf & _
            "update DETPC set ULTIMO =  @ultimo " & vbCrLf & _
            "where IP = @codigo_ip and CODEMPRESA = " & codigo_empresa & " " & vbCrLf & _
            "and CODSUCURSAL = " & codigo_sucursal & " and CODCOMPROBANTE = " & codigo_comprobante & "" & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To detalles.Rows.Count - 1
                If detalles.Rows(i)("Sucursal") <> sucursaldestino Then
                    If detalles.Rows(i)("CantidadEntregada") > 0 Then
                        cantidadAEntregar = detalles.Rows(i)("CantidadAEntregar")
                        costoPromedio = detalles.Rows(i)("CostoPromedio")
                        costoUltimo = detalles.Rows(i)("CostoUltimo")
                        sql = ""
                        sql = "insert into TRANSFERENCIASDETALLE(CODPRODUCTO, CODTRANSFERENCIA, CANTIDADTRANFERENCIA, " & vbCrLf & _
                            "COSTOPROMEDIO, COSTOULTIMO) " & vbCrLf & _
                            "values (" & detalles.Rows(i)("CODPRODUCTO") & ", " & codtransferencia & ", " & vbCrLf & _
                            "'" & Funcion.Cadenas.Reemplazar(cantidadAEntregar, ",", ".") & "', " & vbCrLf & _
                            "'" & Funcion.Cadenas.Reemplazar(costoPromedio, ",", ".") & "', " & vbCrLf & _
                            "'" & Funcion.Cadenas.Reemplazar(costoUltimo, ",", ".") & "') "
                        sql = sql & vbCrLf & "update VENTASENTREGA set CODTRANSFERENCIA = " & codtransferencia & " " & vbCrLf & _
                            "from VENTASENTREGA where CODPRODUCTO = " & detalles.Rows(i)("CODPRODUCTO") & " " & vbCrLf & _
                            "and NUMREMISION = @numeroRemision and CODVENTA = @codigoVenta " & vbCrLf
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    End If
                End If

            Next

            For i = 0 To detalles.Rows.Count - 1
                If detalles.Rows(i)("Sucursal") <> sucursaldestino Then
                    If detalles.Rows(i)("CantidadEntregada") > 0 Then
                        Dim fecha1 As Date
                        fecha1 = CDate(strFecha.Substring(0, 10))
                        sql = ""
                        'DESCONTAR DE PRODUCTOSUCURSAL
                        sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & sucursalorigen & " and codproducto = " & detalles.Rows(i)("Codproducto") & ""
                        cmd.CommandText = sql
                        dr = cmd.ExecuteReader
                        no_existe = 0
                        Try
                            dr.Read()
                            If dr("existe") = 0 Then
                                no_existe = 0
                            Else
                                no_existe = 1
                            End If
                        Catch
                        Finally
                            dr.Close()
                        End Try
                        numero = detalles.Rows(i)("CantidadEntregada")
                        numero = numero.Replace(".", "")
                        numero = numero.Replace(",", ".")
                        If no_existe = 0 Then
                            actualizarinventariouno = "-"
                            sql = ""
                            sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & vbCrLf & _
                                "VALUES (" & detalles.Rows(i)("Codproducto") & ", " & sucursalorigen & "," & vbCrLf & _
                                "" & numero & " *-1, 0,  '" & fecha1 & "', '" & strFecha & "')"

                        Else
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & numero & " " & _
                            "WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & ""
                        End If
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                        'SUMAR A INVENTARIO

                        sql = ""
                        sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & sucursaldestino & " and codproducto = " & detalles.Rows(i)("Codproducto") & ""
                        cmd.CommandText = sql
                        dr = cmd.ExecuteReader
                        no_existe = 0
                        Try
                            dr.Read()
                            If dr("existe") = 0 Then
                                no_existe = 0
                            Else
                                no_existe = 1
                            End If
                        Catch
                        Finally
                            dr.Close()
                        End Try
                        numero = detalles.Rows(i)("CantidadEntregada")
                        numero = numero.Replace(".", "")
                        numero = numero.Replace(",", ".")
                        If no_existe = 0 Then

                            sql = ""
                            sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & vbCrLf & _
                                "VALUES (" & detalles.Rows(i)("Codproducto") & ", " & sucursaldestino & "," & vbCrLf & _
                                "" & numero & " , 0, '" & fecha1 & "', '" & strFecha & "')"

                        Else
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & numero & " " & _
                            "WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & ""
                        End If
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                End If

            Next


            tran.Commit()
            insertarTransferencia = codtransferencia
        Catch ex As Exception
            Try
                tran.Rollback("Comprobantetransferencia")
            Catch ex1 As SqlException
                If Not tran.Connection Is Nothing Then
                    insertarTransferencia = 0
                End If
            End Try
            insertarTransferencia = 0
        Finally
            ser.Cerrar(cnn)
        End Try


    End Function


#End Region

#Region "ELIMINAR"


    Public Function Eliminar(ByVal CodVenta As String, ByVal CodProducto As String, ByVal TIPO As Integer, _
    ByVal codEmpresa As Long, ByVal eliminarorden As Long, ByVal codusuario As Long, Optional ByVal CodEntrega As Long = 0, _
     Optional ByVal numRemision As String = "", Optional ByVal CodSucursal As String = "") As Boolean
        cnn = ser.Abrir()
        Dim tran As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarEntrega")
        cmd.Connection = cnn
        cmd.Transaction = tran
        sql = ""
        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CodVenta", ValorSql(CodVenta))
            cmd.Parameters.AddWithValue("@CodProducto", ValorSql(CodProducto))
            Select Case TIPO
                Case 1
                    ' 1 SACAR EL SINGULAR OSEA BORRA EN VENTASENTREGA TODO CON ESTE CODVENTA Y LOS DEMAS DATOS IGUAL
                    sql = "DELETE FROM VENTASENTREGA " & _
                    " WHERE CODVENTA = @CodVenta AND CODEMPRESA = " & codEmpresa & ""
                Case 2
                    '2 ESTE ELIMINA POR CODVENTA Y CODPRODUCTO ES DECIR ELIMINARA EL PRODUCTO DE LAS VENTAS PARA ESTA ENTREGA
                    sql = " DELETE FROM VENTASENTREGA " & _
                            " WHERE CODVENTA = @CodVenta AND CODPRODUCTO = @CodProducto AND CODEMPRESA = " & codEmpresa & " "
                Case 3
                    sql = "DELETE FROM  VENTASENTREGA " & _
                    " WHERE CODENTREGA = " & CodEntrega & " AND CODVENTA = @CodVenta  AND CODPRODUCTO = @CodProducto AND CODEMPRESA = " & codEmpresa & " "

                Case 4
                    sql = "DELETE FROM  VENTASENTREGA " & _
                    " WHERE CODVENTA = @CodVenta  AND CODEMPRESA = " & codEmpresa & " AND NUMREMISION = @numRemision"
                    cmd.Parameters.AddWithValue("@numRemision", If(numRemision, ""))
            End Select

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            If eliminarorden = 1 Then
                sql = ""
                sql = "DELETE FROM  ORDENPREPARACION " & _
                " WHERE  CODVENTA = @CodVenta"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            cmd.Parameters.Clear()

            Select Case TIPO
                Case 1
                    Call auditoria.InsertarMovimiento("Eliminar Entrega", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, codEmpresa),
                    "CODVENTA N° : " & CodVenta & " ", numRemision, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 0, codEmpresa),
                    0, 0, Now.ToShortDateString, Now.ToShortDateString, "TODA ENTREGA", 0, CodVenta, 0, 0, 1, codusuario, codEmpresa, cmd)
                Case 2
                    Call auditoria.InsertarMovimiento("Eliminar Entrega", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, codEmpresa),
                    "CODVENTA N° : " & CodVenta & " ", numRemision, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 0, codEmpresa),
                    0, 0, Now.ToShortDateString, Now.ToShortDateString, "TODA ENTREGA DEL PRODUCTO: " & CodProducto & " ", 0, CodVenta, 0, 0, 1, codusuario, codEmpresa, cmd)
                Case 3
                    Call auditoria.InsertarMovimiento("Eliminar Entrega", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, codEmpresa),
                    "CODVENTA N° : " & CodVenta & " ", CodEntrega, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 0, codEmpresa),
                    0, 0, Now.ToShortDateString, Now.ToShortDateString, "ENTREGA DEL PRODUCTO: " & CodProducto & " ", 0, CodVenta, 0, 0, 1, codusuario, codEmpresa, cmd)
                Case 4
                    Call auditoria.InsertarMovimiento("Eliminar Entrega", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, codEmpresa),
                    "REMISION N° : " & numRemision & " ", numRemision, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 0, codEmpresa),
                    0, 0, Now.ToShortDateString, Now.ToShortDateString, "TODA REMISION", 0, CodVenta, 0, 0, 1, codusuario, codEmpresa, cmd)
            End Select

            tran.Commit()
            Eliminar = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                tran.Rollback("EliminarEntrega")
            Catch ex1 As SqlException
                If Not tran.Connection Is Nothing Then
                    Eliminar = False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    Public Function EliminarRemisión(ByVal TIPO As Integer, ByVal codEmpresa As Long, ByVal eliminarorden As Long, ByVal codusuario As Long,
    Optional ByVal numRemision As String = "", Optional ByVal CodSucursal As String = "", Optional ByVal CodComprobante As String = "",
    Optional ByVal fechaRemision As String = "", Optional ByVal CodVENTA As String = "") As Boolean

        cnn = ser.Abrir()
        Dim tran As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarRemision2")
        cmd.Connection = cnn
        cmd.Transaction = tran
        sql = ""
        Try

            sql = "DELETE FROM  VENTASENTREGA " &
            " WHERE CODEMPRESA = " & codEmpresa & " AND NUMREMISION = @numRemision AND CODSUCURSAL= @CodSucursal" &
    " AND CODSUCURSAL= @CodSucursal AND CODVENTA = @CodVenta AND FECHAENTREGA = @fechaRemision "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@numRemision", If(numRemision, ""))
            cmd.Parameters.AddWithValue("@fechaRemision", If(fechaRemision, ""))
            cmd.Parameters.AddWithValue("@CodSucursal", ValorSql(CodSucursal))
            cmd.Parameters.AddWithValue("@CodVenta", ValorSql(CodVENTA))


            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If eliminarorden = 1 Then
                sql = ""
                sql = "DELETE FROM  ORDENPREPARACION " &
               " WHERE  CODVENTA = @CodVenta"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            cmd.Parameters.Clear()


            If CodVENTA = "NULL" Then
                CodVENTA = 0
            End If
            Dim nombreComp = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComprobante, codEmpresa)
            Call auditoria.InsertarMovimiento("Eliminar Remision", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, codEmpresa),
                    nombreComp & " N° : " & numRemision & " ", numRemision, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 0, codEmpresa),
                    0, 0, fechaRemision, Now.ToShortDateString, "FECHAENTREGA " & fechaRemision, 0, CodVENTA, 0, 0, 1, codusuario, codEmpresa, cmd)


            tran.Commit()
            EliminarRemisión = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                tran.Rollback("EliminarRemision2")
            Catch ex1 As SqlException
                If Not tran.Connection Is Nothing Then
                    EliminarRemisión = False
                End If
            End Try
            EliminarRemisión = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region




    Public Function Modificar(ByVal cod_entrega As Long, ByVal detalles As DataTable) As Boolean
        Dim numero As String
        Dim codigo As String
        Dim CodEntrega As String
        Dim acum As Integer
        Dim am As Integer
        Dim codentregamer As Long
        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand


        Dim tran As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntragaMercaderia")

        cmd.Connection = cnn
        cmd.Transaction = tran
        Try
            fecha = Now
            strFecha = fecha.ToString(formato)

            For am = 0 To detalles.Rows.Count - 1
                codigo = detalles.Rows(am)("Codigo")
                CodEntrega = detalles.Rows(am)("CodEntrega")
                If CodEntrega = "0" Then
                    CodEntrega = max.MaximoMas1("CODENTREGA", "VENTASENTREGA", cnn)
                    For acum = 0 To detalles.Rows.Count - 1
                        numero = detalles.Rows(acum)("cantidad")
                        numero = numero.Replace(".", "")
                        numero = numero.Replace(",", ".")
                        sql = ""
                        sql = "INSERT INTO VENTASENTREGAS (CODPRODUCTO, CODENTREGA, CANTIDAD) " & _
                        "VALUES (" & detalles.Rows(acum)("Codproducto") & ", " & CodEntrega & ", " & _
                        "" & "" & numero & ") "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Next
                Else
                    'MODIFICAR EL DETALLE DE ENTREGAS
                    For acum = 0 To detalles.Rows.Count - 1
                        numero = detalles.Rows(acum)("CantidadEntregada")
                        numero = numero.Replace(".", "")
                        numero = numero.Replace(",", ".")

                        sql = ""
                        sql = "UPDATE VENTASENTREGA SET CANTIDAD = " & numero & " " & _
                        "WHERE CODENTREGA = " & CodEntrega & " AND CODPRODUCTO = " & detalles.Rows(acum)("Codproducto") & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Next
                End If
                tran.Commit()
                Modificar = True
                Exit For
            Next
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
