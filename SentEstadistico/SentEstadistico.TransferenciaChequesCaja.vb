' Records which cheques in a cash-box transfer are confirmed, undoes a confirmation, and reads
' statistical records. The TIPO column of each detail row decides the table: "CR" goes to
' CHEQUERECIBIDO, any other value to CAJACHEQUESRECIBIDOS. The two write methods open a connection
' through BD.ABD and run every statement in one transaction. They then hand the same command to
' auditoria.InsertarMovimiento, commit and return True, or roll back and return False. The read
' methods fill a DataSet and close the connection. cnn, cmd, myTrans, sql, da and ds are not local
' to any method, so calls must not overlap on one instance.
Imports BD
Imports System.Data.SqlClient


Partial Public Class SentEstadistico

#Region "Modificar Conciliar Debitos"
    ''' <summary>
    ''' Replaces the transfer detail of codconfirmacion with the rows marked CONFIRMAR, then makes
    ''' CONFIRMADO of every listed cheque follow its CONFIRMAR flag. For example, a row with
    ''' CONFIRMAR = False and TIPO "CR" gets CONFIRMADO = 1 in the first pass and CONFIRMADO = 0 in
    ''' the second, so it ends at 0. Returns True only after the commit.
    ''' </summary>
    Public Function ModificarTransferenciaChequesCaja(ByVal codconfirmacion As String, ByVal detalle As DataTable, _
                                         ByVal hastafecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal numcaja As String, ByVal sucursal As String, ByVal ipmaquina As String, _
                                         ByVal tipocomprobante As String, ByVal numcomprobante As String, ByVal fechaconfirmacion As String, ByVal numcajadestino As String) As Boolean

        Dim numero As String = numcomprobante
        Dim cantreg As Integer
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        ' The transaction name must match the one given to Rollback in the Catch block.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConciliarDebitos")
        ' Every statement in this method runs on this one command, so it must carry the open
        ' transaction before it executes.
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        sql = ""
        Try
            sql = ""
            ' Clearing the old detail first means that calling the method again with the same
            ' table leaves one row per confirmed cheque, not duplicates.
            sql = "DELETE TRANSFERENCIACHEQUEDETALLE WHERE CODCONFIRMACION = @CODCONFIRMACION "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@CODCONFIRMACION", codconfirmacion))
            cmd.ExecuteNonQuery()

            ' When the table has no rows, this loop does nothing.
            For i = 0 To detalle.Rows.Count - 1
                sql = ""
                ' Each iteration builds a different statement, so the parameters from the last row
                ' are removed first.
                cmd.Parameters.Clear()
                Dim fecha As String
                If detalle.Rows(i)("CONFIRMAR") = True Then
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                    "DECLARE @FECHA VARCHAR(10) " & _
                    "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                    "INSERT INTO TRANSFERENCIACHEQUEDETALLE(CODTRANSFERENCIA,NUMCHEQUE,CODBANCO,FECHAVCTO,IMPORTE, TABLA,OBS,CODMONEDA,CODCOBRADOR,LIBRADOR ) " & _
                    "VALUES (@CODCONFIRMACION, @NUMCHEQUE, @CODBANCO, @VENCIMIENTO, @IMPORTE, @TIPO, @OBSERVACION,  @CODMONEDA, @CODCOBRADOR, @LIBRADOR ) "
                    cmd.Parameters.Add(New SqlParameter("@CODCONFIRMACION", codconfirmacion))
                    ' The amount must use a dot for thousands and a comma for decimals. For
                    ' example, "1.234,50" becomes "1234,50" and then "1234.50". It is sent as text
                    ' for the server to convert.
                    cmd.Parameters.Add(New SqlParameter("@IMPORTE", CStr(detalle.Rows(i)("IMPORTE")).Replace(".", "").Replace(",", ".")))
                    cmd.Parameters.Add(New SqlParameter("@NUMCHEQUE", detalle.Rows(i)("NUMCHEQUE").ToString()))
                    cmd.Parameters.Add(New SqlParameter("@CODBANCO", detalle.Rows(i)("CODBANCO")))
                    cmd.Parameters.Add(New SqlParameter("@VENCIMIENTO", detalle.Rows(i)("VENCIMIENTO").ToString()))
                    cmd.Parameters.Add(New SqlParameter("@TIPO", detalle.Rows(i)("TIPO").ToString()))
                    cmd.Parameters.Add(New SqlParameter("@OBSERVACION", detalle.Rows(i)("OBSERVACION").ToString()))
                    cmd.Parameters.Add(New SqlParameter("@CODMONEDA", detalle.Rows(i)("CODMONEDA")))
                    cmd.Parameters.Add(New SqlParameter("@CODCOBRADOR", detalle.Rows(i)("CODCOBRADOR")))
                    cmd.Parameters.Add(New SqlParameter("@LIBRADOR", detalle.Rows(i)("LIBRADOR").ToString()))
                Else
                    ' Only rows that are not confirmed reach this branch, and their cheque is
                    ' moved to numcaja.
                    If detalle.Rows(i)("TIPO") = "CR" Then
                        sql = sql & "UPDATE CHEQUERECIBIDO  " & _
                                    "SET NUMCAJA = @NUMCAJA, " & _
                                    "CONFIRMADO = 1  " & _
                                    "WHERE NUMCHEQUE = @NUMCHEQUE  " & _
                                    "AND CODBANCO = @CODBANCO AND CODEMPRESA = @CODEMPRESA "
                    Else
                        sql = sql & "UPDATE CAJACHEQUESRECIBIDOS  " & _
                                    "SET NUMCAJA = @NUMCAJA, " & _
                                    "CONFIRMADO = 1  " & _
                                    "WHERE NUMCHEQUE = @NUMCHEQUE  " & _
                                    "AND CODBANCO = @CODBANCO AND CODEMPRESA = @CODEMPRESA "
                    End If
                    cmd.Parameters.Add(New SqlParameter("@NUMCAJA", numcaja))
                    cmd.Parameters.Add(New SqlParameter("@NUMCHEQUE", detalle.Rows(i)("NUMCHEQUE").ToString()))
                    cmd.Parameters.Add(New SqlParameter("@CODBANCO", detalle.Rows(i)("CODBANCO")))
                    cmd.Parameters.Add(New SqlParameter("@CODEMPRESA", codEmpresa))
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' The second pass sends one batch for all rows. @NUMCAJA and @CODEMPRESA are shared by
            ' every row, and each row adds its own suffixed pair, such as @NUMCHEQUE3 and
            ' @CODBANCO3 for i = 3. SQL Server accepts at most 2100 parameters, so 2 + 2n ≤ 2100
            ' limits one call to 1049 rows.
            sql = ""
            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@NUMCAJA", numcaja))
            cmd.Parameters.Add(New SqlParameter("@CODEMPRESA", codEmpresa))
            For i = 0 To detalle.Rows.Count - 1
                If detalle.Rows(i)("CONFIRMAR") = True Then
                    ' Confirmed rows get CONFIRMADO = 1 and the others get 0. The batch overwrites
                    ' what the first loop set.
                    If detalle.Rows(i)("TIPO") = "CR" Then
                        sql = sql & "UPDATE CHEQUERECIBIDO  " & _
                                    "SET NUMCAJA = @NUMCAJA, " & _
                                    "CONFIRMADO = 1  " & _
                                    "WHERE NUMCHEQUE = @NUMCHEQUE" & i & "  " & _
                                    "AND CODBANCO = @CODBANCO" & i & " AND CODEMPRESA = @CODEMPRESA "
                    Else
                        sql = sql & "UPDATE CAJACHEQUESRECIBIDOS  " & _
                                    "SET NUMCAJA = @NUMCAJA, " & _
                                    "CONFIRMADO = 1  " & _
                                    "WHERE NUMCHEQUE = @NUMCHEQUE" & i & "  " & _
                                    "AND CODBANCO = @CODBANCO" & i & " AND CODEMPRESA = @CODEMPRESA "
                    End If

                Else
                    If detalle.Rows(i)("TIPO") = "CR" Then
                        sql = sql & "UPDATE CHEQUERECIBIDO  " & _
                                     "SET NUMCAJA = @NUMCAJA, " & _
                                     "CONFIRMADO = 0  " & _
                                     "WHERE NUMCHEQUE = @NUMCHEQUE" & i & "  " & _
                                     "AND CODBANCO = @CODBANCO" & i & " AND CODEMPRESA = @CODEMPRESA "
                    Else
                        sql = sql & "UPDATE CAJACHEQUESRECIBIDOS  " & _
                                    "SET NUMCAJA = @NUMCAJA, " & _
                                    "CONFIRMADO = 0  " & _
                                    "WHERE NUMCHEQUE = @NUMCHEQUE" & i & "  " & _
                                    "AND CODBANCO = @CODBANCO" & i & " AND CODEMPRESA = @CODEMPRESA "
                    End If
                End If
                cmd.Parameters.Add(New SqlParameter("@NUMCHEQUE" & i, detalle.Rows(i)("NUMCHEQUE").ToString()))
                cmd.Parameters.Add(New SqlParameter("@CODBANCO" & i, detalle.Rows(i)("CODBANCO")))
                ' cantreg counts every row, confirmed or not, and is passed to the audit as the
                ' number of records.
                cantreg = cantreg + 1
            Next
            ' With an empty table, sql is still "" here. ExecuteNonQuery then throws, so the
            ' rollback runs and the result is False.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Insertar Auditoria
            cmd.Parameters.Clear()
            ' cmd still carries the connection and transaction, and its parameters were just
            ' cleared, so the audit call starts from an empty parameter list.
            Call auditoria.InsertarMovimiento("Modificar Confirmarcion Cheques", "", "Confirmacion = " & numero & " ", "" & numero & "", "", "", "", fechaconfirmacion, _
                                        Now.ToShortDateString, "", "", cantreg, 0, 1, 0, codUsuario, codEmpresa, cmd)


            myTrans.Commit()
            ModificarTransferenciaChequesCaja = True
        Catch ex As Exception
            ' The full exception text is shown to the user before the rollback is tried.
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("ConciliarDebitos")
            Catch ex1 As Exception
                ' If the rollback itself fails, the method returns False here or at the next
                ' False. The Finally block runs in both cases.
                If Not myTrans.Connection Is Nothing Then
                    ModificarTransferenciaChequesCaja = False
                    Exit Function
                End If
            End Try
            ModificarTransferenciaChequesCaja = False
        Finally
            ' Runs on every path, including the early Exit Function, so the connection is always
            ' handed back to Cerrar.
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region

