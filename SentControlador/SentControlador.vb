' Records and reverts warehouse delivery checks against SQL Server for two kinds of document,
' sales (VENTAS) and transfers (TRANFERENCIA), and also inserts, updates, deletes and reads rows
' of the CONTROLADOR table. Each write method follows the same path: open the shared connection
' through ser, start a named ReadCommitted transaction, build one multi-statement SQL batch with
' numbered parameters, run it with a single ExecuteNonQuery, write an audit row through auditoria
' on the same command, then commit. Any exception rolls the transaction back and the method
' returns False. The Finally block always clears the parameters where it has a clear call and
' closes the connection. The two read methods fill class-level DataTables that are cleared and
' returned again on every call.
Imports BD
Imports Funcion

''' <summary>
''' Every method works on the same connection, command, transaction and SQL string fields, so calls
''' on one instance must not overlap: a second call would overwrite cmd.Transaction, the parameters
''' and sql while the first is still running.
''' </summary>
Public Class SentControlador
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Each method opens sqlc through ser.Abrir before it begins a transaction, and ser.Cerrar in
    ''' its Finally block closes the connection on every path.
    ''' </summary>
    Private ser As New BD.ABD
    Private sqlc As New SqlClient.SqlConnection
    Private cmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' Reassigned by every write method. It only refers to the transaction of the call in progress.
    ''' </summary>
    Private myTrans As SqlClient.SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Cleared at the start of each read, refilled and then returned. Callers get the same instance
    ''' every time, so a table kept from an earlier call is emptied and refilled by the next one.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter

    Public Function Insertar(
    codigo As String,
    descripcion As String,
    usuario As String,
    comision As String,
    nrocta As String,
    nroplanilla As String,
    inactivo As Integer,
    zona As Integer,
    codUsuario As Long,
    codEmpresa As Long
    ) As Boolean
        ' A usuario of "0" is the marker for no user. Below it becomes DBNull, so the column is
        ' stored as NULL instead of 0. DsRecorrerDescripcion maps a NULL user back to 0, which
        ' closes the round trip.
        If usuario = "0" Then
            usuario = "NULL"
        End If
        If comision = "" Then
            comision = 0
        End If


        ser.Abrir(sqlc)

        ' The transaction is given a name so that the Catch block can roll back by that same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCONTROLADOR")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new key is computed inside the batch itself. On an empty table ISNULL turns the
            ' missing MAX into 0, giving 1. If the highest CODCONTROLADOR is 17, the new row gets
            ' 18.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODCONTROLADOR), 0) + 1 FROM CONTROLADOR) " & _
             "INSERT INTO CONTROLADOR(CODCONTROLADOR, NUMCONTROLADOR, DESCONTROLADOR, " & _
             "USUARIO,ESTADOCONTROLADOR, CODUSUARIO, CODEMPRESA, FECGRA, ZONA)" & _
             " VALUES(@CODIGO, @NUMCONTROLADOR, @DESCONTROLADOR, @USUARIO, " & inactivo & "," & codUsuario & ", " & codEmpresa & ", GETDATE(), " & zona & ")"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If() swaps a Nothing argument for an empty string, so AddWithValue never receives
            ' Nothing for these text columns.
            cmd.Parameters.AddWithValue("@NUMCONTROLADOR", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESCONTROLADOR", If(descripcion, ""))
            ' CObj is needed so that both branches of If() share the Object type. Without it,
            ' DBNull and String have no common type.
            cmd.Parameters.AddWithValue("@USUARIO", If(usuario = "NULL", CObj(DBNull.Value), usuario))
            cmd.ExecuteNonQuery()
            ' The audit call reuses cmd, so the parameters used by the insert are removed first
            ' and cannot clash with the audit's own parameters.
            cmd.Parameters.Clear()
            ' cmd still carries myTrans when it is handed over. The three flags are 1,0,0 here,
            ' 0,1,0 in the modify and delivery methods, and 0,0,1 in the delete methods.
            auditoria.InsertarTabla("CONTROLADOR", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The rollback uses the name given at BeginTransaction. If the rollback throws as
                ' well, both inner paths still end in False, so the caller only ever sees success
                ' or failure.
                myTrans.Rollback("InsertarCONTROLADOR")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after Return True too, leaving cmd with no parameters and the connection closed
            ' for the next call.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(
    codigo As Long,
    numcodigo As String,
    descripcion As String,
    usuario As String,
    comision As String,
    nrocta As String,
    nroplanilla As String,
    iactivo As Integer,
    zona As Integer,
    codUsuario As Long,
    codEmpresa As Long
    ) As Boolean
        ser.Abrir(sqlc)
        ' Same "0" to NULL mapping as in Insertar. Here the connection is opened before the
        ' mapping, which does not change the result.
        If usuario = "0" Then
            usuario = "NULL"
        End If

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCONTROLADOR")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The row is found by the numeric key codigo. numcodigo is used only as the key of the
            ' audit record. NUMCONTROLADOR is not changed by this update.
            sql = "UPDATE CONTROLADOR SET " &
                "DESCONTROLADOR = @DESCONTROLADOR, " &
                "CODUSUARIO = " & codUsuario & ", " &
                 "USUARIO = @USUARIO," &
                 "ESTADOCONTROLADOR = " & iactivo & ", " &
                 "ZONA = " & zona & ", " &
                "FECGRA = GETDATE() WHERE CODCONTROLADOR = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCONTROLADOR", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@USUARIO", If(usuario = "NULL", CObj(DBNull.Value), usuario))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The audit record is written on the same command after the update, before the commit.
            auditoria.InsertarTabla("CONTROLADOR", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCONTROLADOR")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            ' Unlike Insertar, this method shows the full exception text in a message box before
            ' returning False.
            MsgBox(ex.ToString())
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function ModificarEntrega(
    codVenta As Long,
    dtEntrega As DataTable,
    codSucursal As Long,
    codEmpresa As Long,
    codPreparador As Long,
    codUsuario As Long,
    Entregado As Byte,
    Bulto As Long
    ) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim cantidad As String
            Dim codigoproducto As Long
            sql = ""
            cmd.Parameters.Clear()
            ' One UPDATE per delivered row is appended to sql, and all of them run in a single
            ' batch below. An empty table leaves only the final VENTAS update.
            For i = 0 To dtEntrega.Rows.Count - 1

                codigoproducto = dtEntrega.Rows(i).Item("CODPRODUCTO")
                cantidad = dtEntrega.Rows(i).Item("CANT_ENTREGADA")
                ' Converts a number typed with dot thousands and comma decimals into dot-decimal
                ' text. For example, "1.234,5" becomes "1234,5" and then "1234.5". The value is
                ' sent as a string parameter.
                cantidad = cantidad.Replace(".", "").Replace(",", ".")
                ' The WHERE clause requires an existing VENTASENTREGA row for this sale and
                ' product. A product with no earlier delivery row matches nothing, and nothing is
                ' inserted for it.
                sql = sql & "UPDATE VENTASENTREGA  " & vbCrLf & _
            " SET CANTIDAD = @CANTIDAD" & i & ", CODUSUARIO = " & codUsuario & ", " & vbCrLf & _
            " FECGRA = GETDATE() " & vbCrLf & _
            " WHERE CODVENTA = " & codVenta & " AND CODPRODUCTO =" & codigoproducto & vbCrLf
                ' The row index is added to the parameter name (@CANTIDAD0, @CANTIDAD1, and so on)
                ' so that every statement in the batch has its own quantity parameter.
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, cantidad)

            Next

            ' Appended after all row updates, so the sale header is updated by the same
            ' ExecuteNonQuery and the same transaction.
            sql = sql & " UPDATE VENTAS SET " & _
            " BULTO = " & Bulto & vbCrLf & _
            ",DEPOSITO_ENTREGADO =" & Entregado & vbCrLf & _
            ", CODPREPARADOR = " & codPreparador & _
            " WHERE CODVENTA =" & codVenta



            cmd.CommandText = sql
            ' The whole batch runs in one round trip. If any statement fails, the Catch block
            ' rolls back every statement in it.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The audit key is looked up through funcion.Validar_Tabla with the NUMVENTA column
            ' and this CODVENTA, read WITH(NOLOCK). The description includes today's short date.
            auditoria.InsertarTabla("Entrega de Mercaderias - Ventas", funcion.Validar_Tabla("NUMVENTA", "VENTAS WITH(NOLOCK)", "CODVENTA", codVenta, codEmpresa), " Moficicacion de entrega en fecha " + Now.ToShortDateString + " ", 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarEntrega")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error:" & vbCrLf & ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Transfer counterpart of ModificarEntrega. It updates TRANSFERENCIAENTREGA rows and the
    ''' TRANFERENCIA header, uses the same quantity conversion and parameter numbering, and has the
    ''' same limit that only existing product rows are updated.
    ''' </summary>
    Public Function ModificarTransferenciaEntrega(
    codTransferencia As Long,
    dtEntrega As DataTable,
    codSucursal As Long,
    codEmpresa As Long,
    codPreparador As Long,
    codUsuario As Long,
    Entregado As Byte,
    Bulto As Long
    ) As Boolean

        ser.Abrir(sqlc)

        ' This method reuses the transaction name "ModificarEntrega", and its Catch block rolls
        ' back with that same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim cantidad As String
            Dim codigoproducto As Long
            sql = ""
            cmd.Parameters.Clear()
            For i = 0 To dtEntrega.Rows.Count - 1

                codigoproducto = dtEntrega.Rows(i).Item("CODPRODUCTO")
                cantidad = dtEntrega.Rows(i).Item("CANT_ENTREGADA")
                cantidad = cantidad.Replace(".", "").Replace(",", ".")
                sql = sql & "UPDATE TRANSFERENCIAENTREGA  " & vbCrLf & _
            " SET CANTIDAD = @CANTIDAD" & i & ", CODUSUARIO = " & codUsuario & ", " & vbCrLf & _
            " FECGRA = GETDATE() " & vbCrLf & _
            " WHERE CODTRANSFERENCIA = " & codTransferencia & " AND CODPRODUCTO =" & codigoproducto & vbCrLf
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, cantidad)

            Next

            ' Header update for the transfer: the delivered flag, preparer and package count, in
            ' one statement after the detail updates.
            sql = sql & " UPDATE TRANFERENCIA SET /*ENTREGADO = " & Entregado & ",*/DEPOSITO_ENTREGADO =" & Entregado & vbCrLf & _
            ", CODPREPARADOR = " & codPreparador & _
            " , BULTO = " & Bulto & _
            " WHERE CODTRANSFERENCIA =" & codTransferencia
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Entrega de Mercaderias - Transferencia", funcion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA WITH(NOLOCK)", "CODTRANSFERENCIA", codTransferencia, codEmpresa), " Moficicacion de entrega en fecha " + Now.ToShortDateString + " ", 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarEntrega")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error:" & vbCrLf & ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function InsertarEntrega(
                  codVenta As Long,
                  dtEntrega As DataTable,
                  codSucursal As Long,
                  codEmpresa As Long,
                  codControlador As Long,
                  codUsuario As Long,
                  codPreparador As Long,
                  bulto As Long,
                  dtErrores As DataTable,
                  entregado As Byte
                  ) As Boolean

        ser.Abrir(sqlc)
        ' sql is reset before the loop because every statement below is appended to it.
        sql = ""
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim cantidad As String
            Dim codigoproducto As Long
            cmd.Parameters.Clear()
            For i = 0 To dtEntrega.Rows.Count - 1

                codigoproducto = dtEntrega.Rows(i).Item("CODPRODUCTO")
                cantidad = dtEntrega.Rows(i).Item("CANT_ENTREGADA")
                cantidad = cantidad.Replace(".", "").Replace(",", ".")



                ' Each INSERT works out its own CODENTREGA when it runs. Because the statements
                ' run one after another in the batch, each sees the rows inserted before it. If
                ' the table's highest value is 41, three products get 42, 43 and 44. An empty
                ' table starts at 1.
                sql = sql & "INSERT INTO VENTASENTREGA (CODENTREGA, CODVENTA, CODPRODUCTO,CANTIDAD, CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                              "FECGRA,OBSERVACION) VALUES(" & vbCrLf & _
                              " ISNULL((SELECT MAX(CODENTREGA)+1 FROM VENTASENTREGA WITH(NOLOCK)),1), " & codVenta & ", " & _
                              codigoproducto & " ,@CANTIDAD" & i & "," & vbCrLf & _
                              " " & codSucursal & ", CONVERT(VARCHAR(10), GETDATE(),103) , " & codUsuario & ", " & vbCrLf & _
                              " " & codEmpresa & ", GETDATE(),'') " & vbCrLf
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, cantidad)




            Next
            ' The DEPOSITOERROR header is created only when there are error rows, so a delivery
            ' without errors leaves that table untouched.
            If dtErrores.Rows.Count > 0 Then

                ' The header key is declared once and computed once. Every detail INSERT below
                ' reuses @CODDEPOSITOERROR, which links the detail rows to this header. TIPOERROR
                ' is 0 here, while InsertarErroresControlador writes 1.
                sql = sql & "DECLARE @CODDEPOSITOERROR NUMERIC(18,0)" & vbCrLf & _
                "SET @CODDEPOSITOERROR = ISNULL((SELECT MAX(CODDEPOSITOERROR)+1 FROM DEPOSITOERROR WITH(NOLOCK)),1) " & vbCrLf & _
                "INSERT INTO DEPOSITOERROR(CODDEPOSITOERROR,CODVENTA, FECHAERROR, FECGRA, TIPOERROR) VALUES(" & vbCrLf & _
                "@CODDEPOSITOERROR, " & codVenta & ", " & vbCrLf & _
                "CONVERT(VARCHAR(10),GETDATE(),103), " & vbCrLf & _
                "GETDATE(),0) " & vbCrLf
                Dim enfactura As String
                For j = 0 To dtErrores.Rows.Count - 1
                    codigoproducto = dtErrores.Rows(j).Item("CODPRODUCTO")
                    cantidad = dtErrores.Rows(j).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "").Replace(",", ".")
                    enfactura = dtErrores.Rows(j).Item("ENFACTURA")

                    ' Detail rows use @CANTERRORj and @ENFACTURAj instead of @CANTIDADj. Both
                    ' loops add parameters to the same command, so reusing @CANTIDAD0 would
                    ' duplicate a name already added by the delivery loop.
                    sql = sql & "INSERT INTO DEPOSITOERRORDETALLE (CODDEPOSITOERROR, CODPRODUCTO,CANTIDAD, EnFactura,DESCRIPCION) VALUES(" & vbCrLf & _
                       " @CODDEPOSITOERROR, " & codigoproducto & ",@CANTERROR" & j & ", @ENFACTURA" & j & ", NULL)" & " " & vbCrLf
                    ' Same comma-decimal conversion as the delivery quantities. DESCRIPCION is
                    ' written as NULL in this method.
                    cmd.Parameters.AddWithValue("@CANTERROR" & j, cantidad)
                    cmd.Parameters.AddWithValue("@ENFACTURA" & j, enfactura)


                Next

            End If


            ' Last statement of the batch: it stamps the sale with the preparer, controller,
            ' delivered flag and package count.
            sql = sql & "UPDATE VENTAS " & vbCrLf & "SET CODPREPARADOR =" & codPreparador & ", " & vbCrLf & "CODCONTROLADOR =" & codControlador & ", " & vbCrLf & "DEPOSITO_ENTREGADO =" & entregado & ", " & vbCrLf & "BULTO =" & bulto & " " & vbCrLf & "WHERE CODVENTA =" & codVenta
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Entrega de Mercaderias", funcion.Validar_Tabla("NUMVENTA", "VENTAS WITH(NOLOCK)", "CODVENTA", codVenta, codEmpresa), " Entrega en fecha " + Now.ToShortDateString + " ", 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarEntrega")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            MsgBox("Error:" & vbCrLf & ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' Transfer counterpart of InsertarEntrega. It writes TRANSFERENCIAENTREGA rows, an optional
    ''' TRANSFERENCIAERROR header with TIPOERROR 0 plus detail rows, and the TRANFERENCIA header,
    ''' all in one batch and one transaction named "InsertarEntrega".
    ''' </summary>
    Public Function InsertarTransferenciaEntrega(
                 codTransferencia As Long,
                 dtEntrega As DataTable,
                 codSucursal As Long,
                 codEmpresa As Long,
                 codControlador As Long,
                 codUsuario As Long,
                 codPreparador As Long,
                 bulto As Long,
                 dtErrores As DataTable,
                 entregado As Byte
                 ) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim cantidad As String
            Dim codigoproducto As Long
            cmd.Parameters.Clear()
            For i = 0 To dtEntrega.Rows.Count - 1

                codigoproducto = dtEntrega.Rows(i).Item("CODPRODUCTO")
                cantidad = dtEntrega.Rows(i).Item("CANT_ENTREGADA")
                cantidad = cantidad.Replace(".", "").Replace(",", ".")
                sql = sql & "INSERT INTO TRANSFERENCIAENTREGA (CODENTREGA, CODTRANSFERENCIA, CODPRODUCTO,CANTIDAD, CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                              "FECGRA,OBSERVACION) VALUES(" & vbCrLf & _
                              " ISNULL((SELECT MAX(CODENTREGA)+1 FROM TRANSFERENCIAENTREGA WITH(NOLOCK)),1), " & codTransferencia & ", " & _
                              codigoproducto & " ,@CANTIDAD" & i & "," & vbCrLf & _
                              " " & codSucursal & ", CONVERT(VARCHAR(10), GETDATE(),103) , " & codUsuario & ", " & vbCrLf & _
                              " " & codEmpresa & ", GETDATE(),'') " & vbCrLf
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, cantidad)


            Next
            ' As in InsertarEntrega, the error header and its @CODTRANSFERENCIAERROR key exist
            ' only when dtErrores has rows.
            If dtErrores.Rows.Count > 0 Then

                sql = sql & "DECLARE @CODTRANSFERENCIAERROR NUMERIC(18,0)" & vbCrLf & _
                "SET @CODTRANSFERENCIAERROR = ISNULL((SELECT MAX(CODTRANSFERENCIAERROR)+1 FROM TRANSFERENCIAERROR WITH(NOLOCK)),1) " & vbCrLf & _
                "INSERT INTO TRANSFERENCIAERROR(CODTRANSFERENCIAERROR,CODTRANSFERENCIA, FECHAERROR, FECGRA, TIPOERROR) VALUES(" & vbCrLf & _
                "@CODTRANSFERENCIAERROR, " & codTransferencia & ", " & vbCrLf & _
                "CONVERT(VARCHAR(10),GETDATE(),103), " & vbCrLf & _
                "GETDATE(),0) " & vbCrLf
                Dim enfactura As String
                For j = 0 To dtErrores.Rows.Count - 1
                    codigoproducto = dtErrores.Rows(j).Item("CODPRODUCTO")
                    cantidad = dtErrores.Rows(j).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "").Replace(",", ".")
                    enfactura = dtErrores.Rows(j).Item("ENFACTURA")
                    sql = sql & "INSERT INTO TRANSFERENCIAERRORDETALLE (CODTRANSFERENCIAERROR, CODPRODUCTO,CANTIDAD, EnFactura,DESCRIPCION) VALUES(" & vbCrLf & _
                        " @CODTRANSFERENCIAERROR, " & codigoproducto & ",@CANTERROR" & j & ", @ENFACTURA" & j & ", NULL)" & " " & vbCrLf
                    ' The @CANTERRORj names keep these parameters distinct from the @CANTIDADi
                    ' parameters added by the delivery loop on the same command.
                    cmd.Parameters.AddWithValue("@CANTERROR" & j, cantidad)
                    cmd.Parameters.AddWithValue("@ENFACTURA" & j, enfactura)

                Next

            End If


            ' The transfer header update closes the batch, so the deliveries, the errors and the
            ' header commit or roll back together.
            sql = sql & "UPDATE TRANFERENCIA " & vbCrLf & _
            "SET CODPREPARADOR =" & codPreparador & ", " & vbCrLf & _
            "CODCONTROLADOR =" & codControlador & ", " & vbCrLf & _
            "DEPOSITO_ENTREGADO =" & entregado & ", " & vbCrLf & _
            "BULTO = " & bulto & " " & vbCrLf & _
            "WHERE CODTRANSFERENCIA =" & codTransferencia & " " & vbCrLf

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Entrega de Mercaderias - Transferencia", funcion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA WITH(NOLOCK)", "CODTRANSFERENCIA", codTransferencia, codEmpresa), " Entrega en fecha " + Now.ToShortDateString + " ", 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarEntrega")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            MsgBox("Error:" & vbCrLf & ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Stores the controller's own error list for a sale as one DEPOSITOERROR header with TIPOERROR
    ''' 1 and its detail rows. When such a header already exists, its detail is replaced instead of
    ''' added to.
    ''' </summary>
    Public Function InsertarErroresControlador(
    codVenta As Long,
    codSucursal As Long,
    codEmpresa As Long,
    codUsuario As Long,
    dtErrores As DataTable
    ) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarErrores")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim cantidad, descripcion As String
            Dim codigoproducto As Long
            cmd.Parameters.Clear()
            ' The text passed to Validar_Tabla counts the TIPOERROR 1 headers of this sale. A
            ' result of 0 takes the branch that creates a new header; any other result reuses the
            ' existing one.
            If funcion.Validar_Tabla("''), COUNT(*) AS maximo FROM DEPOSITOERROR WHERE CODVENTA =" & codVenta & " AND ISNULL (TIPOERROR,0) = 1 ----------", "", "", "", codEmpresa) = 0 Then
                ' A new header gets MAX+1 as its key (1 on an empty table) and TIPOERROR 1, which
                ' keeps it apart from the TIPOERROR 0 headers written by InsertarEntrega.
                sql = "DECLARE @CODDEPOSITOERROR NUMERIC(18,0)" & vbCrLf & _
                "SET @CODDEPOSITOERROR = ISNULL((SELECT MAX(CODDEPOSITOERROR)+1 FROM DEPOSITOERROR WITH(NOLOCK)),1) " & vbCrLf & _
                "INSERT INTO DEPOSITOERROR(CODDEPOSITOERROR,CODVENTA, FECHAERROR, FECGRA, TIPOERROR) VALUES(" & vbCrLf & _
                "@CODDEPOSITOERROR, " & codVenta & ", " & vbCrLf & _
                "CONVERT(VARCHAR(10),GETDATE(),103), " & vbCrLf & _
                "GETDATE(),1) " & vbCrLf
            Else
                ' The existing header's key is read and its detail rows are deleted, so the
                ' inserts below leave only the new list. If no TIPOERROR 1 header is found, ISNULL
                ' yields 0. The delete then targets key 0, and the new detail rows are stored
                ' under 0.
                sql = "DECLARE @CODDEPOSITOERROR NUMERIC(18,0)" & vbCrLf & _
                                  "SET @CODDEPOSITOERROR = ISNULL((SELECT CODDEPOSITOERROR FROM DEPOSITOERROR WHERE CODVENTA = " & codVenta & "AND TIPOERROR = 1),0)" & vbCrLf & _
                "DELETE FROM DEPOSITOERRORDETALLE WHERE CODDEPOSITOERROR = @CODDEPOSITOERROR" & vbCrLf
            End If
            ' With an empty dtErrores, the first branch still creates an empty header, and the
            ' second branch clears all of the header's detail rows.
            If dtErrores.Rows.Count > 0 Then

                Dim enfactura As String
                For j = 0 To dtErrores.Rows.Count - 1
                    codigoproducto = dtErrores.Rows(j).Item("CODPRODUCTO")
                    cantidad = dtErrores.Rows(j).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "").Replace(",", ".")
                    enfactura = dtErrores.Rows(j).Item("ENFACTURA")
                    descripcion = dtErrores.Rows(j).Item("DESCRIPCION")
                    sql = sql & "INSERT INTO DEPOSITOERRORDETALLE (CODDEPOSITOERROR, CODPRODUCTO,CANTIDAD, EnFactura,DESCRIPCION) VALUES(" & vbCrLf & _
                        " @CODDEPOSITOERROR, " & codigoproducto & ",@CANTIDAD" & j & ", @ENFACTURA" & j & ", " & _
                        "@DESCRIPCION" & j & ")" & " " & vbCrLf
                    cmd.Parameters.AddWithValue("@CANTIDAD" & j, cantidad)
                    cmd.Parameters.AddWithValue("@ENFACTURA" & j, enfactura)
                    ' Unlike InsertarEntrega, the description of each error row is stored, passed
                    ' as its own numbered parameter.
                    cmd.Parameters.AddWithValue("@DESCRIPCION" & j, descripcion)
                Next

            End If

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The audit row is written after the batch on the same command, which still carries
            ' myTrans.
            auditoria.InsertarTabla("DEPOSITOERROR", funcion.Validar_Tabla("NUMVENTA", "VENTAS WITH(NOLOCK)", "CODVENTA", codVenta, codEmpresa), " Carga de Errores de Controlador " + Now.ToShortDateString + " ", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarErrores")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            MsgBox(ex.ToString())
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Transfer counterpart of InsertarErroresControlador. It keeps one TRANSFERENCIAERROR header
    ''' with TIPOERROR 1 per transfer and replaces its detail rows on each call.
    ''' </summary>
    Public Function InsertarErroresControladorTransferencia(
codTransferencia As Long,
codSucursal As Long,
codEmpresa As Long,
codUsuario As Long,
dtErrores As DataTable
) As Boolean

        ser.Abrir(sqlc)
        sql = ""
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarErrores")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim cantidad, descripcion As String
            Dim codigoproducto As Long
            cmd.Parameters.Clear()
            ' Same branch rule as the sales version: a count of 0 creates a new TIPOERROR 1
            ' header, otherwise the existing header's key is reused and its detail is cleared.
            If funcion.Validar_Tabla("''), COUNT(*) AS maximo FROM TRANSFERENCIAERROR WHERE CODTRANSFERENCIA =" & codTransferencia & " AND ISNULL (TIPOERROR,0) = 1 ----------", "", "", "", codEmpresa) = 0 Then
                sql = "DECLARE @CODTRANSFERENCIAERROR NUMERIC(18,0)" & vbCrLf & _
                "SET @CODTRANSFERENCIAERROR = ISNULL((SELECT MAX(CODTRANSFERENCIAERROR)+1 FROM TRANSFERENCIAERROR WITH(NOLOCK)),1) " & vbCrLf & _
                "INSERT INTO TRANSFERENCIAERROR(CODTRANSFERENCIAERROR,CODTRANSFERENCIA, FECHAERROR, FECGRA, TIPOERROR) VALUES(" & vbCrLf & _
                "@CODTRANSFERENCIAERROR, " & codTransferencia & ", " & vbCrLf & _
                "CONVERT(VARCHAR(10),GETDATE(),103), " & vbCrLf & _
                "GETDATE(),1) " & vbCrLf
            Else
                ' If no matching header is found, ISNULL makes the key 0, and both the delete and
                ' the inserts use 0.
                sql = "DECLARE @CODTRANSFERENCIAERROR NUMERIC(18,0)" & vbCrLf & _
                                  "SET @CODTRANSFERENCIAERROR = ISNULL((SELECT CODTRANSFERENCIAERROR FROM TRANSFERENCIAERROR WHERE CODTRANSFERENCIA = " & codTransferencia & "AND TIPOERROR = 1),0)" & vbCrLf & _
                "DELETE FROM TRANSFERENCIAERRORDETALLE WHERE CODTRANSFERENCIAERROR = @CODTRANSFERENCIAERROR" & vbCrLf
            End If
            If dtErrores.Rows.Count > 0 Then

                Dim enfactura As String
                For j = 0 To dtErrores.Rows.Count - 1
                    codigoproducto = dtErrores.Rows(j).Item("CODPRODUCTO")
                    cantidad = dtErrores.Rows(j).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "").Replace(",", ".")
                    enfactura = dtErrores.Rows(j).Item("ENFACTURA")
                    descripcion = dtErrores.Rows(j).Item("DESCRIPCION")
                    sql = sql & "INSERT INTO TRANSFERENCIAERRORDETALLE (CODTRANSFERENCIAERROR, CODPRODUCTO,CANTIDAD, EnFactura,DESCRIPCION) VALUES(" & vbCrLf & _
                        " @CODTRANSFERENCIAERROR, " & codigoproducto & ",@CANTIDAD" & j & ", @ENFACTURA" & j & ", " & _
                        "@DESCRIPCION" & j & ")" & " " & vbCrLf
                    cmd.Parameters.AddWithValue("@CANTIDAD" & j, cantidad)
                    cmd.Parameters.AddWithValue("@ENFACTURA" & j, enfactura)
                    cmd.Parameters.AddWithValue("@DESCRIPCION" & j, descripcion)
                Next

            End If

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("TRANSFERENCIAERROR", funcion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA WITH(NOLOCK)", "CODTRANSFERENCIA", codTransferencia, codEmpresa), " Carga de Errores de Controlador - Transferencia " + Now.ToShortDateString + " ", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarErrores")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            MsgBox(ex.ToString())
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Undoes a sale's delivery check. It deletes the delivery rows, clears the delivery columns on
    ''' VENTAS, and removes every error header of the sale with its detail rows, whatever the
    ''' TIPOERROR.
    ''' </summary>
    Public Function EliminarEntrega(
    codigo As Long,
    codUsuario As Long,
    codEmpresa As Long
    ) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The VENTAS columns are set back to NULL instead of 0, so the sale reads as never
            ' checked.
            sql = "DELETE FROM VENTASENTREGA WHERE CODVENTA = " & codigo & " " & vbCrLf &
              "   UPDATE VENTAS SET DEPOSITO_ENTREGADO = NULL, CODCONTROLADOR = NULL ,  CODPREPARADOR = NULL,  BULTO = NULL WHERE CODVENTA = " & codigo & vbCrLf

            ' The detail rows are deleted before the headers. The subquery finds the detail
            ' through DEPOSITOERROR, so deleting the headers first would leave the detail rows
            ' orphaned.
            sql = sql & "DELETE FROM DEPOSITOERRORDETALLE WHERE CODDEPOSITOERROR IN " & _
            "(SELECT (CODDEPOSITOERROR) FROM DEPOSITOERROR WHERE CODVENTA = " & codigo & " ) " & vbCrLf & _
            "DELETE FROM DEPOSITOERROR WHERE CODVENTA = " & codigo

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The audit flags are 0,0,1 for this delete. The key is the sale's NUMVENTA, looked up
            ' before the commit.
            auditoria.InsertarTabla("VENTASENTREGA", funcion.Validar_Tabla("NUMVENTA", "VENTAS WITH(NOLOCK)", "CODVENTA", codigo, codEmpresa), " Entrega en fecha " + Now.ToShortDateString + " ", 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarEntrega")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            Return False
        Finally
            ' This method and the delete methods below do not clear cmd.Parameters. The methods
            ' that add parameters clear them before they build their own.
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Transfer counterpart of EliminarEntrega, with the same order: delivery rows first, then the
    ''' header reset, then error detail before error headers.
    ''' </summary>
    Public Function EliminarTransferenciaEntrega(
  codigo As Long,
  codUsuario As Long,
  codEmpresa As Long
  ) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarEntrega")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM TRANSFERENCIAENTREGA WHERE CODTRANSFERENCIA = " & codigo & " " & vbCrLf &
              "   UPDATE TRANFERENCIA SET DEPOSITO_ENTREGADO = NULL, CODCONTROLADOR = NULL ,  CODPREPARADOR = NULL,  BULTO = NULL WHERE CODTRANSFERENCIA = " & codigo & vbCrLf

            sql = sql & "DELETE FROM TRANSFERENCIAERRORDETALLE WHERE CODTRANSFERENCIAERROR IN " & _
            "(SELECT (CODTRANSFERENCIAERROR) FROM TRANSFERENCIAERROR WHERE CODTRANSFERENCIA = " & codigo & " ) " & vbCrLf & _
            "DELETE FROM TRANSFERENCIAERROR WHERE CODTRANSFERENCIA = " & codigo

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("TRANSFERNCIAENTREGA", funcion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA WITH(NOLOCK)", "CODTRANSFERENCIA", codigo, codEmpresa), " Entrega en fecha " + Now.ToShortDateString + " ", 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarEntrega")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Deletes one CONTROLADOR row by its numeric key. numcodigo and descripcion are used only for
    ''' the audit record.
    ''' </summary>
    Public Function Eliminar(
    codigo As Long,
    numcodigo As String,
    descripcion As String,
    codUsuario As Long,
    codEmpresa As Long
    ) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCONTROLADOR")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM CONTROLADOR WHERE CODCONTROLADOR = " & codigo & " "


            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The audit flags are 0,0,1, matching the other delete methods.
            auditoria.InsertarTabla("CONTROLADOR", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCONTROLADOR")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' The argument is compared with CODEMPRESA, so this returns the CONTROLADOR codes of one
    ''' company, not a single controller.
    ''' </summary>
    Public Function DsRecorrerCodigo(codigo As Long) As DataTable
        ' Fill adds rows to whatever the table already holds. Clearing first keeps rows from
        ' earlier calls out of the result.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The company code is placed into the SQL text as a Long, so only digits and a possible
        ' minus sign can reach the query.
        sql = "SELECT CODCONTROLADOR FROM CONTROLADOR WHERE CODEMPRESA = " & codigo & ""


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' The adapter opens no connection of its own here, because ser.Abrir has already
            ' opened sqlc.
            da = New SqlClient.SqlDataAdapter(cmd)
            ' Errors reach the caller, so a failed query is not mistaken for an empty result.
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw

        Finally
            ser.Cerrar(sqlc)
        End Try
        ' Returns the class-level table itself, not a copy.
        Return dtCodigo

    End Function

    ''' <summary>
    ''' Reads one controller by CODCONTROLADOR, with its linked user name, into the shared
    ''' dtDescripcion table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The LEFT OUTER JOIN keeps controllers that have no user. For such a row, the ISNULL
        ' calls give USUARIO 0 and DESUSUARIO '', which is the same "0" that Insertar and
        ' Modificar turn back into NULL. Text columns are right-trimmed, and ESTADOCONTROLADOR and
        ' ZONA default to 0.
        sql = " SELECT RTRIM(C.NUMCONTROLADOR)AS NUMCONTROLADOR, RTRIM(C.DESCONTROLADOR)AS DESCONTROLADOR,  " & _
          " ISNULL(C.ESTADOCONTROLADOR,0) AS ESTADOCONTROLADOR, ISNULL(U.CODUSUARIO,0) AS USUARIO, " & _
          " ISNULL((RTRIM(U.DESUSUARIO)), '') AS DESUSUARIO, ISNULL(C.ZONA,0) AS ZONA " & _
        " FROM CONTROLADOR C " & _
         " LEFT OUTER JOIN " & _
         " USUARIO U ON " & _
         " C.USUARIO = U.CODUSUARIO " & _
         " WHERE CODCONTROLADOR = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' As in DsRecorrerCodigo, a failure reaches the caller as an exception.
            da.Fill(dtDescripcion)
        Catch ex As Exception
            Throw

        Finally
            ser.Cerrar(sqlc)
        End Try
        ' Like DsRecorrerCodigo, this returns the same table instance that the next call clears.
        Return dtDescripcion

    End Function

End Class
