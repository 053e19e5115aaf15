' Writes warehouse delivery data and maintains controller records in a SQL Server database, for
' both sales (VENTAS) and transfers (TRANFERENCIA). Each write method follows the same sequence:
' open the shared connection through ser, begin a named ReadCommitted transaction, build one
' multi-statement SQL batch, run it with ExecuteNonQuery, write an audit entry through auditoria
' with the same command, then commit. On any exception the method rolls back and returns False,
' and the Finally block always closes the connection. The connection, command, transaction and SQL
' text are instance fields, so one call must finish before another starts on the same instance.
' Two read methods refill cached DataTables for controller lookups.
Imports System.Data.SqlClient
Public Class SentControlador

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    ''' <summary>
    ''' Shared by every method: each one assigns cmd.Connection and cmd.Transaction again before
    ''' use, so neither keeps a value that matters between calls.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Created once per instance and refilled on each lookup, so every call returns the same
    ''' DataTable object.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    ''' <summary>
    ''' Creates the command and connection once; every method reuses them and only reopens and
    ''' closes the connection through ser.
    ''' </summary>
    Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Adds a controller row and its audit entry in one transaction and returns True only after the
    ''' commit succeeds. The code, description and user go in as parameters; inactivo, codUsuario,
    ''' codEmpresa and zona are numbers placed directly into the SQL text.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal usuario As String, ByVal comision As String, ByVal nrocta As String, ByVal nroplanilla As String, ByVal inactivo As Integer, zona As Integer, _
    ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ' The user selector uses "0" to mean "no user". Turning it into the marker "NULL" lets the
        ' parameter below store DBNull, which DsRecorrerDescripcion reads back as 0.
        If usuario = "0" Then
            usuario = "NULL"
        End If
        If comision = "" Then
            comision = 0
        End If

        ' The connection must be open before BeginTransaction. The transaction name must match the
        ' name passed to Rollback in the Catch block.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCONTROLADOR")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            cmd.Parameters.Clear()
            ' If(x, "") turns a Nothing argument into an empty string, because AddWithValue cannot
            ' infer a type from Nothing.
            cmd.Parameters.AddWithValue("@NUMCONTROLADOR", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESCONTROLADOR", If(descripcion, ""))
            ' A Nothing usuario does not equal "NULL", so it is stored as an empty string, not as
            ' DBNull.
            cmd.Parameters.AddWithValue("@USUARIO", If(usuario = "NULL", CObj(DBNull.Value), CObj(If(usuario, ""))))
            ''''''''''''''''''Armamos la consulta'''''''''''''''''''''''''''''
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCONTROLADOR), 0) + 1 FROM CONTROLADOR) " & _
                  "INSERT INTO CONTROLADOR(CODCONTROLADOR, NUMCONTROLADOR, DESCONTROLADOR, USUARIO,ESTADOCONTROLADOR, CODUSUARIO, CODEMPRESA, FECGRA, ZONA) " & _
                  "VALUES(@CODIGO, @NUMCONTROLADOR, @DESCONTROLADOR, @USUARIO, " & inactivo & "," & codUsuario & ", " & codEmpresa & ", GETDATE(), " & zona & ")"

            ''''''''''''''''''ejecutamos sql'''''''''''''''''''''''''''''
            cmd.CommandText = sql
            ' The batch computes the new CODCONTROLADOR as ISNULL(MAX, 0) + 1 in the same
            ' statement group: an empty table gives 1, and a current maximum of 7 gives 8.
            cmd.ExecuteNonQuery()
            ' Parameters are cleared so the audit call gets an empty parameter collection on the
            ' same command. The command still carries the open transaction, so the audit row can
            ' be written inside it.
            cmd.Parameters.Clear()
            ''''''''''''''''''Ejecutamos Auditoria'''''''''''''''''''''''''''''
            auditoria.InsertarTabla("CONTROLADOR", "" & codigo & "", "" & descripcion & "", 1, 0, 0, codUsuario, codEmpresa, cmd)
            ' Any failure before this line, including one inside the audit call, undoes the
            ' controller insert as well.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' If the rollback itself throws, the method still returns False either way. This
            ' method reports nothing to the user, unlike Modificar.
            Try
                myTrans.Rollback("InsertarCONTROLADOR")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every path, including the early Return inside the nested Catch.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Updates description, user, state and zone of the controller identified by codigo.
    ''' NUMCONTROLADOR is not changed; numcodigo is used only as the audit key.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal usuario As String, ByVal comision As String, ByVal nrocta As String, ByVal nroplanilla As String, ByVal iactivo As Integer, zona As Integer, _
    ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' The connection is opened before the "0" check here; the order does not affect the
        ' outcome.
        ser.Abrir(sqlc)
        If usuario = "0" Then
            usuario = "NULL"
        End If
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCONTROLADOR")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCONTROLADOR", If(descripcion, ""))
            ' Uses the same "0" → DBNull rule as Insertar, so clearing the user sets the column to
            ' NULL.
            cmd.Parameters.AddWithValue("@USUARIO", If(usuario = "NULL", CObj(DBNull.Value), CObj(If(usuario, ""))))
            ''''''''''''''''''Armamos la consulta'''''''''''''''''''''''''''''
            sql = "UPDATE CONTROLADOR SET DESCONTROLADOR = @DESCONTROLADOR, CODUSUARIO = " & codUsuario & ", USUARIO = @USUARIO,ESTADOCONTROLADOR = " & iactivo & ", ZONA = " & zona & ", FECGRA = GETDATE() WHERE CODCONTROLADOR = " & codigo & ""

            ''''''''''''''''''ejecutamos sql'''''''''''''''''''''''''''''
            cmd.CommandText = sql
            ' The WHERE clause uses the numeric internal code. If no row matches, the update
            ' affects nothing and the method still commits and returns True.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ''''''''''''''''''Ejecutamos Auditoria'''''''''''''''''''''''''''''
            auditoria.InsertarTabla("CONTROLADOR", "" & numcodigo & "", "" & descripcion & "", 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCONTROLADOR")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            ' On failure, the full exception text is shown in a message box before returning
            ' False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Rewrites the delivered quantities of an existing sale delivery, one UPDATE per row of
    ''' dtEntrega matched on CODVENTA and CODPRODUCTO, then updates the sale's bundle count,
    ''' delivered flag and preparer. Products with no existing VENTASENTREGA row are not inserted.
    ''' codSucursal is not used.
    ''' </summary>
    Public Function ModificarEntrega(ByVal codVenta As Long, ByVal dtEntrega As DataTable, ByVal codSucursal As Long, ByVal codEmpresa As Long, _
                                                                  ByVal codPreparador As Long, ByVal codUsuario As Long, ByVal Entregado As Byte, ByVal Bulto As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim res As String
            Dim codProducto As Long
            cmd.Parameters.Clear()
            sql = ""
            ' Builds a single SQL batch. With two rows the text holds two UPDATE statements using
            ' @CANTIDAD0 and @CANTIDAD1, followed by the VENTAS update.
            For i = 0 To dtEntrega.Rows.Count - 1
                codProducto = CLng(dtEntrega.Rows(i)("CODPRODUCTO"))
                res = CStr(dtEntrega.Rows(i)("CANT_ENTREGADA"))
                ' Turns a grouped comma-decimal string into dot-decimal text: "1.234,5" loses the
                ' dot to give "1234,5", and the comma becomes a dot to give "1234.5". A value
                ' formatted with a dot decimal, such as "12.5", would become "125".
                res = res.Replace(".", "").Replace(",", ".")
                ' The row index makes each parameter name unique within the batch. The value goes
                ' in as a string, and SQL Server converts it to the CANTIDAD column type.
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, res)
                sql = sql & "UPDATE VENTASENTREGA  " & vbCrLf & _
                      " SET CANTIDAD = @CANTIDAD" & i & ", CODUSUARIO = " & codUsuario & ", " & vbCrLf & _
                      " FECGRA = GETDATE() " & vbCrLf & _
                      " WHERE CODVENTA = " & codVenta & " AND CODPRODUCTO =" & codProducto & vbCrLf
            Next
            ' Runs after all line updates in the same batch. CODCONTROLADOR is left unchanged
            ' here, unlike InsertarEntrega.
            sql = sql & " UPDATE VENTAS SET  BULTO = " & Bulto & vbCrLf & _
                ",DEPOSITO_ENTREGADO =" & Entregado & vbCrLf & _
                ", CODPREPARADOR = " & codPreparador & " WHERE CODVENTA =" & codVenta

            ''''''''''''''''''Ejecutamos la consulta'''''''''''''''''''''''''''''
            cmd.CommandText = sql
            ' All statements run in one round trip inside the transaction, so a conversion error
            ' on any quantity rolls back every line.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The sale number is looked up with the helper (column, table, key column, key value,
            ' company) and used as the audit key, with the current short date in the audit text.
            auditoria.InsertarTabla("Entrega de Mercaderias - Ventas", funcion.Validar_Tabla("NUMVENTA", "VENTAS WITH(NOLOCK)", "CODVENTA", codVenta, codEmpresa, True), " Moficicacion de entrega en fecha " & Now.ToShortDateString & " ", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarEntrega")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            MsgBox("Error:" & vbCrLf & ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Does the same as ModificarEntrega but for transfers: it updates TRANSFERENCIAENTREGA lines
    ''' by CODTRANSFERENCIA and CODPRODUCTO, then updates the TRANFERENCIA header.
    ''' </summary>
    Public Function ModificarTransferenciaEntrega(ByVal codTransferencia As Long, ByVal dtEntrega As DataTable, ByVal codSucursal As Long, ByVal codEmpresa As Long, _
                                                                  ByVal codPreparador As Long, ByVal codUsuario As Long, ByVal Entregado As Byte, ByVal Bulto As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim res As String
            Dim codProducto As Long
            cmd.Parameters.Clear()
            sql = ""
            For i = 0 To dtEntrega.Rows.Count - 1
                codProducto = CLng(dtEntrega.Rows(i)("CODPRODUCTO"))
                res = CStr(dtEntrega.Rows(i)("CANT_ENTREGADA"))
                res = res.Replace(".", "").Replace(",", ".")
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, res)
                sql = sql & "UPDATE TRANSFERENCIAENTREGA  " & vbCrLf & _
                      " SET CANTIDAD = @CANTIDAD" & i & ", CODUSUARIO = " & codUsuario & ", " & vbCrLf & _
                      " FECGRA = GETDATE() " & vbCrLf & _
                      " WHERE CODTRANSFERENCIA = " & codTransferencia & " AND CODPRODUCTO =" & codProducto & vbCrLf
            Next
            sql = sql & " UPDATE TRANFERENCIA SET /*ENTREGADO = " & Entregado & ",*/DEPOSITO_ENTREGADO =" & Entregado & vbCrLf & _
                ", CODPREPARADOR = " & codPreparador & " , BULTO = " & Bulto & " WHERE CODTRANSFERENCIA =" & codTransferencia

            ''''''''''''''''''Ejecutamos la consulta'''''''''''''''''''''''''''''
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The transfer number fetched for the audit comes from TRANFERENCIA, keyed by
            ' CODTRANSFERENCIA.
            auditoria.InsertarTabla("Entrega de Mercaderias - Transferencia", funcion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA WITH(NOLOCK)", "CODTRANSFERENCIA", codTransferencia, codEmpresa, True), " Moficicacion de entrega en fecha " & Now.ToShortDateString & " ", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarEntrega")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            MsgBox("Error:" & vbCrLf & ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Records a first delivery of a sale. It inserts one VENTASENTREGA row per dtEntrega row,
    ''' optionally inserts an error header with TIPOERROR 0 and its detail lines from dtErrores, and
    ''' then stamps the sale with preparer, controller, delivered flag and bundle count. All of this
    ''' runs as one batch in one transaction.
    ''' </summary>
    Public Function InsertarEntrega(ByVal codVenta As Long, ByVal dtEntrega As DataTable, ByVal codSucursal As Long, ByVal codEmpresa As Long, _
                                                                  ByVal codControlador As Long, ByVal codUsuario As Long, ByVal codPreparador As Long, ByVal bulto As Long, ByVal dtErrores As DataTable, ByVal entregado As Byte) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codProducto As Long
            Dim res As String
            cmd.Parameters.Clear()

            ' Each INSERT computes its own CODENTREGA. Because earlier inserts in the batch are
            ' visible to the same transaction, the codes go up by one: with a current maximum of
            ' 40 and three rows, the codes are 41, 42 and 43.
            For i = 0 To dtEntrega.Rows.Count - 1
                codProducto = CLng(dtEntrega.Rows(i)("CODPRODUCTO"))
                res = CStr(dtEntrega.Rows(i)("CANT_ENTREGADA"))
                res = res.Replace(".", "").Replace(",", ".")
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, res)
                ' ISNULL(..., 1) gives 1 when the table is empty. CONVERT style 103 turns the
                ' current moment into day/month/year text, which drops the time for FECHAENTREGA,
                ' while FECGRA keeps the full GETDATE().
                sql = sql + "INSERT INTO VENTASENTREGA (CODENTREGA, CODVENTA, CODPRODUCTO,CANTIDAD, CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                      "FECGRA,OBSERVACION) VALUES(" & vbCrLf & _
                      " ISNULL((SELECT MAX(CODENTREGA)+1 FROM VENTASENTREGA WITH(NOLOCK)),1), " & codVenta & ", " & codProducto & " ,@CANTIDAD" & i & "," & vbCrLf & _
                      " " & codSucursal & ", CONVERT(VARCHAR(10), GETDATE(),103) , " & codUsuario & ", " & vbCrLf & _
                      " " & codEmpresa & ", GETDATE(),'') " & vbCrLf
            Next
            ' The header is written only when there are error lines. Its code is held in a T-SQL
            ' variable, which only exists inside this batch, so the detail inserts must be in the
            ' same CommandText.
            If dtErrores.Rows.Count > 0 Then
                sql = sql & "DECLARE @CODDEPOSITOERROR NUMERIC(18,0)" & vbCrLf & "SET @CODDEPOSITOERROR = ISNULL((SELECT MAX(CODDEPOSITOERROR)+1 FROM DEPOSITOERROR WITH(NOLOCK)),1) " & vbCrLf & _
                "INSERT INTO DEPOSITOERROR(CODDEPOSITOERROR,CODVENTA, FECHAERROR, FECGRA, TIPOERROR) VALUES(" & vbCrLf & _
                "@CODDEPOSITOERROR, " & codVenta & ", " & vbCrLf & _
                "CONVERT(VARCHAR(10),GETDATE(),103), " & vbCrLf & _
                "GETDATE(),0) " & vbCrLf
                ' Uses its own parameter prefixes (@CANTERR, @ENFACTURA, @CODPRODUCTOFAC) so they
                ' do not clash with @CANTIDADn from the delivery loop.
                For i = 0 To dtErrores.Rows.Count - 1
                    codProducto = CLng(dtErrores.Rows(i)("CODPRODUCTO"))
                    res = CStr(dtErrores.Rows(i)("CANTIDAD"))
                    res = res.Replace(".", "").Replace(",", ".")
                    Dim enfactura, codProductoFac As String
                    ' Assigning these Object cells to String relies on late conversion, so a
                    ' DBNull cell raises an exception and rolls back the whole delivery.
                    enfactura = dtErrores.Rows(i)("ENFACTURA")
                    codProductoFac = dtErrores.Rows(i)("CODPRODUCTOFAC")
                    cmd.Parameters.AddWithValue("@CANTERR" & i, res)
                    cmd.Parameters.AddWithValue("@ENFACTURA" & i, If(enfactura, ""))
                    cmd.Parameters.AddWithValue("@CODPRODUCTOFAC" & i, If(codProductoFac, ""))
                    ' The invoiced product code is padded with one space on each side inside SQL:
                    ' "123" is stored as " 123 ". DESCRIPCION is always NULL for these lines.
                    sql = sql & "INSERT INTO DEPOSITOERRORDETALLE (CODDEPOSITOERROR, CODPRODUCTO,CANTIDAD, EnFactura,DESCRIPCION,CODPRODUCTOFAC) VALUES(" & vbCrLf & _
                    " @CODDEPOSITOERROR, " & codProducto & ",@CANTERR" & i & ", @ENFACTURA" & i & ", NULL, ' ' + @CODPRODUCTOFAC" & i & " + ' ' ) " & vbCrLf
                Next
            End If

            ' Runs last in the batch, so the sale is only marked as delivered when every earlier
            ' insert in the same command has succeeded.
            sql = sql & "UPDATE VENTAS " & vbCrLf & _
            "Set CODPREPARADOR =" & codPreparador & ", " & vbCrLf & _
            "CODCONTROLADOR =" & codControlador & ", " & vbCrLf & _
            "DEPOSITO_ENTREGADO =" & entregado & ", " & vbCrLf & _
            "BULTO =" & bulto & " " & vbCrLf & _
           "WHERE CODVENTA =" & codVenta
            ''''''''''''''''''Ejecutamos la consulta'''''''''''''''''''''''''''''
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Entrega de Mercaderias", funcion.Validar_Tabla("NUMVENTA", "VENTAS With(NOLOCK)", "CODVENTA", codVenta, codEmpresa, True), " Entrega en fecha " & Now.ToShortDateString & " ", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarEntrega")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            MsgBox("Error:" & vbCrLf & ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Does the same as InsertarEntrega but for transfers: it writes TRANSFERENCIAENTREGA lines, an
    ''' optional TRANSFERENCIAERROR header with TIPOERROR 0 and details, and then the TRANFERENCIA
    ''' header fields.
    ''' </summary>
    Public Function InsertarTransferenciaEntrega(ByVal codTransferencia As Long, ByVal dtEntrega As DataTable, ByVal codSucursal As Long, ByVal codEmpresa As Long, _
                                                                  ByVal codControlador As Long, ByVal codUsuario As Long, ByVal codPreparador As Long, ByVal bulto As Long, ByVal dtErrores As DataTable, ByVal entregado As Byte) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codProducto As Long
            Dim res As String
            cmd.Parameters.Clear()

            For i = 0 To dtEntrega.Rows.Count - 1
                codProducto = CLng(dtEntrega.Rows(i)("CODPRODUCTO"))
                res = CStr(dtEntrega.Rows(i)("CANT_ENTREGADA"))
                res = res.Replace(".", "").Replace(",", ".")
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, res)
                sql = sql + "INSERT INTO TRANSFERENCIAENTREGA (CODENTREGA, CODTRANSFERENCIA, CODPRODUCTO,CANTIDAD, CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                      "FECGRA,OBSERVACION) VALUES(" & vbCrLf & _
                      " ISNULL((SELECT MAX(CODENTREGA)+1 FROM TRANSFERENCIAENTREGA WITH(NOLOCK)),1), " & codTransferencia & ", " & codProducto & " ,@CANTIDAD" & i & "," & vbCrLf & _
                      " " & codSucursal & ", CONVERT(VARCHAR(10), GETDATE(),103) , " & codUsuario & ", " & vbCrLf & _
                      " " & codEmpresa & ", GETDATE(),'') " & vbCrLf
            Next
            If dtErrores.Rows.Count > 0 Then
                sql = sql & "DECLARE @CODTRANSFERENCIAERROR NUMERIC(18,0)" & vbCrLf & "SET @CODTRANSFERENCIAERROR = ISNULL((SELECT MAX(CODTRANSFERENCIAERROR)+1 FROM TRANSFERENCIAERROR WITH(NOLOCK)),1) " & vbCrLf & _
                "INSERT INTO TRANSFERENCIAERROR(CODTRANSFERENCIAERROR,CODTRANSFERENCIA, FECHAERROR, FECGRA, TIPOERROR) VALUES(" & vbCrLf & _
                "@CODTRANSFERENCIAERROR, " & codTransferencia & ", " & vbCrLf & _
                "CONVERT(VARCHAR(10),GETDATE(),103), " & vbCrLf & _
                "GETDATE(),0) " & vbCrLf
                For i = 0 To dtErrores.Rows.Count - 1
                    codProducto = CLng(dtErrores.Rows(i)("CODPRODUCTO"))
                    res = CStr(dtErrores.Rows(i)("CANTIDAD"))
                    res = res.Replace(".", "").Replace(",", ".")
                    Dim enfactura As String
                    Dim codProductoFac As Long
                    enfactura = dtErrores.Rows(i)("ENFACTURA")
                    ' Unlike the sales version, the invoiced product code is converted to Long
                    ' here, so a non-numeric value raises an exception and rolls back.
                    codProductoFac = CLng(dtErrores.Rows(i)("CODPRODUCTOFAC"))
                    cmd.Parameters.AddWithValue("@CANTERR" & i, res)
                    cmd.Parameters.AddWithValue("@ENFACTURA" & i, If(enfactura, ""))
                    ' The numeric code is written into the SQL literal between spaces, so 123 is
                    ' stored as the text ' 123 ', the same padding the sales version applies in
                    ' SQL.
                    sql = sql & "INSERT INTO TRANSFERENCIAERRORDETALLE (CODTRANSFERENCIAERROR, CODPRODUCTO,CANTIDAD, EnFactura,DESCRIPCION,CODPRODUCTOFAC) VALUES(" & vbCrLf & _
                    " @CODTRANSFERENCIAERROR, " & codProducto & ",@CANTERR" & i & ", @ENFACTURA" & i & ", NULL, ' " & codProductoFac & " ') " & vbCrLf
                Next
            End If

            ' The trailing line break is harmless. This update sets the controller as well as the
            ' preparer, which ModificarTransferenciaEntrega does not.
            sql = sql & "UPDATE TRANFERENCIA " & vbCrLf & _
            "SET CODPREPARADOR =" & codPreparador & ", " & vbCrLf & _
            "CODCONTROLADOR =" & codControlador & ", " & vbCrLf & _
            "DEPOSITO_ENTREGADO =" & entregado & ", " & vbCrLf & _
            "BULTO = " & bulto & " " & vbCrLf & _
           "WHERE CODTRANSFERENCIA =" & codTransferencia & " " & vbCrLf
            ''''''''''''''''''Ejecutamos la consulta'''''''''''''''''''''''''''''
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Entrega de Mercaderias - Transferencia", funcion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA WITH(NOLOCK)", "CODTRANSFERENCIA", codTransferencia, codEmpresa, True), " Entrega en fecha " & Now.ToShortDateString & " ", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarEntrega")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            MsgBox("Error:" & vbCrLf & ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Saves the controller's error list for a sale under a single DEPOSITOERROR header with
    ''' TIPOERROR 1. The first call creates that header; later calls reuse it, delete its details
    ''' and insert the new list, so each call replaces the previous detail set. codSucursal is not
    ''' used.
    ''' </summary>
    Public Function InsertarErroresControlador(ByVal codVenta As Long, ByVal codSucursal As Long, ByVal codEmpresa As Long, _
                                                                  ByVal codUsuario As Long, ByVal dtErrores As DataTable) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarErrores")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codProductoFac, codProducto As Long
            Dim res, descripcion As String
            cmd.Parameters.Clear()

            ' The helper's result is compared with zero to choose between creating a new TIPOERROR
            ' 1 header and reusing the existing one.
            If funcion.Validar_Tabla("''), COUNT(*) AS maximo FROM DEPOSITOERROR WHERE CODVENTA =" & codVenta & " AND ISNULL (TIPOERROR,0) = 1 ----------", "", "", "", codEmpresa, True) = 0 Then

                ' The new header's code is ISNULL(MAX, 0)+1 style logic with 1 as the empty-table
                ' value: a maximum of 9 gives 10.
                sql = "DECLARE @CODDEPOSITOERROR NUMERIC(18,0)" & vbCrLf & "SET @CODDEPOSITOERROR = ISNULL((SELECT MAX(CODDEPOSITOERROR)+1 FROM DEPOSITOERROR WITH(NOLOCK)),1) " & vbCrLf & _
                "INSERT INTO DEPOSITOERROR(CODDEPOSITOERROR,CODVENTA, FECHAERROR, FECGRA, TIPOERROR) VALUES(" & vbCrLf & _
                "@CODDEPOSITOERROR, " & codVenta & ", " & vbCrLf & _
                "CONVERT(VARCHAR(10),GETDATE(),103), " & vbCrLf & _
                "GETDATE(),1) " & vbCrLf
            Else
                ' Finds the existing TIPOERROR 1 header and deletes its detail rows, keeping the
                ' header. If no header is found, the variable is 0 and the delete matches nothing.
                sql = "DECLARE @CODDEPOSITOERROR NUMERIC(18,0)" & vbCrLf & "SET @CODDEPOSITOERROR = ISNULL((SELECT CODDEPOSITOERROR FROM DEPOSITOERROR WHERE CODVENTA = " & codVenta & "AND TIPOERROR = 1),0)" & vbCrLf & _
                "DELETE FROM DEPOSITOERRORDETALLE WHERE CODDEPOSITOERROR = @CODDEPOSITOERROR" & vbCrLf
            End If
            ' With an empty dtErrores, the batch only creates the header or clears the existing
            ' details, which leaves an error header with no lines.
            If dtErrores.Rows.Count > 0 Then
                For i = 0 To dtErrores.Rows.Count - 1
                    codProducto = CLng(dtErrores.Rows(i)("CODPRODUCTO"))
                    res = CStr(dtErrores.Rows(i)("CANTIDAD"))
                    res = res.Replace(".", "").Replace(",", ".")
                    Dim enfactura As String
                    enfactura = dtErrores.Rows(i)("ENFACTURA")
                    ' Unlike InsertarEntrega, these lines store a description parameter and no
                    ' invoiced product code.
                    descripcion = dtErrores.Rows(i)("DESCRIPCION")
                    cmd.Parameters.AddWithValue("@CANTERR" & i, res)
                    cmd.Parameters.AddWithValue("@ENFACTURA" & i, If(enfactura, ""))
                    cmd.Parameters.AddWithValue("@DESCRIPCION" & i, If(descripcion, ""))
                    sql = sql & "INSERT INTO DEPOSITOERRORDETALLE (CODDEPOSITOERROR, CODPRODUCTO,CANTIDAD, EnFactura,DESCRIPCION) VALUES(" & vbCrLf & _
                    " @CODDEPOSITOERROR, " & codProducto & ",@CANTERR" & i & ", @ENFACTURA" & i & ", @DESCRIPCION" & i & ") " & vbCrLf
                Next
            End If

            ' The header statement and the detail inserts must share this one CommandText because
            ' @CODDEPOSITOERROR only exists within the batch.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("DEPOSITOERROR", funcion.Validar_Tabla("NUMVENTA", "VENTAS WITH(NOLOCK)", "CODVENTA", codVenta, codEmpresa, True), " Carga de Errores de Controlador " & Now.ToShortDateString & " ", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarErrores")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Does the same as InsertarErroresControlador but for transfers: one TRANSFERENCIAERROR header
    ''' with TIPOERROR 1 per transfer, whose details are replaced on each call.
    ''' </summary>
    Public Function InsertarErroresControladorTransferencia(ByVal codTransferencia As Long, ByVal codSucursal As Long, ByVal codEmpresa As Long, _
                                                                  ByVal codUsuario As Long, ByVal dtErrores As DataTable) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarErrores")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codProductoFac, codProducto As Long
            Dim res, descripcion As String
            cmd.Parameters.Clear()

            ' A zero result means no TIPOERROR 1 header exists yet for this transfer, so a new one
            ' is created.
            If funcion.Validar_Tabla("''), COUNT(*) AS maximo FROM TRANSFERENCIAERROR WHERE CODTRANSFERENCIA =" & codTransferencia & " AND ISNULL (TIPOERROR,0) = 1 ----------", "", "", "", codEmpresa, True) = 0 Then

                sql = "DECLARE @CODTRANSFERENCIAERROR NUMERIC(18,0)" & vbCrLf & "SET @CODTRANSFERENCIAERROR = ISNULL((SELECT MAX(CODTRANSFERENCIAERROR)+1 FROM TRANSFERENCIAERROR WITH(NOLOCK)),1) " & vbCrLf & _
                "INSERT INTO TRANSFERENCIAERROR(CODTRANSFERENCIAERROR,CODTRANSFERENCIA, FECHAERROR, FECGRA, TIPOERROR) VALUES(" & vbCrLf & _
                "@CODTRANSFERENCIAERROR, " & codTransferencia & ", " & vbCrLf & _
                "CONVERT(VARCHAR(10),GETDATE(),103), " & vbCrLf & _
                "GETDATE(),1) " & vbCrLf
            Else
                ' Reuses the existing header and clears its details before the reinsert below; if
                ' no header is found, the code falls back to 0.
                sql = "DECLARE @CODTRANSFERENCIAERROR NUMERIC(18,0)" & vbCrLf & "SET @CODTRANSFERENCIAERROR = ISNULL((SELECT CODTRANSFERENCIAERROR FROM TRANSFERENCIAERROR WHERE CODTRANSFERENCIA = " & codTransferencia & "AND TIPOERROR = 1),0)" & vbCrLf & _
                "DELETE FROM TRANSFERENCIAERRORDETALLE WHERE CODTRANSFERENCIAERROR = @CODTRANSFERENCIAERROR" & vbCrLf
            End If
            If dtErrores.Rows.Count > 0 Then
                For i = 0 To dtErrores.Rows.Count - 1
                    codProducto = CLng(dtErrores.Rows(i)("CODPRODUCTO"))
                    res = CStr(dtErrores.Rows(i)("CANTIDAD"))
                    res = res.Replace(".", "").Replace(",", ".")
                    Dim enfactura As String
                    enfactura = dtErrores.Rows(i)("ENFACTURA")
                    descripcion = dtErrores.Rows(i)("DESCRIPCION")
                    cmd.Parameters.AddWithValue("@CANTERR" & i, res)
                    cmd.Parameters.AddWithValue("@ENFACTURA" & i, If(enfactura, ""))
                    cmd.Parameters.AddWithValue("@DESCRIPCION" & i, If(descripcion, ""))
                    sql = sql & "INSERT INTO TRANSFERENCIAERRORDETALLE (CODTRANSFERENCIAERROR, CODPRODUCTO,CANTIDAD, EnFactura,DESCRIPCION) VALUES(" & vbCrLf & _
                    " @CODTRANSFERENCIAERROR, " & codProducto & ",@CANTERR" & i & ", @ENFACTURA" & i & ", @DESCRIPCION" & i & ") " & vbCrLf
                Next
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The audit text names the transfer error load, and the key is the transfer number
            ' read from TRANFERENCIA.
            auditoria.InsertarTabla("TRANSFERENCIAERROR", funcion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA WITH(NOLOCK)", "CODTRANSFERENCIA", codTransferencia, codEmpresa, True), " Carga de Errores de Controlador - Transferencia " & Now.ToShortDateString & " ", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarErrores")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Undoes a sale delivery: it deletes its VENTASENTREGA rows, sets the sale's delivery fields
    ''' back to NULL, and removes every DEPOSITOERROR header for the sale (TIPOERROR 0 and 1) with
    ''' its details.
    ''' </summary>
    Public Function EliminarEntrega(ByVal codigo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ''''''''''''''''''Armamos la consulta'''''''''''''''''''''''''''''
            sql = "DELETE FROM VENTASENTREGA WHERE CODVENTA = " & codigo & " " & vbCrLf & _
                  "   UPDATE VENTAS SET DEPOSITO_ENTREGADO = NULL, CODCONTROLADOR = NULL , " & _
                 " CODPREPARADOR = NULL, " & _
                " BULTO = NULL WHERE CODVENTA = " & codigo & "" & vbCrLf
            ' Details are deleted before headers because the IN subquery finds them through the
            ' headers; reversing the order would leave the detail rows behind.
            sql = sql & "DELETE FROM DEPOSITOERRORDETALLE WHERE CODDEPOSITOERROR IN (SELECT (CODDEPOSITOERROR) FROM DEPOSITOERROR WHERE CODVENTA = " & codigo & " ) " & vbCrLf & _
            "DELETE FROM DEPOSITOERROR WHERE CODVENTA = " & codigo

            ''''''''''''''''''ejecutamos sql'''''''''''''''''''''''''''''
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ''''''''''''''''''Ejecutamos Auditoria'''''''''''''''''''''''''''''
            auditoria.InsertarTabla("VENTASENTREGA", funcion.Validar_Tabla("NUMVENTA", "VENTAS WITH(NOLOCK)", "CODVENTA", codigo, codEmpresa, True), " Entrega en fecha " & Now.ToShortDateString & " ", 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarEntrega")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Does the same as EliminarEntrega but for transfers, clearing TRANSFERENCIAENTREGA, the
    ''' TRANFERENCIA delivery fields, and all transfer error headers and details.
    ''' </summary>
    Public Function EliminarTransferenciaEntrega(ByVal codigo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ''''''''''''''''''Armamos la consulta'''''''''''''''''''''''''''''
            sql = "DELETE FROM TRANSFERENCIAENTREGA WHERE CODTRANSFERENCIA = " & codigo & " " & vbCrLf & _
                  "   UPDATE TRANFERENCIA SET DEPOSITO_ENTREGADO = NULL, CODCONTROLADOR = NULL , " & _
                 " CODPREPARADOR = NULL, " & _
                " BULTO = NULL WHERE CODTRANSFERENCIA = " & codigo & "" & vbCrLf
            ' Deletes in the same order as the sales version, details first, for the same reason.
            sql = sql & "DELETE FROM TRANSFERENCIAERRORDETALLE WHERE CODTRANSFERENCIAERROR IN (SELECT (CODTRANSFERENCIAERROR) FROM TRANSFERENCIAERROR WHERE CODTRANSFERENCIA = " & codigo & " ) " & vbCrLf & _
            "DELETE FROM TRANSFERENCIAERROR WHERE CODTRANSFERENCIA = " & codigo

            ''''''''''''''''''ejecutamos sql'''''''''''''''''''''''''''''
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ''''''''''''''''''Ejecutamos Auditoria'''''''''''''''''''''''''''''
            auditoria.InsertarTabla("TRANSFERNCIAENTREGA", funcion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA WITH(NOLOCK)", "CODTRANSFERENCIA", codigo, codEmpresa, True), " Entrega en fecha " & Now.ToShortDateString & " ", 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarEntrega")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' Deletes one controller by its internal code and audits it with the display code and
    ''' description passed in by the caller, not values read from the row.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCONTROLADOR")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ''''''''''''''''''Armamos la consulta'''''''''''''''''''''''''''''
            sql = "DELETE FROM CONTROLADOR WHERE CODCONTROLADOR = " & codigo & " "

            ''''''''''''''''''ejecutamos sql'''''''''''''''''''''''''''''
            cmd.CommandText = sql
            ' If the delete fails, for example because the controller is still referenced
            ' elsewhere, the exception leads to rollback and a return value of False.
            cmd.ExecuteNonQuery()
            ''''''''''''''''''Ejecutamos Auditoria'''''''''''''''''''''''''''''
            auditoria.InsertarTabla("CONTROLADOR", "" & numcodigo & "", "" & descripcion & "", 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCONTROLADOR")
            Catch ex2 As Exception
                If (Not myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the internal controller codes that belong to the given company; the parameter is a
    ''' company code, not a controller code.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' Clears the old rows first so repeated calls do not accumulate; a DataTable returned by
        ' an earlier call is emptied and refilled as well.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCONTROLADOR FROM CONTROLADOR WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' A failed query is raised to the caller once the connection has been closed.
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads the editable fields of one controller by internal code. The result has zero rows if
    ''' the code does not exist.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The LEFT OUTER JOIN keeps controllers with no user. ISNULL then gives USUARIO 0 and
        ' DESUSUARIO "", which matches the "0" used by Insertar and Modificar to mean no user.
        sql = " SELECT RTRIM(C.NUMCONTROLADOR)AS NUMCONTROLADOR, RTRIM(C.DESCONTROLADOR)AS DESCONTROLADOR,  " & _
              " ISNULL(C.ESTADOCONTROLADOR,0) AS ESTADOCONTROLADOR, ISNULL(U.CODUSUARIO,0) AS USUARIO, " & _
              " ISNULL((RTRIM(U.DESUSUARIO)), '') AS DESUSUARIO, ISNULL(C.ZONA,0) AS ZONA" & _
              " FROM CONTROLADOR C " & _
              " LEFT OUTER JOIN  USUARIO U ON  C.USUARIO = U.CODUSUARIO " & _
              " WHERE CODCONTROLADOR = " & codigo & ""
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
        ' The same cached table is returned on each call, so a caller that keeps it will see it
        ' change on the next lookup.
        Return dtDescripcion
    End Function
End Class