#Region "Recorrer Confirmacion Descripcion"
    ''' <summary>
    ''' tipoproveedor is a String compared with 0, so VB converts it to a number. "0" joins
    ''' ESTADISTICO to PROVEEDOR, and any other number joins to LABORATORIO. Text that is not
    ''' numeric throws, and the Finally block still closes the connection. Style 103 formats dates
    ''' as dd/mm/yyyy. NOMBRE and APELLIDO are joined with no space, so "Ana" and "Paz" give
    ''' "AnaPaz".
    ''' </summary>
    Public Function DsRecorrerDescripcionConfirmacion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long, ByVal tipoproveedor As String) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        Try
        sql = ""
        If tipoproveedor = 0 Then
            ' The code and company values are placed in the text as Long values. Only
            ' TIPOPROVEEDOR is sent as a parameter.
            sql = "SELECT E.CODESTADISTICO, RTRIM(E.NUMESTADISTICO) AS NUMESTADISTICO, CONVERT(varchar(10),E.FECHAPEDIDO,103) AS FECHAPEDIDO, " & vbNewLine & _
                    "CONVERT(varchar(10),E.FECHAESTADISTICO,103) AS FECHAESTADISTICO, (RTRIM(P.NOMBRE) + RTRIM(P.APELLIDO)) AS DESPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & vbNewLine & _
                    "E.CODPROVEEDOR AS CODPROVEEDOR, E.TIPOPROVEEDOR AS TIPOPROVEEDOR " & vbNewLine & _
                    "FROM ESTADISTICO E " & vbNewLine & _
                    "INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = E.CODPROVEEDOR " & vbNewLine & _
                    "WHERE(CODESTADISTICO = " & codigo_de_busqueda & " AND TIPOPROVEEDOR = @TIPOPROVEEDOR AND E.CODEMPRESA = " & cod_empresa & ")"

        Else
            sql = "SELECT E.CODESTADISTICO,RTRIM(E.NUMESTADISTICO) AS NUMESTADISTICO, CONVERT(varchar(10),E.FECHAPEDIDO,103) AS FECHAPEDIDO, " & vbNewLine & _
                    "CONVERT(varchar(10),E.FECHAESTADISTICO,103) AS FECHAESTADISTICO, RTRIM(L.DESLABORATORIO) AS DESPROVEEDOR, RTRIM(L.NUMLABORATORIO) AS NUMPROVEEDOR, " & vbNewLine & _
                    "E.CODPROVEEDOR AS CODPROVEEDOR, E.TIPOPROVEEDOR AS TIPOPROVEEDOR " & vbNewLine & _
                    "FROM ESTADISTICO E " & vbNewLine & _
                    "INNER JOIN LABORATORIO L ON L.CODLABORATORIO = E.CODPROVEEDOR " & vbNewLine & _
                    "WHERE(CODESTADISTICO = " & codigo_de_busqueda & " AND TIPOPROVEEDOR = @TIPOPROVEEDOR AND E.CODEMPRESA = " & cod_empresa & ")"
        End If

        da = New SqlDataAdapter
        da = New SqlDataAdapter(sql, cnn)
        ' The parameter has to be added to the adapter's select command before Fill runs the
        ' query.
        da.SelectCommand.Parameters.Add(New SqlParameter("@TIPOPROVEEDOR", tipoproveedor))
        ds = New DataSet
        da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        ' Returns the DataSet filled above. There is no Catch, so errors reach the caller instead
        ' of an empty result.
        Return ds
    End Function
#End Region

#Region "Eliminar Confirmacion"
    ''' <summary>
    ''' Undoes a confirmation. Every listed cheque is set to numcaja with CONFIRMADO = 0, its detail
    ''' rows and header row are deleted, and an audit entry is written, all in one transaction. The
    ''' result is False on any failure, otherwise True.
    ''' </summary>
    Public Function EliminarConfirmacion(ByVal codconfirmacion As String, ByVal detalle As DataTable, _
                                        ByVal numcaja As String, ByVal codEmpresa As String, _
                                        ByVal numero As String, ByVal codusuario As String, ByVal fechaconfirmacion As String) As Boolean
        cnn = ser.Abrir
        sql = ""
        Dim cantreg As Long
        Try
            cmd = New SqlCommand
            ' This transaction has no name, so Rollback below is called without one.
            myTrans = cnn.BeginTransaction()
            cmd.Transaction = myTrans
            ' Same scheme as the batch in ModificarTransferenciaChequesCaja: two shared parameters
            ' plus one suffixed pair per row, for example @NUMCHEQUE0 and @CODBANCO0.
            cmd.Parameters.Add(New SqlParameter("@NUMCAJA", numcaja))
            cmd.Parameters.Add(New SqlParameter("@CODEMPRESA", codEmpresa))
            For i = 0 To detalle.Rows.Count - 1
                ' Every row here is reset, whatever its CONFIRMAR value.
                If detalle.Rows(i)("TIPO") = "CR" Then
                    sql = sql & "UPDATE CHEQUERECIBIDO  " & _
                                "SET NUMCAJA = @NUMCAJA, " & _
                                "CONFIRMADO = 0  " & _
                                "WHERE NUMCHEQUE = @NUMCHEQUE" & i & "  " & _
                                "AND CODBANCO = @CODBANCO" & i & " AND CODEMPRESA = @CODEMPRESA "
                Else
                    sql = sql & "UPDATE CAJACHEQUESRECIBIDOS  " & _
                                "SET NUMCAJA = @NUMCAJA, " & _
                                "CONFIRMADO = 0  " & _
                                "WHERE NUMCHEQUE = @NUMCHEQUE" & i & "  " & _
                                "AND CODBANCO = @CODBANCO" & i & " AND CODEMPRESA = @CODEMPRESA "
                End If
                cmd.Parameters.Add(New SqlParameter("@NUMCHEQUE" & i, detalle.Rows(i)("NUMCHEQUE").ToString()))
                cmd.Parameters.Add(New SqlParameter("@CODBANCO" & i, detalle.Rows(i)("CODBANCO")))

                cantreg = cantreg + 1
            Next

            cmd.CommandText = sql
            ' The connection is set only here, which is still before the first execution, the only
            ' point where it is needed.
            cmd.Connection = cnn
            ' An empty table leaves sql empty, so this call throws and the method returns False.
            cmd.ExecuteNonQuery()

            sql = ""
            ' The detail rows are removed before the header row in CONFIRMARCHEQUE.
            sql = "DELETE CONFIRMARCHEQUEDETALLE WHERE CODCONFIRMACION = @CODCONFIRMACION "

            ' Each new command must be given the transaction again, or it cannot run on the
            ' connection while the transaction is open.
            cmd = New SqlCommand(sql, cnn)
            cmd.Transaction = myTrans
            cmd.Parameters.Add(New SqlParameter("@CODCONFIRMACION", codconfirmacion))
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CONFIRMARCHEQUE WHERE CODCONFIRMACION = @CODCONFIRMACION"

            cmd = New SqlCommand(sql, cnn)
            cmd.Transaction = myTrans
            cmd.Parameters.Add(New SqlParameter("@CODCONFIRMACION", codconfirmacion))
            cmd.ExecuteNonQuery()

            'Insertar Auditoria
            cmd.Parameters.Clear()
            ' cantreg is the number of cheques reset above.
            Call auditoria.InsertarMovimiento("Eliminar Confirmarcion Cheques", "", "Confirmacion = " & numero & " ", "" & numero & "", "", "", "", fechaconfirmacion, _
                                    Now.ToShortDateString, "", "", cantreg, 0, 0, 1, codusuario, codEmpresa, cmd)
            myTrans.Commit()

        Catch ex As Exception
            Try
                ' A failed rollback is ignored, so the caller sees only False.
                myTrans.Rollback()
            Catch ex1 As Exception
            End Try
            ' Return False still runs the Finally block before the method leaves.
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        ' Reached only when the Try block finished without an exception.
        Return True

    End Function
#End Region

#Region "Recorrer Codigo Confirmacion"
    ''' <summary>
    ''' Lists every CODESTADISTICO for one company. The Long is put into the SQL text, so it
    ''' contributes only digits and an optional minus sign.
    ''' </summary>
    Public Function DsRecorrerCodigoConfirmacion(ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CODESTADISTICO FROM ESTADISTICO WHERE CODEMPRESA = " & cod_empresa & "", cnn)
        ds = New DataSet
        da.Fill(ds)
        ' This method has no Try block, so Cerrar is reached only when Fill succeeds.
        ser.Cerrar(cnn)
        Return ds
    End Function
#End Region

End Class
