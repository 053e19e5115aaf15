Imports BD.ABD
Imports SentAuditoria.Auditoria
Imports Funcion.Funcion
Imports System.Data.SqlClient

Imports System.Globalization

Public Class ProduccionPollo

#Region "Variables Globales"

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria

#End Region

#Region "Variables"
    Dim ser As New BD.ABD
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter

    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtProduccionActual As New DataTable("PRODUCCCIONACTUAL")

#End Region

#Region "Eventos"

    Function DsRecorrerProduccionActual(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        Call ser.Abrir(sqlc)
        dtProduccionActual.Rows.Clear()

        sql = ""
        sql = " " &
                "/*LOTES VIGENTES CON STOCK DE POLLITOS*/ " &
                " SELECT P.CODPRODUCCION, P.NUMPRODUCCION, S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS SUCURSAL, " &
                " CONVERT(VARCHAR(10), P.FECHAINICIO, 103) AS FECHA, " &
                " P.FECHAINICIO AS FECHAORDEN, " &
                " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS PRODUCTO, " &
                " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS MONEDA, P.CANTIDADACTUAL AS CANTIDAD, " &
                " P.COSTOACTUAL AS COSTO, (P.CANTIDADACTUAL * P.COSTOACTUAL) AS COSTOTOTAL " &
                " FROM PRODUCCIONPOLLO P INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL " &
                " INNER JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE " &
                " INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " &
                " INNER JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA " &
                " WHERE P.FECHAFIN IS NULL " &
                " AND P.CODEMPRESA = " & codEmpresa & condiciones & " ORDER BY NUMPRODUCCION "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProduccionActual)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Call ser.Cerrar(sqlc)
        End Try
        Return dtProduccionActual
    End Function

    Function DsRecorrerProduccionFinalizada(ByVal codEmpresa As Long, ByVal CODPOLLO As Long, ByVal condiciones As String) As DataTable
        Call ser.Abrir(sqlc)
        dtProduccionActual.Rows.Clear()

        sql = ""
        sql = " " &
                "/*LOTES FINALES CON STOCK DE POLLITOS*/ " &
                " SELECT P.CODPRODUCCION, P.NUMPRODUCCION, S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS SUCURSAL, " &
                " CONVERT(VARCHAR(10), P.FECHAINICIO, 103) AS FECHAINICIO, " &
                " CONVERT(VARCHAR(10), P.FECHAFIN, 103) AS FECHAFIN, " &
                " P.FECHAINICIO AS FECHAORDEN, " &
                " PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS PRODUCTO, " &
                " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS MONEDA, P.CANTIDADTRANSFERIDA AS CANTIDAD, " &
                " P.COSTOACTUAL AS COSTO, ( " &
            " ISNULL((SELECT SUM(PD.CANTIDAD * PD.COSTO * PD.COTIZACION1) / P.COTIZACION1 " &
            " FROM PRODUCCIONPOLLODETALLE PD " &
            " WHERE PD.CODCOMPRA IS NOT NULL " &
            " AND PD.CODPRODUCCION = P.CODPRODUCCION), 0) " &
            " + " &
            " ISNULL((SELECT SUM(PD.CANTIDAD * PD.COSTO * PD.COTIZACION1) / P.COTIZACION1 " &
            " FROM PRODUCCIONPOLLODETALLE PD " &
            " WHERE PD.CODTRANSFERENCIA IS NOT NULL " &
            " AND PD.CODPRODUCTO <> " & CODPOLLO & " AND PD.CODPRODUCCION = P.CODPRODUCCION), 0) " &
            " - " &
            " ISNULL((SELECT SUM(PD.CANTIDAD * PD.COSTO * PD.COTIZACION1) / P.COTIZACION1 " &
            " FROM PRODUCCIONPOLLODETALLE PD " &
            " WHERE PD.CODAJUSTE IS NOT NULL " &
            " AND PD.CODPRODUCCION = P.CODPRODUCCION), 0) " &
            " ) AS COSTOTOTAL " &
                " " &
                " FROM PRODUCCIONPOLLO P INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO " &
                " INNER JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA " &
                " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL " &
                " INNER JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE " &
                " WHERE P.FECHAFIN IS NOT NULL " &
                " AND P.CODEMPRESA = " & codEmpresa & condiciones & " ORDER BY NUMPRODUCCION "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProduccionActual)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Call ser.Cerrar(sqlc)
        End Try
        Return dtProduccionActual
    End Function

    Function DsProduccionActual(ByVal codProduccion As Long) As DataTable
        Call ser.Abrir(sqlc)
        dtProduccionActual.Rows.Clear()

        sql = ""
        sql = " SELECT P.CANTIDADCOMPRADA, P.CANTIDADTRANSFERIDA, P.CANTIDADMUERTA, P.COSTOINICIAL " &
                " FROM PRODUCCIONPOLLO P " &
                " WHERE P.CODPRODUCCION = " & codProduccion
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProduccionActual)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Call ser.Cerrar(sqlc)
        End Try
        Return dtProduccionActual
    End Function

    Function DsProduccionActualDetalle(ByVal codProduccion As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As DataTable
        Call ser.Abrir(sqlc)
        dtProduccionActual.Rows.Clear()

        sql = ""
        sql = " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " &
                "CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " &
                " 'COMPRA DE POLLITOS' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMERO, " &
                " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " &
                " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " &
                " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " &
                " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " &
                " FROM PRODUCCIONPOLLODETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " &
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " &
                " INNER JOIN COMPRAS C ON PD.CODCOMPRA = C.CODCOMPRA " &
                " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " &
                " WHERE PD.CODPRODUCCION = " & codProduccion & " AND PD.CODPRODUCTO = " & CODPOLLITO &
                " UNION ALL " &
                " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " &
                "CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " &
                " 'GASTOS VARIOS' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMERO, " &
                " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " &
                " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " &
                " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " &
                " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " &
                " FROM PRODUCCIONPOLLODETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " &
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " &
                " INNER JOIN COMPRAS C ON PD.CODCOMPRA = C.CODCOMPRA " &
                " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " &
                " WHERE PD.CODPRODUCCION = " & codProduccion & " AND PD.CODPRODUCTO <> " & CODPOLLITO &
                " UNION ALL " &
                " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " &
                "CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " &
                " 'AJUSTE POR MORTANDAD' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(A.NUMAJUSTE) AS NUMERO, " &
                " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " &
                " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " &
                " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " &
                " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " &
                " FROM PRODUCCIONPOLLODETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " &
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " &
                " INNER JOIN AJUSTE A ON PD.CODAJUSTE = A.CODAJUSTE " &
                " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = A.CODCOMPROBANTE " &
                " WHERE PD.CODPRODUCCION = " & codProduccion &
                " UNION ALL " &
                " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " &
                "CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " &
                " 'ENVIO DE BALANCEADOS' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(TR.NUMTRANSFERENCIA) AS NUMERO, " &
                " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " &
                " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " &
                " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " &
                " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " &
                " FROM PRODUCCIONPOLLODETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " &
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " &
                " INNER JOIN TRANFERENCIA TR ON PD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA " &
                " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = TR.CODCOMPROBANTE " &
                " WHERE PD.CODPRODUCTO <> " & CODPOLLO & " AND PD.CODPRODUCCION = " & codProduccion &
                " UNION ALL " &
                " SELECT ISNULL(PD.CODCOMPRA, 0) AS CODCOMPRA, ISNULL(PD.CODTRANSFERENCIA, 0) AS CODTRANSFERENCIA, ISNULL(PD.CODAJUSTE, 0) AS CODAJUSTE, " &
                "CONVERT(VARCHAR(10), PD.FECHA, 103) AS FECHA, PD.FECHA AS FECHAORDEN, " &
                " 'ENVIO AL MATADERO' AS TIPO, RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(TR.NUMTRANSFERENCIA) AS NUMERO, " &
                " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " &
                " PD.CANTIDAD AS CANTIDAD, PD.COSTO AS COSTO, " &
                " (PD.CANTIDAD * PD.COSTO) AS COSTOTOTAL, " &
                " PD.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, PD.COTIZACION1, LINEANUMERO " &
                " FROM PRODUCCIONPOLLODETALLE PD INNER JOIN MONEDA M ON M.CODMONEDA = PD.CODMONEDA " &
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PD.CODPRODUCTO " &
                " INNER JOIN TRANFERENCIA TR ON PD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA " &
                " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = TR.CODCOMPROBANTE " &
                " WHERE PD.CODPRODUCTO = " & CODPOLLO & " AND PD.CODPRODUCCION = " & codProduccion & " ORDER BY FECHAORDEN, LINEANUMERO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProduccionActual)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Call ser.Cerrar(sqlc)
        End Try
        Return dtProduccionActual
    End Function

    Function Eliminar(ByVal codProduccion As Long, ByVal numProduccion As String, ByVal codSucursal As Long,
                      ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim dtDetalle As New DataTable

            'veo si hay ajustes en la produccion
            sql = ""
            sql = "SELECT CODAJUSTE, CODPRODUCTO, CANTIDAD FROM PRODUCCIONPOLLODETALLE WHERE CODAJUSTE IS NOT NULL AND CODPRODUCCION = " & codProduccion
            dtDetalle.Clear()
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
            If dtDetalle.Rows.Count > 0 Then
                If Not EliminarAjustes(codProduccion, codSucursal, dtDetalle) Then
                    myTrans.Rollback("EliminarProduccion")
                    Call ser.Cerrar(sqlc)
                    Return False
                End If
            End If

            'veo si hubo envio de balanceados a pollo
            sql = ""
            sql = "SELECT CODTRANSFERENCIA, CODPRODUCTO, CANTIDAD FROM PRODUCCIONPOLLODETALLE WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO = " & CODPOLLO & " AND CODPRODUCCION = " & codProduccion
            dtDetalle.Clear()
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
            If dtDetalle.Rows.Count > 0 Then
                Dim destinos As New System.Collections.Generic.List(Of Long)
                For Each fila As DataRow In dtDetalle.Rows
                    Dim codSucursalDestino As Long = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", fila.Item("CODTRANSFERENCIA"), codEmpresa)
                    destinos.Add(codSucursalDestino)
                Next
                For i As Integer = 0 To dtDetalle.Rows.Count - 1
                    Dim dtFila As DataTable = dtDetalle.Clone()
                    dtFila.ImportRow(dtDetalle.Rows(i))
                    If Not EliminarTransferencias(codProduccion, codSucursal, destinos(i), dtFila, CODPOLLITO) Then
                        myTrans.Rollback("EliminarProduccion")
                        Call ser.Cerrar(sqlc)
                        Return False
                    End If
                Next
            End If

            'veo si hubo envio de balanceados a otras sucursales
            sql = ""
            sql = "SELECT CODTRANSFERENCIA, CODPRODUCTO, CANTIDAD FROM PRODUCCIONPOLLODETALLE WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO <> " & CODPOLLO & " AND CODPRODUCCION = " & codProduccion
            dtDetalle.Clear()
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
            If dtDetalle.Rows.Count > 0 Then
                For i As Integer = 0 To dtDetalle.Rows.Count - 1
                    Dim dtFila As DataTable = dtDetalle.Clone()
                    dtFila.ImportRow(dtDetalle.Rows(i))
                    Dim codSucursalDestino As Long = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", dtDetalle.Rows(i).Item("CODTRANSFERENCIA"), codEmpresa)
                    If Not ActualizarTransferencias(codSucursalDestino, dtFila) Then
                        myTrans.Rollback("EliminarProduccion")
                        Call ser.Cerrar(sqlc)
                        Return False
                    End If
                Next
            End If

            'elimino todo el detalle de la produccion
            sql = ""
            sql = "DELETE FROM PRODUCCIONPOLLODETALLE WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'borro la produccion
            sql = ""
            sql = "DELETE FROM PRODUCCIONPOLLO WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, CByte(SiNo.No),
                                    CByte(SiNo.No), CByte(SiNo.Si), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarProduccion")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    Function EliminarGasto(ByVal codProduccion As Long, ByVal codCompra As Long, ByVal numProduccion As String, ByVal codSucursal As Long,
                           ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            'actualizo el costo actual del lote

            sql = ""
            sql = "UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - (SELECT (CANTIDAD * COSTO / CANTIDADFECHA) FROM " _
                & "PRODUCCIONPOLLODETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODCOMPRA = " & codCompra & ")" _
                & "WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'actualizo el costo promedio empresarial de pollitos en sucursal

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - (SELECT (CANTIDAD * COSTO / CANTIDADFECHA) FROM " _
                & "PRODUCCIONPOLLODETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODCOMPRA = " & codCompra & ")" _
                & "WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & codSucursal
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONPOLLODETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODCOMPRA = " _
                & codCompra
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, CByte(SiNo.No),
                                    CByte(SiNo.No), CByte(SiNo.Si), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    Function EliminarMortandad(ByVal codProduccion As Long, ByVal codAjuste As Long, ByVal cantidad As String, ByVal numProduccion As String, ByVal codSucursal As Long,
                               ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")
            cantidad = Decimal.Parse(cantidad, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " _
                & CODPOLLITO & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCCIONPOLLO SET CANTIDADMUERTA = CANTIDADMUERTA - " & cantidad & ", CANTIDADACTUAL = CANTIDADACTUAL + " _
                  & cantidad & "  WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & codAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM AJUSTE WHERE CODAJUSTE = " & codAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONPOLLODETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODAJUSTE = " _
                & codAjuste
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, CByte(SiNo.No),
                                    CByte(SiNo.No), CByte(SiNo.Si), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    Function EliminarEnvioBalanceado(ByVal codProduccion As Long, ByVal codTransferencia As Long, ByVal numProduccion As String, ByVal codSucursal As Long,
                                     ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - (SELECT (CANTIDAD * COSTO / CANTIDADFECHA) FROM " _
                & "PRODUCCIONPOLLODETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " & codTransferencia & ")" _
                & "WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'actualizo el costo promedio empresarial de pollitos en sucursal

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - (SELECT (CANTIDAD * COSTO / CANTIDADFECHA) FROM " _
                & "PRODUCCIONPOLLODETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " & codTransferencia & ")" _
                & "WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & codSucursal
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONPOLLODETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " _
                & codTransferencia
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, CByte(SiNo.No),
                                    CByte(SiNo.No), CByte(SiNo.Si), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    Function EliminarEnvioMatadero(ByVal codProduccion As Long, ByVal codTransferencia As Long, ByVal cantidad As String, ByVal numProduccion As String,
                                   ByVal codSucursal As Long, ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                   ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLinea")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")
            cantidad = Decimal.Parse(cantidad, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & codSucursal _
                & " AND CODPRODUCTO = " & CODPOLLO & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'obtengo la sucursal de destino
            Dim codSucursalDestino As Long = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA",
                                                                   codTransferencia, codEmpresa)
            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " & codSucursalDestino _
                & " AND CODPRODUCTO = " & CODPOLLO & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'actualizo el costo promedio de pollo puesto a pie en destino
            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = 0 WHERE CODSUCURSAL = " & codSucursalDestino _
                & " AND CODPRODUCTO = " & CODPOLLO & " AND CANTIDAD = 0 "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA - " & cantidad _
                & " WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codTransferencia & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codTransferencia & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONPOLLODETALLE WHERE CODPRODUCCION = " & codProduccion & " AND CODTRANSFERENCIA = " _
                & codTransferencia

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, CByte(SiNo.No),
                                    CByte(SiNo.No), CByte(SiNo.Si), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarLinea")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    Function Procesar(ByVal codProduccion As Long, ByVal numProduccion As String, ByVal CODPOLLO As Long, ByVal CODPOLLITO As Long, ByVal cantidad As String,
                      ByVal costoActual As String, ByVal fecha As String, ByVal codSucursal As Long, ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ProcesarProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")
            cantidad = Decimal.Parse(cantidad, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)

            costoActual = costoActual.Replace(".", "")
            costoActual = costoActual.Replace(",", ".")
            costoActual = Decimal.Parse(costoActual, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)

            sql = ""
            sql = " UPDATE PRODUCCIONPOLLO SET CANTIDADACTUAL = CANTIDADACTUAL - " & cantidad & "       WHERE CODPRODUCCION = " & codProduccion
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If Not fecha.Equals("") Then
                sql = ""
                sql = " UPDATE PRODUCCIONPOLLO SET FECHAFIN = @FECHAFIN       WHERE CODPRODUCCION = " & codProduccion
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHAFIN", fecha)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            End If

            sql = ""
            sql = " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & "       WHERE CODPRODUCTO = " & CODPOLLITO & "       AND CODSUCURSAL = " & codSucursal
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = " IF EXISTS(SELECT CANTIDAD       " _
                                    & " FROM PRODUCTOSUCURSAL       " _
                                    & " WHERE CODPRODUCTO = " & CODPOLLO & "       " _
                                    & " AND CODSUCURSAL = " & codSucursal & ")       " _
                                    & " BEGIN            " _
                                        & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & ",            " _
                                               & " COSTOPPALCIERRE = " & costoActual & "           WHERE CODPRODUCTO = " & CODPOLLO & "           " _
                                               & "AND CODSUCURSAL = " & codSucursal & "       " _
                                    & " END        " _
                                    & " ELSE        " _
                                    & " BEGIN            " _
                                       & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, COSTOPPALCIERRE, FECGRA )           " _
                                              & "VALUES(" & CODPOLLO & ", " & codSucursal & ", " & cantidad & ", 0, " & costoActual & ", GETDATE())        " _
                                    & " END "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, CByte(SiNo.No),
                                    CByte(SiNo.Si), CByte(SiNo.No), codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ProcesarProduccion")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

    Function EliminarAjustes(ByVal codigoProduccion As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable) As Boolean
        Try
            Dim cantidad As String
            Dim codAjuste As Long
            For i As Long = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " &
                    codigoSucursal & " AND CODPRODUCTO = " & detalles.Rows(i).Item("CODPRODUCTO") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                codAjuste = detalles.Rows(i).Item("CODAJUSTE")

                sql = ""
                sql = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & codAjuste & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "DELETE FROM AJUSTE WHERE CODAJUSTE = " & codAjuste & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        Finally

        End Try
    End Function

    Function EliminarTransferencias(ByVal codigoProduccion As Long, ByVal sucursalOrigen As Long, ByVal sucursalDestino As Long,
                                    ByVal detalles As DataTable, ByVal CODPOLLITO As Long) As Boolean

        Try
            Dim cantidad As String
            Dim codTransferencia As Long

            For i As Integer = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " &
                    sucursalOrigen & " AND CODPRODUCTO = " & CODPOLLITO & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " &
                    sucursalDestino & " AND CODPRODUCTO = " & detalles.Rows(i).Item("CODPRODUCTO") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                codTransferencia = detalles.Rows(i).Item("CODTRANSFERENCIA")

                sql = ""
                sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codTransferencia & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codTransferencia & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        Finally
        End Try
    End Function

    Function ActualizarTransferencias(ByVal sucursalDestino As Long, ByVal detalles As DataTable) As Boolean
        Try
            Dim cantidad As String

            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " &
                    sucursalDestino & " AND CODPRODUCTO = " & detalles.Rows(i).Item("CODPRODUCTO") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        Finally
        End Try
    End Function

    Function ReestablecerProduccion(ByVal codProduccion As Long, ByVal numProduccion As String, ByVal codSucursal As Long,
                                    ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal cantidad As String) As Boolean
        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ReestablecerProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cantidad = Decimal.Parse(cantidad, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)

            sql = ""
            sql = "UPDATE PRODUCCIONPOLLO SET FECHAFIN = NULL WHERE CODPRODUCCION = " & codProduccion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCCIONPOLLO SET CANTIDADACTUAL = " & cantidad & " WHERE CODPRODUCCION = " & codProduccion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODPRODUCTO = " & CODPOLLO &
                  " AND CODSUCURSAL = " & codSucursal & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODPRODUCTO = " & CODPOLLITO &
                  " AND CODSUCURSAL = " & codSucursal & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Producción actual de Pollos", "Producción Nº " & numProduccion, sucursal, CByte(SiNo.No),
                                    CByte(SiNo.No), CByte(SiNo.Si), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ReestablecerProduccion")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function

#End Region

End Class
