Imports System.Data.SqlClient

Partial Public Class SentEstadistico

    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE CODEMPRESA = " & codigo_empresa & "  "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function


    Public Function DsRecorrerCodigo_Sucursal(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND ACEPTADO = 0"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    Public Function DsRecorrerCodigo_SucursalDestino(ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, Optional ByVal conf As Byte = 0) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        If conf = 1 Then
            sql = "SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE CODEMPRESA = " & codigo_empresa & " AND SUCURSALDESTINO = " & codigo_sucursal & " AND ACEPTADO = 0 "
        Else
            sql = "SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE CODEMPRESA = " & codigo_empresa & " AND SUCURSALDESTINO = " & codigo_sucursal & " "
        End If

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT T.CODTRANSFERENCIA, T.CODMONEDA, T.CODCOMPROBANTE, T.CODSUCURSAL, T.SUCURSALDESTINO, " & _
        "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS FECHATRANSFERENCIA, T.COTIZACION1, T.COTIZACION2, " & _
        "T.NUMTRANSFERENCIA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
        "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
        "RTRIM(SU.NUMSUCURSAL) AS NUMSUCURSALDES, RTRIM(SU.DESSUCURSAL) AS DESSUCURSALDES, " & _
        "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
        "ISNULL(T.ASR,0) AS ASR, RTRIM(U.DESUSUARIO) AS USUARIO, ISNULL(RTRIM(T.OBSERVACION),'') AS OBSERVACION, " & _
        "T.ACEPTADO, RTRIM(ISNULL(T.NROLEVANTE,'')) AS NROLEVANTE, T.CODPROVEEDOR, P.NUMPROVEEDOR, P.APELLIDO " & _
        "FROM TRANFERENCIA T " & _
        "INNER JOIN MONEDA M " & _
        "ON T.CODMONEDA = M.CODMONEDA " & _
        "INNER JOIN SUCURSAL S " & _
        "ON T.CODSUCURSAL = S.CODSUCURSAL " & _
        "INNER JOIN SUCURSAL SU " & _
        "ON T.SUCURSALDESTINO = SU.CODSUCURSAL " & _
        "LEFT OUTER JOIN PROVEEDOR P ON P.CODPROVEEDOR = T.CODPROVEEDOR  " & _
        "INNER JOIN TIPOCOMPROBANTE TC " & _
        "ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
        "INNER JOIN USUARIO U " & _
        "ON T.CODUSUARIO = U.CODUSUARIO " & _
        "WHERE T.CODTRANSFERENCIA = " & codigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function


    Public Function DsRecorrerDetalle(ByVal codigo As Long, ByVal codSucursal As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        sql = ""
        sql = "SELECT TD.CODTRANSFERENCIA AS CODTRANSFERENCIA, TD.CODPRODUCTO AS CODPRODUCTO, TD.CANTIDADTRANFERENCIA AS CANTIDAD, " & _
                    "ISNULL(TD.COSTOPROMEDIO,0) AS COSTOPROMEDIO, TD.COSTOULTIMO AS COSTOULTIMO," & _
                    "RTRIM(P.CODIGOBARRA) AS CODIGO, TD.COSTOULTIMO * TD.CANTIDADTRANFERENCIA AS TOTAL, " & _
                    "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESCRIPCION, P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,   " + _
                    "isnull(CONVERT(VARCHAR(10), TD.fechavcto, 103), '') as VENCIMIENTO, ISNULL(TD.lote, '') as lote,  " + _
                    "ISNULL(PR.PRECIOVENTA, 0) AS PRECIOVENTA " & _
                    "FROM TRANSFERENCIASDETALLE TD INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO  " + _
                    "LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO AND CODSUCURSAL = " & codSucursal & " " & _
                    "WHERE TD.CODTRANSFERENCIA = " & codigo
        sql = sql & " ORDER BY TD.LINEANUMERO "

        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function

    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()

        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP " & _
        "FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "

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

    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Return dr("CANTIDAD")
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function ProductoSucursalVencimiento(ByVal codigoProducto As Long, ByVal codigoSucursal As Long, _
                                                ByVal lote As String, ByVal fecha As String) As Decimal
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSALVENCIMIENTO PS WHERE PS.CODPRODUCTO = " & codigoProducto & _
        " AND PS.CODSUCURSAL = " & codigoSucursal & " AND LOTE = @LOTE AND FECHAVCTO = @FECHAVCTO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@LOTE", If(lote, ""))
            cmd.Parameters.AddWithValue("@FECHAVCTO", If(fecha, ""))
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Return dr("CANTIDAD")
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw
        Finally
            cmd.Parameters.Clear()
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Insertar_Confirmacion_Obligado(ByVal CodTransferencia As Long, _
                                                   ByVal detalles As DataTable, _
                                                   ByVal sucursaldestino As Long, _
                                                   ByVal FechaTransferencia As String) As Long

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarConfirmacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim fecha As String = Now
        Try
            If fecha = "01/01/1900 00:00:00.000" Then
                fecha = funcion.ExecuteScalar("SELECT GETDATE()")
            End If
            sql = ""
            sql = "UPDATE TRANFERENCIA SET ACEPTADO = 1, FECHACONFIRMACION = '" & fecha & "', SISTEMA = 1 WHERE CODTRANSFERENCIA = " & CodTransferencia & _
            " INSERT TRANSFERENCIAINVENTARIO (CODTRANSFERENCIA) VALUES (" & CodTransferencia & ")"
            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return CodTransferencia
        Catch ex As Exception
            MsgBox(ex.ToString)

            Try
                myTrans.Rollback("InsertarConfirmacion")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function GenerarProductosEStadisticos(ByVal CondicionesCompras As String, ByVal CondicionesVentas As String, ByVal DesdeLaboratorio As String, ByVal _Cond As String) As DataTable
        Dim dtConsulta As New DataTable
        sql = ""
        sql = ""

        sql = "with tem as (SELECT PR.CODPRODUCTO, PR.CODIGOBARRA, PR.DESPRODUCTO, C.CODSUCURSAL, " & vbCrLf &
                        "SUM(CD.CANTIDADCOMPRA) AS CANTIDAD, 0 AS EXISTENCIA, /*0 AS EXISTENCIA_PSV,*/ PR.MANEJAVENC " & vbCrLf &
                        "FROM COMPRAS C " & vbCrLf &
                        "INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = C.CODCOMPRA " & vbCrLf &
                        "INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = CD.CODPRODUCTO " & vbCrLf &
                        "INNER JOIN PRODUCTOSUCURSAL PS ON CD.CODPRODUCTO = PS.CODPRODUCTO AND C.CODSUCURSAL = PS.CODSUCURSAL " & vbCrLf &
                        "LEFT OUTER JOIN LABORATORIO L ON L.CODLABORATORIO = PR.CODLABORATORIO " & vbCrLf &
                        "LEFT OUTER JOIN PROVEEDOR P ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf &
                        "WHERE C.CODEMPRESA = 1 AND PR.ESTADISTICO = 1 " & CondicionesCompras & " " & vbCrLf &
                        "GROUP BY PR.CODPRODUCTO, PR.CODIGOBARRA, PR.DESPRODUCTO, C.CODSUCURSAL, PR.MANEJAVENC " & vbCrLf &
                        "UNION ALL " & vbCrLf &
                        "SELECT PR.CODPRODUCTO, PR.CODIGOBARRA, PR.DESPRODUCTO, V.CODSUCURSAL, " & vbCrLf &
                        "SUM(VD.CANTIDADVENTA) AS CANTIDAD, 0 AS EXISTENCIA, /*0 AS EXISTENCIA_PSV,*/ PR.MANEJAVENC " & vbCrLf &
                        "FROM VENTAS V " & vbCrLf &
                        "INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA " & vbCrLf &
                        "INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = VD.CODPRODUCTO " & vbCrLf &
                        "INNER JOIN PRODUCTOSUCURSAL PS ON VD.CODPRODUCTO = PS.CODPRODUCTO AND V.CODSUCURSAL = PS.CODSUCURSAL " & vbCrLf &
                        "LEFT OUTER JOIN LABORATORIO L ON L.CODLABORATORIO = PR.CODLABORATORIO " & vbCrLf &
                        "LEFT OUTER JOIN PROVEEDOR P ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf &
                        "WHERE V.CODEMPRESA = 1 AND PR.ESTADISTICO = 1 " & CondicionesVentas & " " & vbCrLf &
                        "GROUP BY PR.CODPRODUCTO, PR.CODIGOBARRA, PR.DESPRODUCTO, V.CODSUCURSAL, PR.MANEJAVENC " & vbCrLf &
                        "UNION ALL " & vbCrLf &
                        "SELECT PR.CODPRODUCTO, PR.CODIGOBARRA, PR.DESPRODUCTO, PS.CODSUCURSAL, 0 AS CANTIDAD, ISNULL(PS.CANTIDAD,0) AS EXISTENCIA, " & vbCrLf &
                        "/*ISNULL(SUM(PSV.CANTIDAD),0) AS EXISTENCIA_PSV,*/ PR.MANEJAVENC " & vbCrLf &
                        "FROM PRODUCTOS PR INNER JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = PR.CODPRODUCTO " & vbCrLf &
                        "LEFT OUTER JOIN LABORATORIO L ON L.CODLABORATORIO = PR.CODLABORATORIO " & vbCrLf &
                        "LEFT OUTER JOIN PROVEEDOR P ON P.CODPROVEEDOR = PR.CODPROVEEDOR " & vbCrLf &
                        "/*LEFT OUTER JOIN PRODUCTOSUCURSALVENCIMIENTO PSV ON PSV.CODPRODUCTO = PR.CODPRODUCTO AND PSV.CODSUCURSAL = PS.CODSUCURSAL*/ " & vbCrLf &
                        "WHERE (P.CODEMPRESA = 1 OR P.CODPROVEEDOR IS NULL) AND PR.ESTADISTICO = 1 AND PS.CODSUCURSAL IN (1,2,3,4,5,6,7,8,9,10,13,19,20,31,32)" & _Cond & " " & vbCrLf &
                        "GROUP BY PR.CODPRODUCTO, PR.CODIGOBARRA, PR.DESPRODUCTO, PS.CODSUCURSAL, PS.CANTIDAD, PR.MANEJAVENC)  " & vbCrLf &
                        "SELECT CODPRODUCTO,max(rtrim(codigobarra)) as CODIGOBARRA, max(rtrim(desproducto)) as DESPRODUCTO, CODSUCURSAL,max(cantidad) as CANTIDAD, " & vbCrLf &
                        " max(existencia) as EXISTENCIA, max(manejavenc) as MANEJAVENC FROM TEM " & vbCrLf &
                        " GROUP BY  CODPRODUCTO,CODSUCURSAL  " & vbCrLf &
                        "ORDER BY DESPRODUCTO, CODIGOBARRA,CODPRODUCTO, CODSUCURSAL  "


        Try
            ser.Abrir(sqlc)
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtConsulta)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtConsulta
    End Function

End Class
