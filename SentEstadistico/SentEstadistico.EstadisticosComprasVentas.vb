Imports System.Data.SqlClient
Imports BD
Imports Funcion
Imports SentAuditoria
Partial Public Class SentEstadistico
#Region "GENERA ESTADISTICO COMPRAS VENTAS "

    Public Function GeneraEstadisticosComprasVentas(ByVal FechaDesde As String, ByVal FechaHasta As String, ByVal CondicionesCompras As String, ByVal CondicionesVentas As String, ByVal DesdeLaboratorio As String, ByVal HastaLaboratorio As String, ByVal _Cond As String, ByVal Proveedor As String, ByVal tipoproveedor As String, ByVal codempresa As String, ByVal codsucursal As String, ByVal CODusuario As String, ByVal ip As String, ByVal tipocomprobante As String, ByVal dtestadistico As DataTable, ByVal codproveedor As Long) As String
        Dim FechaGrabar As String = Date.Today.ToString("d")
        '**************ACTUALIZA TABLA ESTADISTICO *****************
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "GenerarEstadistico")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codEstadistico As Long
            Dim num_comprobante As String
            Dim i, val As Integer
            sql = ""
            sql = "DECLARE @EXISTE INTEGER, " & vbCrLf & _
                    "@CONDICION INTEGER, " & vbCrLf & _
                    "@NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                    "@NUMORDEN INTEGER, " & vbCrLf & _
                    "@CODIGO AS NUMERIC(18) " & vbCrLf & _
                    "SET @CODIGO = (SELECT ISNULL(MAX(CODESTADISTICO), 0) + 1 FROM ESTADISTICO WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
                    "SET @CONDICION = 10 " & vbCrLf & _
                    "SET @NUMORDEN = (SELECT ISNULL(MAX(D.ULTIMO)+1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                    "WHERE D.CODEMPRESA = @CODEMPRESA " & vbCrLf & _
                    "AND D.CODSUCURSAL = 13 " & " /* @CODSUCURSAL */ " & vbCrLf & _
                    "AND D.IP = @IP " & vbCrLf & _
                    "AND D.CODCOMPROBANTE = @TIPOCOMPROBANTE) " & vbCrLf & _
                    "WHILE @CONDICION = 10 " & vbCrLf & _
                "	BEGIN " & _
                "		SELECT @EXISTE=ISNULL(MAX(CODESTADISTICO),0) FROM ESTADISTICO " & vbCrLf & _
                "       WHERE NUMESTADISTICO = @NUMORDEN AND CODCOMPROBANTE = @TIPOCOMPROBANTE AND CODSUCURSAL = 13 /* @CODSUCURSAL */ " & vbCrLf & _
                "		IF @EXISTE = 0 " & vbCrLf & _
                "			BEGIN " & vbCrLf & _
                "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf & _
                "				SET @CONDICION=20 " & vbCrLf & _
                "			END " & vbCrLf & _
                "		ELSE " & vbCrLf & _
                "			BEGIN " & vbCrLf & _
                "				SET @NUMORDEN=@NUMORDEN + 1 " & vbCrLf & _
                "			END " & vbCrLf & _
                "		END " & vbCrLf & _
                "INSERT INTO ESTADISTICO(CODESTADISTICO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
                "NUMESTADISTICO, FECHAESTADISTICO, FECHAINICIO,FECHAFIN,TIPOPROVEEDOR, " & vbCrLf & _
                "FECGRA,CODCOMPROBANTE,CODPROVEEDOR) " & vbCrLf & _
                "VALUES (@CODIGO,@CODUSUARIO, @CODEMPRESA, " & vbCrLf & _
                "@CODSUCURSAL, @NUMEROCOMPROBANTE, @FECHAGRABAR, @FECHADESDE , @FECHAHASTA, @TIPOPROVEEDOR, " & vbCrLf & _
                "GETDATE(),@TIPOCOMPROBANTE, " & codproveedor & " ) " & vbCrLf & _
                "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
                "WHERE IP = @IP AND CODEMPRESA = @CODEMPRESA " & vbCrLf & _
                "AND CODSUCURSAL = 13 /* @CODSUCURSAL */ AND CODCOMPROBANTE = @TIPOCOMPROBANTE " & vbCrLf & _
                "SELECT @CODIGO AS CODESTADISTICO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODEMPRESA", If(codempresa, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", If(codsucursal, ""))
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            cmd.Parameters.AddWithValue("@TIPOCOMPROBANTE", If(tipocomprobante, ""))
            cmd.Parameters.AddWithValue("@CODUSUARIO", If(CODusuario, ""))
            cmd.Parameters.AddWithValue("@FECHAGRABAR", If(FechaGrabar, ""))
            cmd.Parameters.AddWithValue("@FECHADESDE", If(FechaDesde, ""))
            cmd.Parameters.AddWithValue("@FECHAHASTA", If(FechaHasta, ""))
            cmd.Parameters.AddWithValue("@TIPOPROVEEDOR", If(tipoproveedor, ""))
            cmd.CommandText() = sql
            dr = cmd.ExecuteReader
            While dr.Read
                codEstadistico = dr.Item("CODESTADISTICO")
                num_comprobante = dr.Item("NUMERO")
            End While
            dr.Close()
            For i = 0 To dtestadistico.Rows.Count - 1
                cantidad = dtestadistico.Rows.Item(i).Item("CANTIDAD")
                existencia = dtestadistico.Rows.Item(i).Item("EXISTENCIA")
                sql = ""
                Select Case dtestadistico.Rows.Item(i).Item("CODSUCURSAL")
                    Case 13
                        sql = " INSERT INTO ESTADISTICODETALLES (CODESTADISTICO, CODPRODUCTO, CODSUCURSAL, " & _
                              " CANTCOMPRAS, CANTVENTAS, CANTSTOCK, LINEANUMERO) " & _
                              " VALUES (" & CStr(codEstadistico) & ", " & dtestadistico.Rows.Item(i).Item("CODPRODUCTO") & ", " & _
                              " " & dtestadistico.Rows.Item(i).Item("CODSUCURSAL") & ", " & cantidad & ", NULL, " & _
                              existencia & ", " & i & ") "
                    Case Else
                        sql = " INSERT INTO ESTADISTICODETALLES(CODESTADISTICO,CODPRODUCTO,CODSUCURSAL, " & _
                              " CANTCOMPRAS,CANTVENTAS,CANTSTOCK, LINEANUMERO) " & _
                              " VALUES (" & CStr(codEstadistico) & ", " & dtestadistico.Rows.Item(i).Item("CODPRODUCTO") & ", " & _
                              " " & dtestadistico.Rows.Item(i).Item("CODSUCURSAL") & ", " & _
                              " NULL, " & cantidad & ", " & existencia & ", " & i & ") "
                End Select
                cmd.CommandText() = sql
                cmd.ExecuteNonQuery()
            Next
            myTrans.Commit()
            Return num_comprobante
        Catch ex As System.Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("GenerarEstadistico")
            Catch exRollback As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return ""
                End If
            End Try
            Return ""
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function RevertirEstadisticosComprasVentas(ByVal codestadistico As String, ByVal FechaDesde As String, ByVal FechaHasta As String, ByVal CondicionesCompras As String, ByVal CondicionesVentas As String, ByVal DesdeLaboratorio As String, ByVal HastaLaboratorio As String, ByVal _Cond As String, ByVal Proveedor As String, ByVal tipoproveedor As String, ByVal codempresa As String, ByVal codsucursal As String, ByVal CODusuario As String, ByVal ip As String, ByVal tipocomprobante As String, ByVal dtestadistico As DataTable, ByVal codproveedor As Long) As String
        Dim FechaGrabar As String = Date.Today.ToString("d")
        '**************ACTUALIZA TABLA ESTADISTICO *****************
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarEstadistico")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim num_comprobante As String = codestadistico
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODESTADISTICO", If(codestadistico, ""))
            sql = ""
            sql = "DELETE ESTADISTICODETALLES WHERE CODESTADISTICO = @CODESTADISTICO"
            cmd.CommandText() = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE ESTADISTICO WHERE CODESTADISTICO = @CODESTADISTICO"
            cmd.CommandText() = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return num_comprobante
        Catch ex As System.Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarEstadistico")
            Catch exRollback As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return ""
                End If
            End Try
            Return ""
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function DsConciliar(ByVal condicionCCR As String, ByVal codempresa As Long) As DataTable
        dtCodigo = New DataTable
        dtCodigo.Rows.Clear()
        Dim aBD As New BD.ABD
        cnn = aBD.Abrir()
        sql = ""
        sql = "SELECT CODESTADISTICO, CODIGOBARRA, DESPRODUCTO, " & vbCrLf & _
               " CODPRODUCTO,  'FALSE' as CONFIRMADO, TOTALPEDIDO,  " & vbCrLf & _
               "isnull([1],0)[1], " & vbCrLf & _
               "isnull([2],0)[2], " & vbCrLf & _
               "isnull([3],0)[3], " & vbCrLf & _
               "isnull([4],0)[4], " & vbCrLf & _
               "isnull([5],0)[5], " & vbCrLf & _
               "isnull([6],0)[6], " & vbCrLf & _
               "isnull([7],0)[7], " & vbCrLf & _
               "isnull([8],0)[8]," & vbCrLf & _
               "isnull([9],0)[9]," & vbCrLf & _
               "isnull([10],0)[10]," & vbCrLf & _
               "isnull([31],0)[31]," & vbCrLf & _
               "isnull([32],0)[32], " & vbCrLf & _
               "isnull([34],0)[34], " & vbCrLf & _
               "isnull([13],0)[13] " & vbCrLf & _
               "FROM " & vbCrLf & _
               "(" & vbCrLf & _
                " Select " & vbCrLf & _
                "		ED.CODESTADISTICO AS CODESTADISTICO, ISNULL(ED.TOTALPEDIDO,0) AS TOTALPEDIDO, " & vbCrLf & _
                "       ED.CODPRODUCTO AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf & _
                "       CODSUCURSAL, " & vbCrLf & _
                "        convert(decimal(10, 0), CANTVENTAS) as CANTVENTAS " & vbCrLf & _
                " From " & vbCrLf & _
                "        ESTADISTICODETALLES ED " & condicionCCR & " AND CODSUCURSAL not in(13,19,20)) AS TablaDatos " & vbCrLf & _
                "PIVOT " & vbCrLf & _
                "( " & vbCrLf & _
                "--sumamos el valor a mostrar" & vbCrLf & _
                "sum(CANTVENTAS) " & vbCrLf & _
                "FOR CODSUCURSAL IN ([1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[31],[32],[34],[13]) " & vbCrLf & _
                ") AS PivotTable ORDER BY DESPRODUCTO; "
        Try
            cmd = New SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As System.Exception
            MsgBox(ex.ToString)
        Finally
            aBD.Cerrar(cnn)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDetalleTransferenciaCon(ByVal codigo_confirmacion As Long) As DataTable
        cnn = ser.Abrir()
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(CH.NUMCHEQUE) AS NUMCHEQUE, " & _
            "CH.CODBANCO AS CODBANCO, " & _
            "RTRIM(B.DESBANCO) AS DESBANCO, " & _
            "RTRIM(CH.LIBRADOR) AS LIBRADOR, " & _
            "CONVERT(VARCHAR(10),CH.FECHAVCTO,103) AS FECHAVCTO, " & _
            "CH.IMPORTE AS IMPORTE, " & _
            "RTRIM(M.NUMMONEDA) AS NUMMONEDA," & _
            "RTRIM(M.DESMONEDA) AS DESMONEDA," & _
            "CH.CODMONEDA AS CODMONEDA, " & _
            "RTRIM(CH.TABLA) AS TIPO, " & _
             "  CH.CODCOBRADOR AS CODCOBRADOR, " & _
            "CO.NUMCOBRADOR AS NUMCOBRADOR, " & _
            "RTRIM(CO.DESCOBRADOR) AS DESCOBRADOR, " & _
            "CH.OBS AS OBS, " & _
            "'TRUE' AS CONFIRMADO " & _
            "FROM TRANSFERENCIACHEQUEDETALLE CH  INNER JOIN BANCO B ON CH.CODBANCO = B.CODBANCO " & _
            "INNER JOIN MONEDA M ON M.CODMONEDA = CH.CODMONEDA " & _
            "INNER JOIN COBRADOR CO ON CO.CODCOBRADOR = CH.CODCOBRADOR " & _
            "WHERE CODTRANSFERENCIA = " & codigo_confirmacion & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)

        Catch ex As System.Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtDetalle
    End Function

    Public Function DsRecorrerDetalleConfirmacionModificar(ByVal codigo_confirmacion As Long, ByVal codempresa As String, ByVal condicion As String) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(CH.NUMCHEQUE) AS NUMCHEQUE, " & _
            "CH.CODBANCO AS CODBANCO, " & _
            "RTRIM(B.DESBANCO) AS DESBANCO, " & _
            "RTRIM(CH.LIBRADOR) AS LIBRADOR, " & _
            "CONVERT(VARCHAR(10),CH.FECHAVCTO,103) AS FECHAVCTO, " & _
            "CH.IMPORTE AS IMPORTE, " & _
            "RTRIM(M.NUMMONEDA) AS NUMMONEDA," & _
            "RTRIM(M.DESMONEDA) AS DESMONEDA," & _
            "CH.CODMONEDA AS CODMONEDA, " & _
            "RTRIM(CH.TABLA) AS TIPO, " & _
             "  CH.CODCOBRADOR AS CODCOBRADOR, " & _
            "CO.NUMCOBRADOR AS NUMCOBRADOR, " & _
            "RTRIM(CO.DESCOBRADOR) AS DESCOBRADOR, " & _
            "CH.OBS AS OBS, " & _
            "'TRUE' AS CONFIRMADO " & _
            "FROM CONFIRMARCHEQUEDETALLE CH  INNER JOIN BANCO B ON CH.CODBANCO = B.CODBANCO " & _
            "INNER JOIN MONEDA M ON M.CODMONEDA = CH.CODMONEDA " & _
            "INNER JOIN COBRADOR CO ON CO.CODCOBRADOR = CH.CODCOBRADOR " & _
            "INNER JOIN CONFIRMARCHEQUE CCH ON CCH.CODCONFIRMACION = CH.CODCONFIRMACION " & _
            "WHERE CH.CODCONFIRMACION = " & codigo_confirmacion & " " & condicion & " "
        Try
            cmd.CommandText() = sql
            cmd.Connection() = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)

        Catch ex As System.Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    Public Function DsRecorrerDetalleEstadistico(ByVal codigo_estadistico As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT CODESTADISTICO, CODIGOBARRA, DESPRODUCTO, " & vbCrLf & _
                "CODPRODUCTO,  isnull(ESTADOPEDIDO,0) as CONFIRMADO, TOTALPEDIDO, " & vbCrLf & _
                "isnull([1],0)[1], " & vbCrLf & _
                "isnull([2],0)[2], " & vbCrLf & _
                "isnull([3],0)[3], " & vbCrLf & _
                "isnull([4],0)[4], " & vbCrLf & _
                "isnull([5],0)[5], " & vbCrLf & _
                "isnull([6],0)[6], " & vbCrLf & _
                "isnull([7],0)[7], " & vbCrLf & _
                "isnull([8],0)[8], " & vbCrLf & _
                "isnull([9],0)[9], " & vbCrLf & _
                "isnull([10],0)[10]," & vbCrLf & _
                "isnull([31],0)[31]," & vbCrLf & _
                "isnull([32],0)[32], " & vbCrLf & _
                "isnull([13],0)[13] " & vbCrLf & _
                "FROM " & vbCrLf & _
                "( " & vbCrLf & _
                " Select " & vbCrLf & _
                "   	ED.CODESTADISTICO AS CODESTADISTICO, ISNULL(ED.TOTALPEDIDO,0) AS TOTALPEDIDO, " & vbCrLf & _
                "       ED.CODPRODUCTO AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf & _
                "       CODSUCURSAL, ED.ESTADOPEDIDO," & vbCrLf & _
                "      CONVERT(decimal(10, 2), CANTPEDIDO) as CANTVENTAS " & vbCrLf & _
                " From" & vbCrLf & _
                "        ESTADISTICODETALLES ED INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = ED.CODPRODUCTO WHERE CODESTADISTICO = " & codigo_estadistico & "  AND CODSUCURSAL not in(19,20)) AS TablaDatos " & vbCrLf & _
                "PIVOT " & vbCrLf & _
                "( " & vbCrLf & _
                "   --sumamos el valor a mostrar" & vbCrLf & _
                "   sum(CANTVENTAS)" & vbCrLf & _
                "   FOR CODSUCURSAL IN ([1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[31],[32],[13]) " & vbCrLf & _
                ") AS PivotTable  ORDER BY DESPRODUCTO; "
        Try
            cmd.CommandText() = sql
            cmd.Connection() = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As System.Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
#End Region

End Class
