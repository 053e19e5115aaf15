''' <summary>
''' Reads and writes denomination rows (BILLETES) and shipments (ENVIOS with their ENVIOSDETALLE
''' lines), and reads cash breakdown lines by closing number. Reader methods build a SELECT, fill a
''' new DataSet or one of two reused DataTables, and return it. Writer methods open a connection and
''' start a named ReadCommitted transaction. They run their statements, then pass the same command
''' to the audit object, so the audit row commits or rolls back with the data, and they close the
''' connection in Finally. Some methods use per-call connections and commands, while others share
''' the fields sqlc and cmd, so one instance should not run two calls at the same time. Writers
''' report an error inside their Try as False or 0 instead of throwing it.
''' </summary>
Public Class SentDesglose
    ''' <summary>
    ''' Shared by every method and overwritten at the start of each one, so it only holds the text
    ''' of the most recent statement.
    ''' </summary>
    Dim sql As String
    'Variables Para la auditoria
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Receives the writer's transaction-bound command, so its insert belongs to the same
    ''' transaction as the data change.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria
    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim myTrans As SqlClient.SqlTransaction
    ''' <summary>
    ''' Reused by DsRecorrerDescripcionEnv, which clears only its rows. Every call returns this same
    ''' object, so a later call empties a table a caller may still be holding.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Shared by DsRecorrerCodigoenvio and DsRecorrerDesglose. Only rows are cleared between calls,
    ''' so columns added by one query's Fill stay in the schema when the other query fills it.
    ''' </summary>
    Dim dtCodigo As New DataTable
    Dim strFecha As String
    ''' <summary>
    ''' Culture passed to DateTime.Parse when the writers turn Now into b.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As DateTime
    Dim b As DateTime
    ''' <summary>
    ''' Used by the methods that call ser.Abrir(sqlc); the other methods declare a local ser that
    ''' hides this field.
    ''' </summary>
    Private ser As New BD.ABD
    Private sqlc As New SqlClient.SqlConnection

    ''' <summary>
    ''' The constructor replaces the objects made by the field initializers. cmd and dtDescripcion
    ''' only exist after it runs, so the methods that use them depend on it.
    ''' </summary>
    Sub New()
        ser = New BD.ABD
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
        dtDescripcion = New DataTable

    End Sub

#Region "METODOS"
    ''' <summary>
    ''' Returns every codbillete for the company as the first table of a new DataSet. On an error it
    ''' shows the exception text and returns the DataSet with whatever Fill loaded, possibly no
    ''' table.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        Dim ser As New BD.ABD
        ' The connection made just above is replaced by the one Abrir returns, and that one is the
        ' connection closed in Finally.
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT codbillete FROM BILLETES WHERE CODEMPRESA = " & cod_empresa & "", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Fills the shared dtCodigo with the CODENVIO values of the company. The empty Catch swallows
    ''' errors, so the caller gets no message and a table with no rows, or with whatever Fill
    ''' loaded.
    ''' </summary>
    Public Function DsRecorrerCodigoenvio(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODENVIO FROM ENVIOS WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ' Runs whether or not Fill succeeded, so the shared connection is handed back on both
            ' paths.
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns the denomination row for one code within one company. RTRIM turns every selected
    ''' column except MONEDA into text, IMPORTE included, so callers read the amount as a string.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' The LEFT JOIN keeps a denomination that has no currency, and MONEDA is then 0. There is
        ' no Catch here, so errors reach the caller.
        sql = "SELECT RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(B.NUMBILLETE) AS NUMBILLETE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(B.DESBILLETE) AS DESBILLETE, RTRIM(B.IMPORTE) AS IMPORTE, ISNULL(B.CODMONEDA, 0) AS MONEDA FROM BILLETES B " & _
              "LEFT OUTER JOIN MONEDA M ON B.CODMONEDA = M.CODMONEDA WHERE B.CODBILLETE = " & codigo_de_busqueda & "  " & _
              "AND B.CODEMPRESA = " & codigo_empresa & ""

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns one row per detail line of the shipment, because the join to ENVIOSDETALLE repeats
    ''' the header for each sale. The inner joins drop lines whose sale, driver, packer or voucher
    ''' type has no match. Style 103 formats FECHAENVIO as dd/mm/yyyy. TOTAL is exempt plus taxed
    ''' plus tax minus discount, for example 100+50+5-10 = 145. Errors are not caught, so they reach
    ''' the caller after Finally closes the connection.
    ''' </summary>
    Public Function DsRecorrerDescripcionenvios(ByVal codigo_de_busqueda As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT E.CODENVIO AS CODIGO, NUMENVIO AS NUMERO,ED.RENDICION AS RENDIDO, RTRIM( CONVERT(VARCHAR(10),E.FECHAENVIO,103)) AS FECHAENVIO," & vbCrLf & _
              "TC.NUMTIPOCOMPRO,V.NUMVENTA AS FACTURA,V.CODVENTA, C.DESCHOFER AS CHOFER,C.NUMCHOFER AS NUMCHOFER, C.CODCHOFER AS CODCHOFER," & vbCrLf & _
              "EM.CODEMPAQUETADOR AS CODEMPAQUETADOR,EM.NUMEMPAQUETADOR AS NUMEMPAQUETADOR, EM.DESEMPAQUETADOR AS EMPAQUETADOR, VUELTO, ((TOTALEXENTA+TOTALGRAVADA+TOTALIVA)-TOTALDESCUENTO) AS TOTAL" & vbCrLf & _
              "FROM ENVIOS E" & vbCrLf & _
              "INNER JOIN CHOFERES C ON E.CODCHOFER=C.CODCHOFER" & vbCrLf & _
              "INNER JOIN ENVIOSDETALLE ED ON E.CODENVIO=ED.CODENVIO " & vbCrLf & _
              "INNER JOIN EMPAQUETADOR EM ON EM.CODEMPAQUETADOR=E.CODEMPAQUETADOR" & vbCrLf & _
              "INNER JOIN VENTAS V ON ED.CODVENTA=V.CODVENTA" & vbCrLf & _
              "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE=TC.CODCOMPROBANTE  WHERE E.CODENVIO=" & codigo_de_busqueda & " "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Same rows as DsRecorrerDescripcionenvios, but it adds the client as "surname name", the
    ''' payment mode and the rendering date. ISNULL maps a missing RENDICION to 0 and a missing
    ''' FECHARENDICION to an empty string. The inner join to CLIENTES also drops sales without a
    ''' client.
    ''' </summary>
    Public Function DsRecorrerDescripcionEnv(ByVal codigo_de_busqueda As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "SELECT E.CODENVIO AS CODIGO, NUMENVIO AS NUMERO, ISNULL(ED.RENDICION,0) AS RENDIDO,RTRIM( CONVERT(VARCHAR(10),E.FECHAENVIO,103)) AS FECHAENVIO,(rtrim(cL.apellido) + ' ' + rtrim(cL.nombre) ) AS CLIENTE," & vbCrLf & _
              "TC.NUMTIPOCOMPRO,V.NUMVENTA AS FACTURA,V.CODVENTA, C.DESCHOFER AS CHOFER,C.NUMCHOFER AS NUMCHOFER, C.CODCHOFER AS CODCHOFER,V.MODALIDADPAGO AS MODALIDAD,ISNULL(RTRIM( CONVERT(VARCHAR(10),Ed.FECHARENDICION,103)),'') AS FECHARENDICION," & vbCrLf & _
              "EM.CODEMPAQUETADOR AS CODEMPAQUETADOR,EM.NUMEMPAQUETADOR AS NUMEMPAQUETADOR, EM.DESEMPAQUETADOR AS EMPAQUETADOR, E.VUELTO, ((TOTALEXENTA+TOTALGRAVADA+TOTALIVA)-TOTALDESCUENTO) AS TOTAL" & vbCrLf & _
              "FROM ENVIOS E" & vbCrLf & _
              "INNER JOIN CHOFERES C ON E.CODCHOFER=C.CODCHOFER" & vbCrLf & _
              "INNER JOIN ENVIOSDETALLE ED ON E.CODENVIO=ED.CODENVIO " & vbCrLf & _
              "INNER JOIN EMPAQUETADOR EM ON EM.CODEMPAQUETADOR=E.CODEMPAQUETADOR" & vbCrLf & _
              "INNER JOIN VENTAS V ON ED.CODVENTA=V.CODVENTA" & vbCrLf & _
              "INNER JOIN CLIENTES CL ON CL.CODCLIENTE=V.CODCLIENTE " & vbCrLf & _
              "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE=TC.CODCOMPROBANTE  WHERE E.CODENVIO=" & codigo_de_busqueda & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' The error is shown, and the cleared table is returned with whatever Fill loaded
            ' before the failure.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Deletes a denomination by CODBILLETE alone and writes an audit row. The number and
    ''' description are used only for the audit. It returns True only after Commit succeeds.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As Long, ByVal numbillete As String, ByVal desbillete As String, ByVal codusuario As Long, ByVal codempresa As Long) As Boolean

        cnn = New SqlClient.SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand

        b = DateTime.Parse(Now, formato)
        strFecha = b

        ' The transaction name given here must match the name passed to Rollback in the Catch.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoBilleteEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM BILLETES WHERE CODBILLETE = " & valor_de_la_clave_primaria & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()



            ' The three numeric flags differ by operation: 1,0,0 in Insertar, 0,1,0 in Modificar
            ' and 0,0,1 here. If this call throws, the delete is rolled back.
            auditoria.InsertarTabla("Denominación de Billetes", numbillete, desbillete, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Whether Rollback succeeds or raises a SqlException, the result is False. A rollback
            ' error of any other type escapes from this Catch.
            Try
                myTrans.Rollback("TipoBilleteEliminar")
            Catch ex2 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Updates the denomination that matches by NUMBILLETE within the company, not by its code, so
    ''' every row sharing that number in the company is changed. CODEMPRESA is set to the value
    ''' already used in the filter.
    ''' </summary>
    Public Function Modificar(ByVal numbillete As String, ByVal desbillete As String, ByVal monto As String, ByVal moneda As String, ByVal usugra As Integer, ByVal codempresa As Integer) As Boolean

        cnn = New SqlClient.SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand

        b = DateTime.Parse(Now, formato)
        strFecha = b

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoBilleteModificar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE BILLETES " & _
                  "SET DESBILLETE = @DESBILLETE, " & _
                  "CODUSUARIO= " & usugra & ", " & _
                  "CODEMPRESA=" & codempresa & ", " & _
                  "CODMONEDA = @CODMONEDA, " & _
                  "IMPORTE = @IMPORTE, " & _
                  "FECGRA = GETDATE () " & _
                  "WHERE NUMBILLETE = @NUMBILLETE AND CODEMPRESA = " & codempresa & ""


            cmd.CommandText = sql
            ' A Nothing description or number is sent as an empty string. Amount and currency go
            ' as strings, so SQL Server must convert them to the column types.
            cmd.Parameters.AddWithValue("@DESBILLETE", If(desbillete, ""))
            cmd.Parameters.AddWithValue("@CODMONEDA", moneda)
            cmd.Parameters.AddWithValue("@IMPORTE", monto)
            cmd.Parameters.AddWithValue("@NUMBILLETE", If(numbillete, ""))
            cmd.ExecuteNonQuery()
            ' Clearing here means the audit call receives the command with none of the update's
            ' parameters still attached.
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Denominación de Billetes", numbillete, desbillete, 0, 1, 0, usugra, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("TipoBilleteModificar")
            Catch ex2 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Inserts a denomination and returns its new code, or 0 on failure.
    ''' </summary>
    Public Function Insertar(ByVal numbillete As String, ByVal desbillete As String, ByVal monto As String, ByVal moneda As String, ByVal usugra As Integer, ByVal codempresa As Integer) As Integer

        cnn = New SqlClient.SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand
        ' The new code is Maximo's result plus one, for example 41 gives 42. It is read before the
        ' transaction starts, outside its scope.
        Dim _codbillete As Long = sentFuncion.Maximo("codbillete", "billetes") + 1
        b = DateTime.Parse(Now, formato)
        strFecha = b

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoBilleteInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "INSERT INTO BILLETES (CODBILLETE, NUMBILLETE, DESBILLETE, IMPORTE, CODMONEDA, CODUSUARIO, CODEMPRESA, FECGRA)  " & _
                  "VALUES (" & _codbillete & ", @NUMBILLETE, @DESBILLETE, @IMPORTE,  @CODMONEDA," & usugra & "," & codempresa & ", getdate ()" & ")"

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NUMBILLETE", If(numbillete, ""))
            cmd.Parameters.AddWithValue("@DESBILLETE", If(desbillete, ""))
            cmd.Parameters.AddWithValue("@IMPORTE", monto)
            cmd.Parameters.AddWithValue("@CODMONEDA", moneda)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Denominación de Billetes", numbillete, desbillete, 1, 0, 0, usugra, codempresa, cmd)

            myTrans.Commit()

            Return _codbillete

        Catch ex As Exception
            Try
                ' The message box opens before Rollback and inside the inner Try, so the rollback
                ' waits until the user closes it.
                MsgBox(ex.ToString())
                myTrans.Rollback("TipoBilleteInsertar")
            Catch ex2 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Inserts a shipment header and one detail line per row of detalles in two batches on one
    ''' transaction, then audits it. It returns the new CODENVIO, or 0 on failure.
    ''' </summary>
    Public Function Insertarenv(ByVal fechaenvio As DateTime, ByVal numenvio As String, ByVal codchofer As Long, ByVal codempaquetador As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codComprobante As Integer, ByVal detalles As DataTable, ByVal codigo_ip As String) As Integer
        Dim _codenvio As Long
        Dim _numeroComprobante As String
        cnn = New SqlClient.SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "insertarEnvios")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' UPDLOCK with HOLDLOCK keeps the range read by MAX locked until the transaction ends,
            ' so two concurrent inserts cannot both get the same next code. @NUMENVIO is assigned
            ' to an INTEGER variable, so numenvio must convert to a whole number. DETPC.ULTIMO is
            ' then set to that number for this IP, company, branch and voucher type. The final
            ' SELECT hands the code and number back to the reader.
            sql = "DECLARE @NUMEROCOMPROBANTE INTEGER, @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODENVIO), 0) + 1 FROM ENVIOS WITH (UPDLOCK, HOLDLOCK)) SET @NUMEROCOMPROBANTE = @NUMENVIO" & _
            " INSERT INTO ENVIOS (CODENVIO,CODCHOFER,CODUSUARIO,CODEMPRESA,CODEMPAQUETADOR, FECHAENVIO,CODCOMPROBANTE,NUMENVIO,  FECGRA)" & _
            vbCrLf & "VALUES (@CODIGO," & codchofer & ", " & codUsuario & ", " & vbCrLf & codEmpresa & ", " & codempaquetador & ", '" & fechaenvio & "', " & vbCrLf & codComprobante & ", @NUMEROCOMPROBANTE, GETDATE()) " & vbCrLf & _
            "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            "AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
            "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NUMENVIO", numenvio)
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            dr = cmd.ExecuteReader
            ' If no row comes back, _codenvio stays 0, and the detail rows below are inserted with
            ' CODENVIO 0.
            If dr.HasRows Then
                dr.Read()
                _codenvio = dr("CODIGO")
                _numeroComprobante = dr("NUMERO")
                dr.Close()
            End If

            Dim detalleCodVenta As Integer
            Dim detalleVuelto As String
            sql = "DECLARE @CODPRODUCTO SQL_VARIANT, @CODSUCURSAL INTEGER" & vbCrLf
            For i = 0 To detalles.Rows.Count - 1
                detalleCodVenta = detalles.Rows(i).Item("codventa")

                ' Turns text like "1.234,50" into "1234.50". Dots are removed first and then the
                ' comma becomes the decimal point; in the opposite order the new decimal point
                ' would be deleted too.
                detalleVuelto = detalles.Rows(i).Item("vuelto")
                detalleVuelto = detalleVuelto.Replace(".", "")
                detalleVuelto = detalleVuelto.Replace(",", ".")

                ' Each row gets its own numbered parameters, for example three rows produce three
                ' INSERTs using @VUELTO0, @VUELTO1 and @VUELTO2, so a single command carries all
                ' the lines.
                sql += "SET @CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf & _
                "SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                "INSERT INTO ENVIOSDETALLE (CODENVIO, CODVENTA, VUELTO)  " & _
                "VALUES (" & _codenvio & ", " & detalleCodVenta & ", @VUELTO" & i & ")" & vbCrLf
                cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, detalles.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@VUELTO" & i, detalleVuelto)
            Next

            cmd.CommandText = sql
            ' With no rows in detalles, this batch holds only the DECLARE line and inserts
            ' nothing.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The audit records the voucher number, the count of detail rows and the flags 1,0,0,
            ' which EliminarEnv passes as 0,0,1.
            auditoria.InsertarMovimiento("Envios", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), Me.sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", _numeroComprobante, "", "", "", fechaenvio, Now.ToShortDateString, "", 0, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return _codenvio
        Catch ex As Exception
            Try
                MsgBox(ex.ToString())
                myTrans.Rollback("insertarEnvios")
            Catch ex2 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try


    End Function

    ''' <summary>
    ''' Variant of Insertarenv that stores a single change amount on the ENVIOS header, inserts
    ''' detail lines with only the sale code, and runs on the shared sqlc and cmd fields.
    ''' </summary>
    Public Function InsertarEnvio(ByVal fechaenvio As DateTime, ByVal numenvio As String, ByVal codchofer As Long, ByVal codempaquetador As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codComprobante As Integer, ByVal detalles As DataTable, ByVal vuelto As String, ByVal codigo_ip As String) As Long
        Dim _codenvio As Long
        Dim _numeroComprobante As String

        ser.Abrir(Me.sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "insertarEnvios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DECLARE @NUMEROCOMPROBANTE INTEGER, @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODENVIO), 0) + 1 FROM ENVIOS WITH (UPDLOCK, HOLDLOCK)) SET @NUMEROCOMPROBANTE = @NUMENVIO" & _
            " INSERT INTO ENVIOS (CODENVIO,CODCHOFER,CODUSUARIO,CODEMPRESA,CODEMPAQUETADOR, FECHAENVIO,CODCOMPROBANTE,NUMENVIO, FECGRA, VUELTO)" & _
            vbCrLf & "VALUES (@CODIGO," & codchofer & ", " & codUsuario & ", " & vbCrLf & codEmpresa & ", " & codempaquetador & ", '" & fechaenvio & "', " & vbCrLf & codComprobante & ", @NUMEROCOMPROBANTE, GETDATE(), @VUELTO) " & vbCrLf & _
            "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            "AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
            "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            ' cmd is a class field that may still hold parameters from an earlier call, so it is
            ' cleared before this call's parameters are added.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMENVIO", numenvio)
            cmd.Parameters.AddWithValue("@VUELTO", vuelto)
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                _codenvio = dr("CODIGO")
                _numeroComprobante = dr("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            sql = ""
            ' Only codventa is read from each row. With an empty table, sql stays empty,
            ' ExecuteNonQuery throws, and the header insert is rolled back with 0 returned.
            For i = 0 To detalles.Rows.Count - 1
                Dim _cod As Integer = detalles.Rows(i).Item("codventa")
                sql = sql + _
                "INSERT INTO ENVIOSDETALLE (CODENVIO, CODVENTA)  " & _
                "VALUES (" & _codenvio & ", " & _cod & ")" & vbCrLf
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Envios", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), Me.sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", _numeroComprobante, "", "", "", fechaenvio, Now.ToShortDateString, "", 0, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("insertarEnvios")
            Catch ex2 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(Me.sqlc)
        End Try
        ' Reached only after Commit, because every failure path returns 0 inside the Catch.
        Return _codenvio

    End Function

    Public Function ModificarEnvio(ByVal codenvio As Integer, ByVal numenvio As String, ByVal fecha As String, ByVal usugra As Integer, ByVal codempresa As Integer, ByVal detalles As DataTable) As Long
        ser.Abrir(Me.sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "RendirEnvios")
        cmd.Connection = Me.sqlc
        cmd.Transaction = myTrans
        Try

            Dim Si As Integer = 1
            sql = ""

            For i = 0 To detalles.Rows.Count - 1
                If detalles.Rows(i).Item("RENDIDO") = True Then
                    Dim _cod As Integer = detalles.Rows(i).Item("codventa")
                    sql = sql + "UPDATE ENVIOSDETALLE SET RENDICION = " & Si & ",FECHARENDICION = @FECHARENDICION WHERE CODENVIO = " & codenvio & " AND CODVENTA=  " & _cod & ""
                End If
            Next
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The date arrives as text, so SQL Server converts it to the column type. Nothing
            ' becomes an empty string.
            cmd.Parameters.AddWithValue("@FECHARENDICION", If(fecha, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The shipment number is passed as both audit values, with the modification flags
            ' 0,1,0.
            auditoria.InsertarTabla("Rendicion de Envios", numenvio, numenvio, 0, 1, 0, usugra, codempresa, cmd)
            myTrans.Commit()

            Return codenvio

        Catch ex As Exception

            Try
                myTrans.Rollback("RendirEnvios")
            Catch ex2 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(Me.sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Deletes a shipment with its detail lines and audits the removal. Of the other arguments,
    ''' only the branch, voucher type, date, user, company and the row count of detalles reach the
    ''' audit.
    ''' </summary>
    Public Function EliminarEnv(ByVal fechaenvio As Date, ByVal codenvio As String, ByVal numenvio As String, ByVal codchofer As Long, ByVal codempaquetador As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codComprobante As Integer, ByVal detalles As DataTable, ByVal codigo_ip As String) As Boolean

        cnn = New SqlClient.SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand

        b = DateTime.Parse(Now, formato)
        strFecha = b

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarEnvios")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Detail lines are deleted before the header, so no ENVIOSDETALLE row is left pointing
            ' at a removed CODENVIO. The same @CODENVIO parameter serves both deletes and is
            ' cleared only after the second one.
            sql = "DELETE FROM ENVIOSDETALLE WHERE CODENVIO = @CODENVIO"

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CODENVIO", codenvio)
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM ENVIOS WHERE CODENVIO = @CODENVIO"

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarMovimiento("Envios", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), Me.sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", codenvio, "", "", "", fechaenvio, Now.ToShortDateString, "", 0, detalles.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarEnvios")
            Catch ex2 As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the breakdown lines of every cash breakdown with this closing number for one
    ''' currency. VALOR is the unit amount and IMPORTE is the unit amount times the quantity, for
    ''' example 5 × 10000 = 50000. LINEACOBRO and LINEADETALLE are always 0. Errors are swallowed,
    ''' and the shared dtCodigo is returned.
    ''' </summary>
    Public Function DsRecorrerDesglose(ByVal NumCierre As String, ByVal CodMoneda As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT 0 AS LINEACOBRO,0 AS LINEADETALLE, DB.CODDESGLOSE AS CODDESGLOSE, DD.CODBILLETE ,RTRIM(DESBILLETE)AS BILLETE, DD.CANTIDAD, " & vbCrLf & _
            " (DD.IMPORTE) AS VALOR, (DD.IMPORTE * DD.CANTIDAD) AS IMPORTE " & vbCrLf & _
            " FROM DESGLOSEBILLETE DB " & vbCrLf & _
            "INNER JOIN DESGLOSEBILLETEDET DD ON DB.CODDESGLOSE = DD.CODDESGLOSE " & vbCrLf & _
            "INNER JOIN BILLETES B ON DD.CODBILLETE = B.CODBILLETE " & vbCrLf & _
            "WHERE DB.NUMCIERRE = @NUMCIERRE AND DD.CODMONEDA = " & CodMoneda & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' Clearing first removes parameters left on the shared cmd, so only @NUMCIERRE is
            ' sent.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMCIERRE", If(NumCierre, ""))
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function
#End Region
End Class
