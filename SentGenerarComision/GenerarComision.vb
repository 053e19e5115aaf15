''' <summary>
''' Stores salesperson commissions in SQL Server as a header row in COMISION and one linked sale or
''' return per row in COMISIONDETALLE, and reads back the sales and return figures used to work them
''' out. Insertar, Modificar and Eliminar each run inside a named transaction on the shared
''' connection sqlc and command cmd, and hand cmd to the audit call before committing. The two table
''' queries refill class-level DataTables, and the three reader methods open a connection through
''' ser.Abrir and return a live reader that the caller must consume and close. Every call on one
''' instance reuses the fields sql, cmd, dr and da, so calls on the same instance must not overlap.
''' </summary>
Public Class GenerarComision

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Connection for the write methods and the two table queries. Each method passes it to
    ''' ser.Abrir before use and ser.Cerrar afterwards, and BeginTransaction needs it open at that
    ''' point.
    ''' </summary>
    Dim sqlc As New SqlClient.SqlConnection
    ''' <summary>
    ''' Shared command. The reader methods replace it with a new command bound to cnn, so each write
    ''' method sets Connection and Transaction again before running it.
    ''' </summary>
    Dim cmd As New SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Connection returned by ser.Abrir() for the reader methods. It is left open here because the
    ''' returned SqlDataReader can only read while its connection is open.
    ''' </summary>
    Dim cnn As SqlClient.SqlConnection
    Dim cnn2 As SqlClient.SqlConnection
    ''' <summary>
    ''' Cached result tables. The same instances are cleared and returned on each call, so a table a
    ''' caller still holds changes on the next query.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter

    ''' <summary>
    ''' Replaces Nothing with an empty string. In ADO.NET a parameter whose value is Nothing is not
    ''' sent, and the statement then fails for a missing parameter. Every value is sent as text, so
    ''' SQL Server converts totals and dates to the column types and needs them in a form it
    ''' accepts.
    ''' </summary>
    Private Sub AgregarParametro(ByVal comando As SqlClient.SqlCommand, ByVal nombre As String, ByVal valor As String)
        comando.Parameters.AddWithValue(nombre, If(valor, ""))
    End Sub

    ''' <summary>
    ''' Returns True only when the header, every detail row and the audit call all succeed and the
    ''' commit goes through. Any exception rolls the whole unit back and returns False.
    ''' </summary>
    Public Function Insertar(ByVal NumComision As String, ByVal CodVendedor As Long, ByVal FechaDesde As String, ByVal FechaHasta As String, _
                         ByVal TotalContado As String, ByVal Total As String, ByVal TotalCredito As String, ByVal TotalDescuento As String, _
                         ByVal Porcentaje As String, ByVal ImporteComision As String, ByVal codComision As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                         ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal DetFactura As DataTable) As Boolean

        Dim retorno As Boolean
        Dim codigoComision As Long
        Dim i As Integer

        ser.Abrir(sqlc)
        Dim xNumero As String = ""
        ' The transaction name is reused by Rollback in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarComisionPorVendedor")

        ' Asignar la transacción del comando a la conexión y el objeto transacción.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new key is MAX + 1, read with UPDLOCK and HOLDLOCK so the lock is held until the
            ' transaction ends and two concurrent inserts cannot get the same key. For example, a
            ' highest CODCOMI of 41 gives 42, and an empty table gives ISNULL(NULL, 0) + 1 = 1.
            ' The trailing SELECT returns that key.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCOMI), 0) + 1 FROM COMISION WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
            "INSERT INTO COMISION(CODCOMI, NUMCOMI, CODVENDEDOR, " & vbCrLf & _
            "FECHADESDE, FECHAHASTA, TOTALCONTADO, TOTALCREDITO, TOTALDEVOLUCION,PORCENCOMI,IMPORTECOMISION," & vbCrLf & _
            "CODCOMISION, CODUSUARIO, FECHAGENERACION, CODEMPRESA, CODMONEDA," & vbCrLf & _
            "FECGRA, COTIZACION1, COTIZACION2, TOTAL) " & vbCrLf & _
            "VALUES(@CODIGO, @NUMCOMI, " & CodVendedor & ", @FECHADESDE,@FECHAHASTA, " & vbCrLf & _
            " @TOTALCONTADO,@TOTALCREDITO,@TOTALDEVOLUCION,@PORCENCOMI,@IMPORTECOMISION," & vbCrLf & _
            " " & codComision & "," & codUsuario & ", GETDATE()," & codEmpresa & "," & codMoneda & ",GETDATE(), @COTIZACION1,@COTIZACION2,@TOTAL)" & vbCrLf & _
            " SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            AgregarParametro(cmd, "@NUMCOMI", NumComision)
            AgregarParametro(cmd, "@FECHADESDE", FechaDesde)
            AgregarParametro(cmd, "@FECHAHASTA", FechaHasta)
            AgregarParametro(cmd, "@TOTALCONTADO", TotalContado)
            AgregarParametro(cmd, "@TOTALCREDITO", TotalCredito)
            AgregarParametro(cmd, "@TOTALDEVOLUCION", TotalDescuento)
            AgregarParametro(cmd, "@PORCENCOMI", Porcentaje)
            AgregarParametro(cmd, "@IMPORTECOMISION", ImporteComision)
            AgregarParametro(cmd, "@COTIZACION1", cotizacion1)
            AgregarParametro(cmd, "@COTIZACION2", cotizacion2)
            AgregarParametro(cmd, "@TOTAL", Total)
            ' The batch's only result set is the trailing SELECT. The reader has to be closed
            ' before the same connection can run the detail inserts. If no row comes back,
            ' codigoComision stays 0.
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                codigoComision = dr("CODIGO")
                dr.Close()
            End If
            cmd.Parameters.Clear()
            ' Runs one insert per row of DetFactura, which must have CODVENTA and CODDEVOLUCION
            ' columns. An empty table commits a header with no details.
            For i = 0 To DetFactura.Rows.Count - 1
                sql = "INSERT INTO COMISIONDETALLE(CODCOMI, CODVENTA, CODDEVOLUCION) " & vbCrLf & _
                "VALUES(" & codigoComision & "," & DetFactura.Rows(i).Item("CODVENTA") & ", " & vbCrLf & _
                "" & DetFactura.Rows(i).Item("CODDEVOLUCION") & ") " & vbCrLf
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' Called before Commit with cmd, which still carries myTrans. The three write methods
            ' pass the flags 1,0,0 for insert, 0,1,0 for update and 0,0,1 for delete.
            auditoria.InsertarTabla("ComisionPorVendedor", CodVendedor, NumComision & " " & FechaDesde & " " & FechaHasta, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            retorno = True
        Catch ex As Exception
            ' If Rollback itself throws, for example on a connection that has already failed, that
            ' error is swallowed and the method still returns False.
            Try
                myTrans.Rollback("InsertarComisionPorVendedor")
            Catch f As Exception
                If Not myTrans.Connection Is Nothing Then
                    retorno = False
                End If
            End Try
            retorno = False
        Finally
            ' Runs on both success and failure, so the connection is handed back to ser.Cerrar on
            ' every path.
            ser.Cerrar(sqlc)
        End Try
        Insertar = retorno

    End Function

    ''' <summary>
    ''' Rewrites every column of the COMISION row identified by CodComi and never touches its
    ''' COMISIONDETALLE rows. FECHAGENERACION and FECGRA are reset to the server time.
    ''' </summary>
    Public Function Modificar(ByVal CodComi As String, ByVal NumComision As String, ByVal CodVendedor As Long, ByVal FechaDesde As String, ByVal FechaHasta As String, _
                         ByVal TotalContado As String, ByVal Total As String, ByVal TotalCredito As String, ByVal TotalDescuento As String, _
                         ByVal Porcentaje As String, ByVal ImporteComision As String, ByVal codComision As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                         ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String) As Boolean

        Dim retorno As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarComisionPorVendedor")

        ' Asignar la transacción del comando a la conexión y el objeto transacción.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' Strips dots from the money totals, so "1.234.567" becomes "1234567" before SQL Server
        ' converts it. Porcentaje and the two cotizacion values keep their dots, and Insertar
        ' strips nothing.
        TotalContado = Replace(TotalContado, ".", "")
        TotalCredito = Replace(TotalCredito, ".", "")
        TotalDescuento = Replace(TotalDescuento, ".", "")
        Total = Replace(Total, ".", "")
        ImporteComision = Replace(ImporteComision, ".", "")
        Try
            sql = ""
            sql = "UPDATE COMISION " & vbCrLf & _
            " SET NUMCOMI = @NUMCOMI,CODVENDEDOR = " & CodVendedor & "," & vbCrLf & _
            "FECHADESDE = @FECHADESDE,FECHAHASTA = @FECHAHASTA, " & vbCrLf & _
            "TOTALCONTADO =  @TOTALCONTADO,TOTALCREDITO =  @TOTALCREDITO,TOTALDEVOLUCION =  @TOTALDEVOLUCION, " & vbCrLf & _
            "PORCENCOMI =  @PORCENCOMI,IMPORTECOMISION = @IMPORTECOMISION, CODCOMISION = " & codComision & ", " & vbCrLf & _
            "FECHAGENERACION = GetDate() ,CODUSUARIO = " & codUsuario & ", CODEMPRESA = " & codEmpresa & " , " & vbCrLf & _
            "CODMONEDA = " & codMoneda & " ,FECGRA = GetDate() ,COTIZACION1 = @COTIZACION1 ,COTIZACION2 = @COTIZACION2, " & vbCrLf & _
            "Total = @TOTAL" & vbCrLf & _
            "WHERE CODCOMI = @CODCOMI "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            AgregarParametro(cmd, "@NUMCOMI", NumComision)
            AgregarParametro(cmd, "@FECHADESDE", FechaDesde)
            AgregarParametro(cmd, "@FECHAHASTA", FechaHasta)
            AgregarParametro(cmd, "@TOTALCONTADO", TotalContado)
            AgregarParametro(cmd, "@TOTALCREDITO", TotalCredito)
            AgregarParametro(cmd, "@TOTALDEVOLUCION", TotalDescuento)
            AgregarParametro(cmd, "@PORCENCOMI", Porcentaje)
            AgregarParametro(cmd, "@IMPORTECOMISION", ImporteComision)
            AgregarParametro(cmd, "@COTIZACION1", cotizacion1)
            AgregarParametro(cmd, "@COTIZACION2", cotizacion2)
            AgregarParametro(cmd, "@TOTAL", Total)
            AgregarParametro(cmd, "@CODCOMI", CodComi)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The audit call receives cmd, which still holds the transaction, and uses the update
            ' flag pattern 0,1,0.
            auditoria.InsertarTabla("ComisionPorVendedor", codComision, NumComision & " " & FechaDesde & " " & FechaHasta, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            retorno = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarComisionPorVendedor")
            Catch f As Exception
                If Not myTrans.Connection Is Nothing Then
                    retorno = False
                End If
            End Try
            ' Of the write methods, only Modificar shows the full exception text before returning
            ' False.
            MsgBox(ex.ToString)
            retorno = False
        Finally
            ser.Cerrar(sqlc)
        End Try
        Modificar = retorno

    End Function

    ''' <summary>
    ''' Deletes the header, filtered by company, and the details, filtered by key only, in one
    ''' transaction, so either both deletes and the audit commit or none of them does.
    ''' </summary>
    Public Function Eliminar(ByVal codComi As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim retorno As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarComisionPorVendedor")
        ' Asignar la transacción del comando a la conexión y el objeto transacción.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM COMISION WHERE CODCOMI = " & codComi & " AND CODEMPRESA = " & codEmpresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM COMISIONDETALLE WHERE CODCOMI = " & codComi & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("ComisionVendedor", codComi, "", 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            retorno = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarComisionPorVendedor")
            Catch f As Exception
                If Not myTrans.Connection Is Nothing Then
                    retorno = False
                End If
            End Try
            retorno = False
        Finally
            ser.Cerrar(sqlc)
        End Try
        Eliminar = retorno
    End Function

    ''' <summary>
    ''' The argument is a company code. Returns every CODCOMI of that company. Errors are swallowed,
    ''' so a failure shows up as an empty table.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCOMI FROM COMISION WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        DsRecorrerCodigo = dtCodigo
    End Function

    ''' <summary>
    ''' Loads one commission by CODCOMI, joined to its currency, commission type, user and
    ''' salesperson. The joins are INNER, so a commission with any of those rows missing returns no
    ''' row at all.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Style 103 formats the dates as dd/mm/yyyy text, for example 05/03 for the 5th of March.
        sql = "SELECT " & vbCrLf & _
            "C.CODCOMI,C.NUMCOMI,C.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR,RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR," & vbCrLf & _
            "CONVERT(VARCHAR(10), C.FECHADESDE, 103) AS FECHADESDE," & vbCrLf & _
            "CONVERT(VARCHAR(10), C.FECHAHASTA, 103) AS FECHAHASTA," & vbCrLf & _
            "C.TOTALCONTADO, C.TOTALCREDITO,C.TOTALDEVOLUCION,C.TOTAL," & vbCrLf & _
            "C.PORCENCOMI,C.IMPORTECOMISION,C.CODCOMISION, C.FECHAGENERACION," & vbCrLf & _
            "U.CODUSUARIO,RTRIM(U.DESUSUARIO) AS DESUSUARIO,C.CODEMPRESA," & vbCrLf & _
            "C.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA," & vbCrLf & _
            "C.FECGRA, C.COTIZACION1, C.COTIZACION2" & vbCrLf & _
            "FROM COMISION C " & vbCrLf & _
            "INNER JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA " & vbCrLf & _
            "INNER JOIN COMISIONVENDEDOR CV ON CV.CODCOMISION = C.CODCOMISION " & vbCrLf & _
            "INNER JOIN USUARIO U ON U.CODUSUARIO = C.CODUSUARIO " & vbCrLf & _
            "INNER JOIN VENDEDOR VD ON VD.CODVENDEDOR = C.CODVENDEDOR " & vbCrLf & _
            "WHERE C.CODCOMI = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        DsRecorrerDescripcion = dtDescripcion
    End Function

    ''' <summary>
    ''' Builds a fresh ser, opens a new connection and returns a reader with one row of totals for a
    ''' salesperson. The caller must read and close it. On failure the error is shown and Nothing is
    ''' returned.
    ''' </summary>
    Public Function drTotalVentasVendedor(ByVal codvendedor As Long, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        ' MODALIDADPAGO 0 is summed as cash and 1 as credit. Returns from DEVOLUCION come back as
        ' TOTALDESCUENTO. The outer TOTALDIA covers every ESTADO = 0 sale of the salesperson with
        ' no date filter. TOTALGENERAL compares year and month together, so whole months count:
        ' 10th to 20th of March includes all of March.
        sql = " SELECT " & vbCrLf & _
        "(SELECT ISNULL(SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ),0) AS TOTALDIA  " & vbCrLf & _
        "FROM Ventas " & vbCrLf & _
        "WHERE ESTADO = 0" & vbCrLf & _
        "AND FECHAVENTA BETWEEN @FECHADESDE AND @FECHAHASTA " & vbCrLf & _
        "AND CODVENDEDOR = " & codvendedor & " " & vbCrLf & _
        "AND MODALIDADPAGO = 0) AS TOTALVENTACONTADO," & vbCrLf & _
        "ISNULL(SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ),0) AS TOTALDIA," & vbCrLf & _
        "ISNULL((SELECT SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ) TOTALMES" & vbCrLf & _
        "FROM Ventas" & vbCrLf & _
        "WHERE ESTADO = 0" & vbCrLf & _
        "AND FECHAVENTA BETWEEN @FECHADESDE AND @FECHAHASTA " & vbCrLf & _
        "AND CODVENDEDOR = " & codvendedor & " AND MODALIDADPAGO = 1),0) AS TOTALVENTACREDITO," & vbCrLf & _
        "ISNULL((SELECT SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ) TOTALMES" & vbCrLf & _
        "FROM Ventas" & vbCrLf & _
        "WHERE ESTADO = 0" & vbCrLf & _
        "AND (YEAR(FECHAVENTA) * 12 + MONTH(FECHAVENTA)) BETWEEN (YEAR(@FECHADESDE) * 12 + MONTH(@FECHADESDE))" & vbCrLf & _
        "AND (YEAR(@FECHAHASTA) * 12 + MONTH(@FECHAHASTA))" & vbCrLf & _
        "AND CODVENDEDOR =" & codvendedor & "),0) AS TOTALGENERAL, " & vbCrLf & _
        "ISNULL((SELECT SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ) DEVOLUCION" & vbCrLf & _
        "FROM DEVOLUCION" & vbCrLf & _
        "WHERE ESTADO = 0" & vbCrLf & _
        "AND FECHADEVOLUCION  BETWEEN @FECHADESDE AND @FECHAHASTA " & vbCrLf & _
        "AND CODVENDEDOR = " & codvendedor & " ),0) AS TOTALDESCUENTO" & vbCrLf & _
        "FROM Ventas" & vbCrLf & _
        "WHERE ESTADO = 0 " & vbCrLf & _
        "AND CODVENDEDOR =" & codvendedor & ""

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            AgregarParametro(cmd, "@FECHADESDE", FechaDesde)
            AgregarParametro(cmd, "@FECHAHASTA", FechaHasta)
            ' CommandTimeout is in seconds, so the query may run for up to 5000 seconds before it
            ' times out.
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader()
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Only NUMCOMI values that ISNUMERIC accepts are cast and compared. For example "7", "12" and
    ''' "A3" give 12. When there is no match or the query fails, retorno keeps its default and the
    ''' method returns "0".
    ''' </summary>
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        Dim retorno As Long
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMCOMI AS NUMERIC(10))), 0) AS ULTIMO FROM COMISION WHERE ISNUMERIC(NUMCOMI) = 1 AND CODEMPRESA = " & codEmpresa & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            While dr.Read
                retorno = dr.Item("ULTIMO")
            End While
        Catch ex As Exception
        Finally
            ' The reader must be closed before the connection is handed to ser.Cerrar.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return CStr(retorno)
    End Function

    ''' <summary>
    ''' Lists the documents in the date range as CODIGO plus a type: V for cash sales (MODALIDADPAGO
    ''' 0), VC for credit sales (MODALIDADPAGO 1) and D for returns. UNION ALL keeps duplicates, and
    ''' ORDER BY CODIGO interleaves sales and returns that share a code. There is no Try, so any
    ''' exception reaches the caller.
    ''' </summary>
    Public Function drTotaVendedor(ByVal codvendedor As Long, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlClient.SqlDataReader
        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir
        sql = " "
        sql = "SELECT " & vbCrLf & _
        "ISNULL(CODVENTA,0) AS CODIGO, 'V' AS TIPO" & vbCrLf & _
        "FROM VENTAS" & vbCrLf & _
        "WHERE ESTADO = 0" & vbCrLf & _
        "AND CODVENDEDOR = " & codvendedor & vbCrLf & _
        "AND MODALIDADPAGO = 0" & vbCrLf & _
        "AND FECHAVENTA BETWEEN @FECHADESDE AND @FECHAHASTA " & vbCrLf & _
        "UNION ALL" & vbCrLf & _
        "SELECT " & vbCrLf & _
        "ISNULL(CODVENTA,0) AS CODIGO, 'VC' AS TIPO" & vbCrLf & _
        "FROM VENTAS " & vbCrLf & _
        "WHERE ESTADO = 0 " & vbCrLf & _
        "AND CODVENDEDOR = " & codvendedor & vbCrLf & _
        "AND MODALIDADPAGO = 1" & vbCrLf & _
        "AND FECHAVENTA BETWEEN @FECHADESDE AND @FECHAHASTA " & vbCrLf & _
        "UNION ALL " & vbCrLf & _
        "SELECT " & vbCrLf & _
        "isnull(CODDEVOLUCION,0) AS CODIGO, 'D' AS TIPO" & vbCrLf & _
        "FROM DEVOLUCION " & vbCrLf & _
        "WHERE ESTADO = 0 " & vbCrLf & _
        "AND CODVENDEDOR = " & codvendedor & vbCrLf & _
        "AND FECHADEVOLUCION  BETWEEN @FECHADESDE AND @FECHAHASTA " & vbCrLf & _
        "ORDER BY CODIGO"
        cmd = New SqlClient.SqlCommand(sql, cnn)
        AgregarParametro(cmd, "@FECHADESDE", FechaDesde)
        AgregarParametro(cmd, "@FECHAHASTA", FechaHasta)
        dr = cmd.ExecuteReader()
        Return dr
    End Function

    ''' <summary>
    ''' Reads the detail rows of one commission, with NULL sale or return codes returned as 0. The
    ''' caller owns the reader and its open connection.
    ''' </summary>
    Public Function drdetalleComision(ByVal codComision As Long) As SqlClient.SqlDataReader
        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir
        sql = " "
        sql = "SELECT " & vbCrLf & _
        "CODCOMI AS CODCOMISION, ISNULL(CODVENTA,0) AS CODVENTA," & vbCrLf & _
        "ISNULL(CODDEVOLUCION,0) AS CODDEVOLUCION " & vbCrLf & _
        "FROM COMISIONDETALLE" & vbCrLf & _
        "WHERE CODCOMI = " & codComision & " "
        cmd = New SqlClient.SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader()
        Return dr


    End Function


End Class
