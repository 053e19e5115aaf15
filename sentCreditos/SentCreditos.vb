' Stores bank deposit credits (CREDITOS rows) with the received cheques linked to them and an
' optional banknote breakdown, and sets or clears their reconciliation date. Every write method
' opens its own connection through BD.ABD and runs its SQL batches and an audit entry on one named
' transaction. It commits on success; on any exception it shows a message box, rolls back and
' returns False, and it closes the connection in Finally. The read methods fill DataSets or
' DataTables, and Modificar chooses its breakdown path from the CODDESGLOSE column that
' DsRecorrerBilletes returns. Connection, command, transaction and result tables are instance
' fields, so each call on an instance overwrites what the previous call left in them.
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Math

Public Class SentCreditos
    ''' <summary>
    ''' Holds the batch text being built; every method resets it before concatenating its
    ''' statements.
    ''' </summary>
    Dim sql As String
    ''' <summary>
    ''' Maximo supplies the next credit code and Descripcion_Tabla turns codes into the descriptive
    ''' text sent to the audit.
    ''' </summary>
    Dim sentfuncion As New Funcion.Funcion
    ''' <summary>
    ''' Receives, at the end of every write method, the command that is still bound to the open
    ''' transaction.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Only the read methods create this command. Conciliar and Desconciliar reuse it, while
    ''' Insertar, Eliminar and Modificar declare a local cmd that hides it.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    ''' <summary>
    ''' Reassigned by every write method, together with cnn, so it always refers to the most recent
    ''' call's transaction.
    ''' </summary>
    Dim myTrans As Data.SqlClient.SqlTransaction
    Dim strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture used to turn Now into text in strFecha at the start of each
    ''' write.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As DateTime
    ''' <summary>
    ''' Replaced by a new table in DsConciliar and DsDesconciliar, so each of those calls returns a
    ''' separate object.
    ''' </summary>
    Dim dtCodigo As New DataTable
    Dim dtCodigoD As New DataTable
    Dim i As Integer

    ''' <summary>
    ''' These three tables are created once per instance and only emptied with Rows.Clear before
    ''' refilling. Each call therefore returns the same object, and dtDatosCheque is shared by both
    ''' cheque lookups.
    ''' </summary>
    Dim dtCheques As New DataTable("CHEQUES")
    Dim dtDatosCheque As New DataTable("DATOSCHEQUE")
    Dim dtBilletes As New DataTable("BILLETES")

    ''' <summary>
    ''' Inserts one credit with its cheque links and optional banknote breakdown, then writes the
    ''' audit entry. It returns True only after Commit succeeds.
    ''' </summary>
    Public Function Insertar(ByVal numcuenta As String, ByVal FechaVenta As String, ByVal CodMoneda As Long, ByVal CodBanco As Long, ByVal CodTipoCredito As Long, ByVal numdeposito As String, ByVal FECHA As String, ByVal numcedula As String, ByVal Importe As String, ByVal efectivo As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                               ByVal codusuario As Integer, ByVal codempresa As Integer, ByVal detalle As String, ByVal codsucursal As Long, ByVal dtDetalle As DataTable, ByVal dtBilletes As DataTable) As Boolean
        cnn = New SqlConnection
        Dim cmd As SqlClient.SqlCommand
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        cmd = cnn.CreateCommand
        Dim codigo As Long
        ' The code is read as MAX(codcredito)+1 before the transaction begins, so a highest code
        ' of 41 gives 42. That value is then concatenated as a literal into the credit row and
        ' every child row.
        codigo = sentfuncion.Maximo("codcredito", "Creditos") + 1
        b = Now
        strFecha = b.ToString(formato)
        ' The transaction is named so the catch block can roll it back by name. The command must
        ' be attached to it, because ADO.NET refuses to execute a command without its transaction
        ' on a connection that has a pending local transaction.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CreditosInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Numeric codes are concatenated directly and text values go through parameters. The
            ' VALUES list stops after @Fecha so the branch below can supply either @FechaVenta or
            ' NULL.
            sql = "INSERT INTO CREDITOS (CODCREDITO, NUMCUENTA, CODMONEDA, CODTIPOCREDITO, NUMDEPOSITO, FECHA, FECHAVENTA, NUMCEDULA, IMPORTE, EFECTIVO, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA, CODBANCO, DETALLE) " & _
                " VALUES ( " & codigo & " , @NumCuenta, " & CodMoneda & " , " & CodTipoCredito & ", @NumDeposito, @Fecha,"
            ' In VB a string that is Nothing compares equal to "", so a missing sale date and an
            ' empty one both store NULL.
            If FechaVenta <> "" Then
                sql = sql & "@FechaVenta, " & _
                            "@NumCedula, @Importe, " & _
                            "@Efectivo,  @Cotizacion1, @Cotizacion2, " & codusuario & " ," & codempresa & ", GETDATE (), " & CodBanco & ", @Detalle)"
                cmd.Parameters.Add("@FechaVenta", SqlDbType.VarChar).Value = FechaVenta
            Else
                sql = sql & "NULL, " & _
                            "@NumCedula, @Importe, " & _
                            "@Efectivo,  @Cotizacion1, @Cotizacion2, " & codusuario & " ," & codempresa & ", GETDATE (), " & CodBanco & ", @Detalle)"
            End If
            ' If(x, "") replaces Nothing with an empty string so every parameter carries a value.
            ' All values are sent as VarChar and converted by the server to the column types.
            cmd.Parameters.Add("@NumCuenta", SqlDbType.VarChar).Value = If(numcuenta, "")
            cmd.Parameters.Add("@NumDeposito", SqlDbType.VarChar).Value = If(numdeposito, "")
            cmd.Parameters.Add("@Fecha", SqlDbType.VarChar).Value = If(FECHA, "")
            cmd.Parameters.Add("@NumCedula", SqlDbType.VarChar).Value = If(numcedula, "")
            cmd.Parameters.Add("@Importe", SqlDbType.VarChar).Value = If(Importe, "")
            cmd.Parameters.Add("@Efectivo", SqlDbType.VarChar).Value = If(efectivo, "")
            cmd.Parameters.Add("@Cotizacion1", SqlDbType.VarChar).Value = If(cotizacion1, "")
            cmd.Parameters.Add("@Cotizacion2", SqlDbType.VarChar).Value = If(cotizacion2, "")
            cmd.Parameters.Add("@Detalle", SqlDbType.VarChar).Value = If(detalle, "")

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Each cheque row becomes its own statement on the same command. Parameters are not
            ' cleared between rows, so their names carry the index i to stay unique. The link code
            ' is MAX+1 computed inside the statement: with a highest link code of 15, the first
            ' cheque gets 16 and the next gets 17.
            If dtDetalle IsNot Nothing Then
                For i As Integer = 0 To dtDetalle.Rows.Count - 1
                    sql = ""
                    sql = " DECLARE @CODAFECTADA NUMERIC(18) " & _
                          "SET @CODAFECTADA = (SELECT ISNULL(MAX(CODAFECTADA),0) FROM CREDITOSCHEQUE)  + 1 " & _
                          "INSERT INTO CREDITOSCHEQUE(CODAFECTADA, CODCREDITO, CODBANCO, NUMCHEQUE) " & _
                                "VALUES (@CODAFECTADA, " & codigo & ", @CodBancoCheque" & i & ", @NumCheque" & i & ")"
                    cmd.Parameters.AddWithValue("@CodBancoCheque" & i, dtDetalle.Rows(i)("CODBANCO"))
                    cmd.Parameters.Add("@NumCheque" & i, SqlDbType.VarChar).Value = dtDetalle.Rows(i)("NUMCHEQUE") & ""
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If

            ' The breakdown is sent as one batch: a header, a single total row for the credit's
            ' currency, and one row per banknote. Because it is one batch, the @CODDESGLOSE
            ' declared at its start is visible to every insert, and @Efectivo is still attached
            ' from the credit insert above.
            If dtBilletes IsNot Nothing AndAlso dtBilletes.Rows.Count > 0 Then
                sql = "DECLARE @CODDESGLOSE NUMERIC(9) " & _
                        " SET @CODDESGLOSE = (SELECT ISNULL(MAX(CODDESGLOSE),0) + 1 FROM DESGLOSEBILLETE) " & _
                        " INSERT INTO DESGLOSEBILLETE (CODDESGLOSE, CODCREDITO, CODEMPRESA, CODUSUARIO, FECGRA) " & _
                        " VALUES(@CODDESGLOSE, " & codigo & ", " & codempresa & ", " & codusuario & ", GETDATE()) " & _
                        " INSERT INTO DESGLOSEBILLETEDETALLE (CODDESGLOSE, CODMONEDA, IMPORTE) " & _
                        " VALUES(@CODDESGLOSE, " & CodMoneda & ", @Efectivo ) "
                For i As Integer = 0 To dtBilletes.Rows.Count - 1
                    Dim importeString As String = dtBilletes.Rows(i)("VALOR")
                    ' The separators are converted in this order: "1.234,50" drops its thousands
                    ' dot to become "1234,50", then becomes "1234.50". Swapping the two Replace
                    ' calls would give "123450".
                    importeString = importeString.Replace(".", "")
                    importeString = importeString.Replace(",", ".")
                    sql = sql & " INSERT INTO DESGLOSEBILLETEDET(CODDESGLOSE, CODMONEDA, CODBILLETE, CANTIDAD, IMPORTE) " & _
                            " VALUES (@CODDESGLOSE, " & CodMoneda & ", @CodBillete" & i & ",  @Cantidad" & i & ", @Valor" & i & "  )"
                    cmd.Parameters.AddWithValue("@CodBillete" & i, dtBilletes.Rows(i)("CODBILLETE"))
                    cmd.Parameters.AddWithValue("@Cantidad" & i, dtBilletes.Rows(i)("CANTIDAD"))
                    cmd.Parameters.Add("@Valor" & i, SqlDbType.VarChar).Value = importeString
                Next
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' Parameters are cleared only after both batches have run, because the breakdown batch
            ' still needs @Efectivo. The audit then gets this command empty of parameters and
            ' still bound to myTrans.
            cmd.Parameters.Clear()

            ' The four numeric arguments before codusuario differ only by operation: 0,1,0,0 here,
            ' 0,0,1,0 in Modificar and 0,0,0,1 in Eliminar. Each description is looked up by its
            ' code and the company.
            auditoria.InsertarMovimiento("Depósitos", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa), "Tipo Crédito = " & sentfuncion.Descripcion_Tabla("DESTIPOCREDITO", "TIPOCREDITO", "CODTIPOCREDITO", CodTipoCredito, codempresa) & " Detalle = " & detalle, numdeposito & " Cuenta = " & numcuenta & " Banco = " & sentfuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", CodBanco, codempresa),
                                        sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, codempresa), cotizacion1, cotizacion2, FECHA, FECHA, "", "Importe Cheque = " & Importe & " Importe efectivo = " & efectivo, 0, 1, 0, 0, codusuario, codempresa, cmd)

            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' The rollback targets the named transaction. An SqlException raised by the rollback
            ' itself is swallowed, and False is still returned.
            Try
                myTrans.Rollback("CreditosInsertar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Insertar = False
                End If
            End Try
            Insertar = False
        Finally
            ' Runs after both success and failure, so the connection opened by abd.Abrir is
            ' returned to Cerrar either way.
            abd.Cerrar(cnn)
        End Try
        Return Insertar
    End Function

    ''' <summary>
    ''' Only valor_de_la_clave_primaria selects the rows to remove; every other argument only feeds
    ''' the audit text.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String, ByVal codsucursal As Long, ByVal codtipocredito As Long, ByVal numdeposito As Long, ByVal detalle As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal numcuenta As String, ByVal importe As String, ByVal efectivo As String, ByVal codbanco As Long, ByVal fechamovimiento As String, _
                             ByVal codusuario As Long, ByVal CODEMPRESA As Integer) As Boolean
        cnn = New SqlConnection
        Dim cmd As SqlClient.SqlCommand
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        cmd = cnn.CreateCommand
        b = Now
        strFecha = b.ToString(formato)
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CreditosEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Cheques in both receipt tables are detached by nulling codcredito rather than
            ' deleted, and then the links are removed. The two breakdown detail tables are deleted
            ' before DESGLOSEBILLETE because their subqueries find the code through that header;
            ' deleting the header first would leave the details behind. Those subqueries use =, so
            ' a credit may have at most one header. Only the final CREDITOS delete is limited to
            ' the company.
            sql = " update cajachequesrecibidos set codcredito = null where codcredito = @CodCredito " & _
                        " update chequerecibido set codcredito = null where codcredito = @CodCredito " & _
                        " DELETE FROM CREDITOSCHEQUE WHERE CODCREDITO = @CodCredito " & _
                        " DELETE FROM DESGLOSEBILLETEDET WHERE CODDESGLOSE = " & _
                        "(SELECT CODDESGLOSE FROM DESGLOSEBILLETE WHERE CODCREDITO =  @CodCredito ) " & _
                        " DELETE FROM DESGLOSEBILLETEDETALLE WHERE CODDESGLOSE = " & _
                        "(SELECT CODDESGLOSE FROM DESGLOSEBILLETE WHERE CODCREDITO =  @CodCredito ) " & _
                        " DELETE FROM DESGLOSEBILLETE WHERE CODCREDITO =  @CodCredito " & _
                        " DELETE FROM CREDITOS WHERE CODCREDITO = @CodCredito AND CODEMPRESA = " & CODEMPRESA & ""
            ' The key is trimmed and sent as text; the server converts it when comparing it with
            ' CODCREDITO in every statement of the batch.
            cmd.Parameters.Add("@CodCredito", SqlDbType.VarChar).Value = valor_de_la_clave_primaria.Trim
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarMovimiento("Depósitos", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, CODEMPRESA), "Tipo Crédito = " & sentfuncion.Descripcion_Tabla("DESTIPOCREDITO", "TIPOCREDITO", "CODTIPOCREDITO", codtipocredito, CODEMPRESA) & " Detalle = " & detalle, numdeposito & " Cuenta = " & numcuenta & " Banco = " & sentfuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", codbanco, CODEMPRESA),
                                         sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, CODEMPRESA), cotizacion1, cotizacion2, fechamovimiento, fechamovimiento, "", "Importe Cheque = " & importe & " Importe efectivo = " & efectivo, 0, 0, 0, 1, codusuario, CODEMPRESA, cmd)

            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("CreditosEliminar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Eliminar = False
                End If
            End Try
            Eliminar = False
        Finally
            abd.Cerrar(cnn)
        End Try
        Return Eliminar
    End Function

    ''' <summary>
    ''' Rewrites the credit row and rebuilds its cheque links and banknote breakdown from the tables
    ''' passed in. Unlike Insertar, it reads dtDetalle and dtBilletes without a Nothing check, so
    ''' both must be supplied.
    ''' </summary>
    Public Function Modificar(ByVal CodCredito As Long, ByVal FechaVenta As String, ByVal numcuenta As String, ByVal codmoneda As Long, ByVal codbanco As Long, _
    ByVal codtipocredito As Long, ByVal numdeposito As Long, _
    ByVal fecha As String, ByVal numcedula As String, ByVal importe As String, ByVal efectivo As String, _
    ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codusuario As Long, _
    ByVal codempresa As Long, ByVal detalle As String, ByVal codsucursal As Long, ByVal dtDetalle As DataTable, ByVal dtBilletes As DataTable) As Boolean
        cnn = New SqlConnection
        Dim cmd As SqlClient.SqlCommand
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        cmd = cnn.CreateCommand
        b = Now
        strFecha = b.ToString(formato)
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CreditosModificar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim codDesglose As Long
        Dim importeString As String
        Try
            sql = ""
            ' CODUSUARIO goes in as a quoted literal and the other codes as bare numbers. The SET
            ' list ends with a comma so the FechaVenta branch can complete it and append the WHERE
            ' on code and company.
            sql = "UPDATE Creditos SET CODUSUARIO='" & codusuario & "', CODEMPRESA= " & codempresa & _
                ", numcuenta= @NumCuenta" & _
                ", codmoneda = " & codmoneda & "" & _
                ", codbanco = " & codbanco & "" & _
                ", codtipocredito= " & codtipocredito & "" & _
                ", numdeposito = " & numdeposito & " , Fecha = @Fecha" & _
                ", numcedula = @NumCedula, importe = @Importe" & _
                ", efectivo = @Efectivo" & _
                ", cotizacion1= @Cotizacion1" & _
                ", cotizacion2= @Cotizacion2" & _
                ", FECGRA = GETDATE (), DETALLE = @Detalle,"
            cmd.Parameters.Add("@NumCuenta", SqlDbType.VarChar).Value = If(numcuenta, "")
            cmd.Parameters.Add("@Fecha", SqlDbType.VarChar).Value = If(fecha, "")
            cmd.Parameters.Add("@NumCedula", SqlDbType.VarChar).Value = If(numcedula, "")
            cmd.Parameters.Add("@Importe", SqlDbType.VarChar).Value = If(importe, "")
            cmd.Parameters.Add("@Efectivo", SqlDbType.VarChar).Value = If(efectivo, "")
            cmd.Parameters.Add("@Cotizacion1", SqlDbType.VarChar).Value = If(cotizacion1, "")
            cmd.Parameters.Add("@Cotizacion2", SqlDbType.VarChar).Value = If(cotizacion2, "")
            cmd.Parameters.Add("@Detalle", SqlDbType.VarChar).Value = If(detalle, "")
            If FechaVenta <> "" Then
                sql = sql & "Fechaventa = @FechaVenta WHERE CODCREDITO = " & CodCredito & " AND CODEMPRESA = " & codempresa & ""
                cmd.Parameters.Add("@FechaVenta", SqlDbType.VarChar).Value = FechaVenta
            Else
                sql = sql & "Fechaventa = NULL WHERE CODCREDITO = " & CodCredito & " AND CODEMPRESA = " & codempresa & ""
            End If

            ' The old cheque links are deleted in the same batch as the update. The loop then
            ' inserts one link per row of dtDetalle, so the stored links end up matching that
            ' table.
            sql = sql & " DELETE FROM CREDITOSCHEQUE WHERE CODCREDITO = " & CodCredito & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i As Integer = 0 To dtDetalle.Rows.Count - 1
                sql = ""
                sql = " DECLARE @CODAFECTADA NUMERIC(18) " & _
                      "SET @CODAFECTADA = (SELECT ISNULL(MAX(CODAFECTADA),0) FROM CREDITOSCHEQUE)  + 1 " & _
                      "INSERT INTO CREDITOSCHEQUE(CODAFECTADA, CODCREDITO, CODBANCO, NUMCHEQUE) " & _
                            "VALUES (@CODAFECTADA, " & CodCredito & ", @CodBancoCheque" & i & ", @NumCheque" & i & ")"
                cmd.Parameters.AddWithValue("@CodBancoCheque" & i, dtDetalle.Rows(i)("CODBANCO"))
                cmd.Parameters.Add("@NumCheque" & i, SqlDbType.VarChar).Value = dtDetalle.Rows(i)("NUMCHEQUE") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' A non-empty dtBilletes replaces the breakdown; an empty one makes the else branch
            ' delete the credit's whole breakdown.
            If dtBilletes.Rows.Count > 0 Then

                sql = ""
                ' The first row's CODDESGLOSE decides the path. A value of 0 means there is no
                ' saved breakdown yet, so a header and total row are created; any other value is
                ' used as the existing breakdown code.
                If dtBilletes.Rows(0)("CODDESGLOSE") = 0 Then
                    'INSERTAR
                    sql = "DECLARE @CODDESGLOSE NUMERIC(9) " & _
                            " SET @CODDESGLOSE = (SELECT ISNULL(MAX(CODDESGLOSE),0) + 1 FROM DESGLOSEBILLETE) " & _
                            " INSERT INTO DESGLOSEBILLETE (CODDESGLOSE, CODCREDITO, CODEMPRESA, CODUSUARIO, FECGRA) " & _
                            " VALUES(@CODDESGLOSE, " & CodCredito & ", " & codempresa & ", " & codusuario & ", GETDATE()) " & _
                            " INSERT INTO DESGLOSEBILLETEDETALLE (CODDESGLOSE, CODMONEDA, IMPORTE) " & _
                            " VALUES(@CODDESGLOSE, " & codmoneda & ", @Efectivo ) " & _
                            " SELECT @CODDESGLOSE  AS CODDESGLOSE "
                    ' The trailing SELECT returns the new code: a highest code of 12 gives 13.
                    ' That value is read into codDesglose and then concatenated as a literal into
                    ' each banknote insert.
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    While dr.Read
                        codDesglose = dr("CODDESGLOSE")
                    End While
                    ' The reader must be closed before the next ExecuteNonQuery, because a
                    ' connection allows only one open reader unless multiple active result sets
                    ' are enabled.
                    dr.Close()

                    ' Resetting sql here means the batch below holds only the banknote inserts. In
                    ' the other path, the deletes and the total row stay at the front of the
                    ' batch.
                    sql = ""
                Else

                    codDesglose = dtBilletes.Rows(0)("CODDESGLOSE")
                    ' The existing details are removed and the total row is reinserted with the
                    ' current @Efectivo, while the header row keeps its original user and
                    ' recording date.
                    sql = "DELETE FROM DESGLOSEBILLETEDET WHERE CODDESGLOSE = " & codDesglose
                    sql = sql & " DELETE FROM DESGLOSEBILLETEDETALLE WHERE CODDESGLOSE = " & codDesglose & ""
                    sql = sql & " INSERT INTO DESGLOSEBILLETEDETALLE (CODDESGLOSE, CODMONEDA, IMPORTE) " & _
                            "VALUES(" & codDesglose & ", " & codmoneda & ", @Efectivo )"
                End If

                ' Uses the same "1.234,50" to "1234.50" conversion as Insertar. The indexed
                ' parameter names keep each row's values apart within the one batch.
                For i As Integer = 0 To dtBilletes.Rows.Count - 1
                    importeString = dtBilletes.Rows(i)("VALOR")
                    importeString = importeString.Replace(".", "")
                    importeString = importeString.Replace(",", ".")
                    sql = sql & "INSERT INTO DESGLOSEBILLETEDET(CODDESGLOSE, CODMONEDA, CODBILLETE, CANTIDAD, IMPORTE) " & _
                            " VALUES (" & codDesglose & " , " & codmoneda & ", @CodBillete" & i & ",  @Cantidad" & i & ", @Valor" & i & "  )"
                    cmd.Parameters.AddWithValue("@CodBillete" & i, dtBilletes.Rows(i)("CODBILLETE"))
                    cmd.Parameters.AddWithValue("@Cantidad" & i, dtBilletes.Rows(i)("CANTIDAD"))
                    cmd.Parameters.Add("@Valor" & i, SqlDbType.VarChar).Value = importeString
                Next

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Else
                ' Each delete finds the code through the header, which is why the header is
                ' removed last. A credit with no breakdown simply affects no rows.
                sql = " DELETE FROM DESGLOSEBILLETEDET WHERE CODDESGLOSE = " & _
                            "(SELECT CODDESGLOSE FROM DESGLOSEBILLETE WHERE CODCREDITO = " & CodCredito & ") " & _
                        "DELETE FROM DESGLOSEBILLETEDETALLE WHERE CODDESGLOSE = " & _
                            "(SELECT CODDESGLOSE FROM DESGLOSEBILLETE WHERE CODCREDITO = " & CodCredito & ") " & _
                        "DELETE FROM DESGLOSEBILLETE WHERE CODDESGLOSE = " & _
                            "(SELECT CODDESGLOSE FROM DESGLOSEBILLETE WHERE CODCREDITO = " & CodCredito & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' The audit receives the command with no parameters, still bound to myTrans.
            cmd.Parameters.Clear()


            auditoria.InsertarMovimiento("Depósitos", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa), "Tipo Crédito = " & sentfuncion.Descripcion_Tabla("DESTIPOCREDITO", "TIPOCREDITO", "CODTIPOCREDITO", codtipocredito, codempresa) & " Detalle = " & detalle, numdeposito & " Cuenta = " & numcuenta & " Banco = " & sentfuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", codbanco, codempresa),
                                         sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, fecha, "", "Importe Cheque = " & importe & " Importe efectivo = " & efectivo, 0, 0, 1, 0, codusuario, codempresa, cmd)

            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("CreditosModificar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Modificar = False
                End If
            End Try
            Modificar = False
        Finally
            abd.Cerrar(cnn)
        End Try
        Return Modificar
    End Function

    ''' <summary>
    ''' Lists each credit of the company with its bank number, leaving out account '99' after
    ''' trailing spaces are trimmed. The inner join with BANCO drops any credit whose bank code has
    ''' no match.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT RTRIM(C.CODCREDITO) AS CODCREDITO, C.CODBANCO, RTRIM(B.NUMBANCO) AS NUMBANCO " & _
            " FROM CREDITOS C, BANCO B " & _
            " WHERE C.CODEMPRESA = " & cod_empresa & " " & _
            " AND C.CODBANCO = B.CODBANCO " & _
            " AND RTRIM(C.NUMCUENTA) <> '99' "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        abd.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Loads one credit by code and company together with the descriptions of its type, account,
    ''' currency and bank. Because these are inner joins, a credit with any unmatched reference
    ''' returns no row.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As String, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' The bank is reached through the account's CODBANCO, not the credit's. Dates use style
        ' 103, dd/mm/yyyy, and a null conciliation or sale date comes back as ''. CODBANCO is
        ' selected twice, so Fill names the second column CODBANCO1.
        sql = "SELECT rtrim(C.DETALLE) AS DETALLE, rtrim(C.CODBANCO) AS CODBANCO, RTRIM(B.NUMBANCO) AS NUMBANCO, rtrim(C.NUMCUENTA) AS NUMCUENTA, rtrim(CB.DESCRIPCION)AS DESCRIPCION, rtrim(M.CODMONEDA) AS CODMONEDA, " & _
            "rtrim(M.DESMONEDA) AS DESMONEDA, rtrim(M.NUMMONEDA) AS NUMMONEDA, " & _
            " rtrim(C.CODTIPOCREDITO) as CODTIPOCREDITO, rtrim(TC.DESTIPOCREDITO) AS DESTIPOCREDITO, rtrim(TC.NUMTIPOCREDITO) AS NUMTIPOCREDITO, " & _
            "rtrim(C.NUMDEPOSITO) as NUMDEPOSITO, rtrim(B.CODBANCO) AS CODBANCO, " & _
            " rtrim(B.DESBANCO) AS DESBANCO, CONVERT(VARCHAR(10),C.FECHA,103) AS FECHA, rtrim(C.NUMCEDULA) AS NUMCEDULA, (C.IMPORTE) AS IMPORTE, (C.EFECTIVO) AS EFECTIVO, " & _
            " (C.COTIZACION1) AS COTIZACION1, (C.COTIZACION2) AS COTIZACION2, isnull(CONVERT(VARCHAR(10),C.FECHACONCILIACION,103),'') AS FECHACONCILIACION, isnull(CONVERT(VARCHAR(10),C.FECHAVENTA,103),'') AS FECHAVENTA " & _
            " FROM Creditos C, TipoCredito TC, CuentaBancaria CB, Moneda M, Banco B " & _
            " WHERE CodCredito = @CodigoBusqueda AND C.CODEMPRESA = " & codigo_empresa & _
            " AND C.CODtipocredito = TC.CODTipoCredito " & _
            " AND C.CODMONEDA = M.CODMONEDA AND C.NUMCUENTA = CB.NUMCUENTA" & _
            " AND CB.CODBANCO = B.CODBANCO"
        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.Add("@CodigoBusqueda", SqlDbType.VarChar).Value = If(codigo_de_busqueda, "")
        ds = New DataSet
        da.Fill(ds)
        abd.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns the company's credits that have no FECHACONCILIACION. The currency shown is the
    ''' account's, not the credit's, and CONCILIADO is a constant column preset to 0.
    ''' </summary>
    Public Function DsConciliar(ByVal condicion As String, ByVal codempresa As Long) As DataTable
        dtCodigo = New DataTable
        dtCodigo.Rows.Clear()
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        sql = ""
        ' condicion is appended after the company and null filters, so it must be empty or start
        ' with a connector such as AND, and it may only use the aliases C, CB, TC, B and M.
        sql = " SELECT C.CODCREDITO AS CODCREDITO, RTRIM(B.DESBANCO) AS BANCO, " & _
                    " RTRIM(TC.DESTIPOCREDITO) AS TIPOCREDITO, " & _
                    " C.NUMDEPOSITO AS NUMDEPOSITO, CONVERT(VARCHAR(10),C.FECHA,103) AS FECHA, " & _
                    " C.IMPORTE AS IMPORTECHEQUE, C.EFECTIVO AS IMPORTEEFECTIVO, " & _
                    " RTRIM(C.DETALLE) AS DETALLE, RTRIM(M.DESMONEDA) AS MONEDA, 0 AS CONCILIADO " & _
                    " FROM CREDITOS C " & _
                    " INNER JOIN CUENTABANCARIA CB ON C.NUMCUENTA = CB.NUMCUENTA " & _
                    " INNER JOIN TIPOCREDITO TC ON C.CODTIPOCREDITO = TC.CODTIPOCREDITO " & _
                    " INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " & _
                    " INNER JOIN MONEDA M ON CB.CODMONEDA = M.CODMONEDA " & _
                    " WHERE C.CODEMPRESA = " & codempresa & " AND FECHACONCILIACION IS NULL " & _
                    condicion & " "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
            ' On a query error the message is shown and the table is still returned, possibly
            ' empty.
            MsgBox(ex.ToString)
        Finally
            abd.Cerrar(cnn)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Sets FECHACONCILIACION on every row whose CONCILIAR is True, taking the date text from that
    ''' row's FECHACONCILIACION1. The fecha argument only appears in the audit text.
    ''' </summary>
    Public Function Conciliar(ByVal fecha As String, ByVal detalle As DataTable, ByVal banco As String, ByVal cuenta As String, ByVal hastafecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConciliarDepositos")
        ' cmd is the class field and is not created here. It must already hold a command from an
        ' earlier call on this instance, such as DsConciliar.
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim cont As Integer
        Try
            sql = ""
            cmd.Parameters.Clear()
            ' Builds one UPDATE per marked row into a single batch. For example, if rows 0 and 2
            ' are marked, the batch uses @FechaConciliacion0 and @FechaConciliacion2 and cont ends
            ' at 2. With no marked rows sql stays empty, ExecuteNonQuery throws, and the method
            ' rolls back and returns False.
            For i = 0 To detalle.Rows.Count - 1
                If detalle.Rows(i)("CONCILIAR") = True Then
                    sql = sql & "UPDATE CREDITOS " & _
                        " SET FECHACONCILIACION = @FechaConciliacion" & i & " " & _
                        " WHERE CODCREDITO = " & detalle.Rows(i)("CODCREDITO") & " " & _
                        " AND CODEMPRESA = " & codEmpresa & " "
                    cmd.Parameters.Add("@FechaConciliacion" & i, SqlDbType.VarChar).Value = detalle.Rows(i)("FECHACONCILIACION1") & ""
                    cont = cont + 1
                End If
            Next

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The number of updated credits is passed as the first numeric argument, followed by
            ' 1,0,0.
            auditoria.InsertarMovimiento("Conciliación de Depósitos", "", "Banco = " & banco & " Cuenta = " & cuenta, "",
                                        "", "", "", "Hasta Fecha = " & hastafecha, "Fecha Conciliación = " & fecha, "", "", cont, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Conciliar = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ConciliarDepositos")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Conciliar = False
                End If
            End Try
            Conciliar = False
        Finally
            abd.Cerrar(cnn)
        End Try
        Return Conciliar
    End Function

    ''' <summary>
    ''' Mirrors DsConciliar for credits that already have a conciliation date, and adds that date
    ''' formatted as dd/mm/yyyy. condicion follows the same rules.
    ''' </summary>
    Public Function DsDesconciliar(ByVal condicion As String, ByVal codempresa As Long) As DataTable
        dtCodigoD = New DataTable
        dtCodigoD.Rows.Clear()
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        sql = ""
        sql = " SELECT C.CODCREDITO AS CODCREDITO, RTRIM(B.DESBANCO) AS BANCO, " & _
                    " RTRIM(TC.DESTIPOCREDITO) AS TIPOCREDITO, " & _
                    " C.NUMDEPOSITO AS NUMDEPOSITO, CONVERT(VARCHAR(10),C.FECHA,103) AS FECHA, " & _
                    " C.IMPORTE AS IMPORTECHEQUE, C.EFECTIVO AS IMPORTEEFECTIVO, " & _
                    " RTRIM(C.DETALLE) AS DETALLE, RTRIM(M.DESMONEDA) AS MONEDA, 0 AS CONCILIADO, " & _
                    " CONVERT(VARCHAR(10), FECHACONCILIACION, 103) AS FECHACONCILIACION" & _
                    " FROM CREDITOS C " & _
                    " INNER JOIN CUENTABANCARIA CB ON C.NUMCUENTA = CB.NUMCUENTA " & _
                    " INNER JOIN TIPOCREDITO TC ON C.CODTIPOCREDITO = TC.CODTIPOCREDITO " & _
                    " INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " & _
                    " INNER JOIN MONEDA M ON CB.CODMONEDA = M.CODMONEDA " & _
                    " WHERE C.CODEMPRESA = " & codempresa & " AND FECHACONCILIACION IS NOT NULL " & _
                    condicion & " "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigoD)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            abd.Cerrar(cnn)
        End Try
        Return dtCodigoD
    End Function

    ''' <summary>
    ''' Follows the same flow as Conciliar but sets the date back to NULL, without parameters. It
    ''' has the same dependence on the cmd field, and an empty selection fails the same way.
    ''' </summary>
    Public Function Desconciliar(ByVal detalle As DataTable, ByVal banco As String, ByVal cuenta As String, ByVal hastafecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DesconciliarDepositos")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim cont As Integer
        Try
            sql = ""
            ' Every credit whose CONCILIAR is True gets its own UPDATE in the batch, and cont
            ' counts them for the audit.
            For i = 0 To detalle.Rows.Count - 1
                If detalle.Rows(i)("CONCILIAR") = True Then
                    sql = sql & "UPDATE CREDITOS " & _
                        " SET FECHACONCILIACION = NULL " & _
                        " WHERE CODCREDITO = " & detalle.Rows(i)("CODCREDITO") & " " & _
                        " AND CODEMPRESA = " & codEmpresa & " "
                    cont = cont + 1
                End If
            Next

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Desconciliación de Depósitos", "", "Banco = " & banco & " Cuenta = " & cuenta, "",
                                        "", "", "", "Hasta Fecha = " & hastafecha, "", "", "", cont, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Desconciliar = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("DesconciliarDepositos")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Desconciliar = False
                End If
            End Try
            Desconciliar = False
        Finally
            abd.Cerrar(cnn)
        End Try
        Return Desconciliar
    End Function

    ''' <summary>
    ''' Returns the cheques linked to a credit, looked up in both receipt tables by matching bank
    ''' and number against CREDITOSCHEQUE. CODCHEQUE is 1 for CHEQUERECIBIDO and 2 for
    ''' CAJACHEQUESRECIBIDOS. If the same bank and number exist in both tables, both rows come back.
    ''' </summary>
    Public Function DsRecorrerCheque(ByVal CodCredito As Long) As DataTable

        dtCheques.Rows.Clear()
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        sql = ""
        sql = " SELECT 1 AS CODCHEQUE, CHR.CODBANCO AS CODBANCO, " & _
                            " RTRIM(B.DESBANCO) AS DESBANCO, " & _
                            " RTRIM(CHR.NUMCHEQUE) AS NUMCHEQUE, RTRIM(CHR.LIBRADOR) AS LIBRADOR, " & _
                            " CONVERT(VARCHAR, CHR.FECHAVCTO, 103) AS VENCIMIENTO, " & _
                            " CHR.IMPORTE AS IMPORTE " & _
                            " FROM CHEQUERECIBIDO CHR " & _
                            " INNER JOIN BANCO B ON CHR.CODBANCO = B.CODBANCO " & _
                            " INNER JOIN CREDITOSCHEQUE CRE ON CHR.NUMCHEQUE = CRE.NUMCHEQUE AND CHR.CODBANCO = CRE.CODBANCO " & _
                            " WHERE CRE.CODCREDITO = " & CodCredito & " " & _
                            " UNION ALL " & _
                            " SELECT 2 AS CODCHEQUE, CHR.CODBANCO AS CODBANCO, " & _
                            " RTRIM(B.DESBANCO) AS DESBANCO, " & _
                            " RTRIM(CHR.NUMCHEQUE) AS NUMCHEQUE, RTRIM(CHR.LIBRADOR) AS LIBRADOR, " & _
                            " CONVERT(VARCHAR, CHR.FECHAVCTO, 103) AS VENCIMIENTO, " & _
                            " CHR.IMPORTE AS IMPORTE " & _
                            " FROM CAJACHEQUESRECIBIDOS CHR " & _
                            " INNER JOIN CREDITOSCHEQUE CRE ON CHR.NUMCHEQUE = CRE.NUMCHEQUE AND CHR.CODBANCO = CRE.CODBANCO " & _
                            " INNER JOIN BANCO B ON CHR.CODBANCO = B.CODBANCO " & _
                            " WHERE CRE.CODCREDITO = " & CodCredito & " "


        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCheques)
            Dim numfilas As Long
            numfilas = dtCheques.Rows.Count

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            abd.Cerrar(cnn)
        End Try
        Return dtCheques
    End Function

    ''' <summary>
    ''' Finds a cheque by bank and trimmed number in either table. It is returned only if its
    ''' NUMESTADO is '0' and no link in CREDITOSCHEQUE has that bank and number, or if its NUMESTADO
    ''' is '2' regardless of links.
    ''' </summary>
    Public Function DsRecorrerDatosCheque(ByVal CodBanco As Long, ByVal numCheque As String) As DataTable

        ' Clears the table that DsRecorrerDatosChequeSinDepositar also fills, so a table obtained
        ' from either method changes on the next call to either one.
        dtDatosCheque.Rows.Clear()
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        sql = ""
        sql = " SELECT 1 AS CODCHEQUE, CHR.CODBANCO AS CODBANCO, " & _
                " RTRIM(B.DESBANCO) AS DESBANCO, " & _
                " RTRIM(CHR.NUMCHEQUE) AS NUMCHEQUE, RTRIM(CHR.LIBRADOR) AS LIBRADOR, " & _
                " CONVERT(VARCHAR, CHR.FECHAVCTO, 103) AS VENCIMIENTO, " & _
                " CHR.IMPORTE AS IMPORTE " & _
                " FROM CHEQUERECIBIDO CHR " & _
                " INNER JOIN BANCO B ON CHR.CODBANCO = B.CODBANCO " & _
                " INNER JOIN ESTADOCHEQUE ECH ON CHR.CODESTADO = ECH.CODESTADO " & _
                " WHERE RTRIM(CHR.NUMCHEQUE) = @NumCheque AND CHR.CODBANCO = " & CodBanco & "  " & _
                " AND ((ECH.NUMESTADO = '0' AND CHR.NUMCHEQUE NOT IN (SELECT CH.NUMCHEQUE FROM CREDITOSCHEQUE CH " & _
                " WHERE CHR.CODBANCO = CH.CODBANCO AND CHR.NUMCHEQUE = CH.NUMCHEQUE)) OR ECH.NUMESTADO = '2') " & _
                " UNION ALL " & _
                " SELECT 2 AS CODCHEQUE, CHR.CODBANCO AS CODBANCO, " & _
                " RTRIM(B.DESBANCO) AS DESBANCO, " & _
                " RTRIM(CHR.NUMCHEQUE) AS NUMCHEQUE, RTRIM(CHR.LIBRADOR) AS LIBRADOR, " & _
                " CONVERT(VARCHAR, CHR.FECHAVCTO, 103) AS VENCIMIENTO, " & _
                " CHR.IMPORTE AS IMPORTE " & _
                " FROM CAJACHEQUESRECIBIDOS CHR " & _
                " INNER JOIN BANCO B ON CHR.CODBANCO = B.CODBANCO " & _
                " INNER JOIN ESTADOCHEQUE ECH ON CHR.CODESTADO = ECH.CODESTADO " & _
                " WHERE RTRIM(CHR.NUMCHEQUE) =  @NumCheque AND CHR.CODBANCO = " & CodBanco & "" & _
                "  AND ((ECH.NUMESTADO = '0' AND CHR.NUMCHEQUE NOT IN (SELECT CH.NUMCHEQUE FROM CREDITOSCHEQUE CH " & _
                " WHERE CHR.CODBANCO = CH.CODBANCO AND CHR.NUMCHEQUE = CH.NUMCHEQUE)) OR ECH.NUMESTADO = '2') "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.Add("@NumCheque", SqlDbType.VarChar).Value = If(numCheque, "")
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDatosCheque)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            abd.Cerrar(cnn)
        End Try
        Return dtDatosCheque
    End Function

    ''' <summary>
    ''' Applies the same state and link rule to every cheque of the company in both tables.
    ''' condiciones is appended to each half of the UNION, so it must start with a connector and use
    ''' only the aliases CHR, B and ECH, which exist in both halves.
    ''' </summary>
    Public Function DsRecorrerDatosChequeSinDepositar(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable

        dtDatosCheque.Rows.Clear()
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        sql = ""
        sql = " SELECT 1 AS CODCHEQUE, CHR.CODBANCO AS CODBANCO, " & _
                " RTRIM(B.DESBANCO) AS DESBANCO, " & _
                " RTRIM(CHR.NUMCHEQUE) AS NUMCHEQUE, RTRIM(CHR.LIBRADOR) AS LIBRADOR, " & _
                " CONVERT(VARCHAR, CHR.FECHAVCTO, 103) AS VENCIMIENTO, " & _
                " CHR.IMPORTE AS IMPORTE " & _
                " FROM CHEQUERECIBIDO CHR " & _
                " INNER JOIN BANCO B ON CHR.CODBANCO = B.CODBANCO " & _
                " INNER JOIN ESTADOCHEQUE ECH ON CHR.CODESTADO = ECH.CODESTADO " & _
                " WHERE CHR.CODEMPRESA = " & codEmpresa & " " & _
                " AND ((ECH.NUMESTADO = '0' AND CHR.NUMCHEQUE NOT IN (SELECT CH.NUMCHEQUE FROM CREDITOSCHEQUE CH " & _
                " WHERE CHR.CODBANCO = CH.CODBANCO AND CHR.NUMCHEQUE = CH.NUMCHEQUE)) OR ECH.NUMESTADO = '2') " & _
                condiciones & " " & _
                " UNION ALL " & _
                " SELECT 2 AS CODCHEQUE, CHR.CODBANCO AS CODBANCO, " & _
                " RTRIM(B.DESBANCO) AS DESBANCO, " & _
                " RTRIM(CHR.NUMCHEQUE) AS NUMCHEQUE, RTRIM(CHR.LIBRADOR) AS LIBRADOR, " & _
                " CONVERT(VARCHAR, CHR.FECHAVCTO, 103) AS VENCIMIENTO, " & _
                " CHR.IMPORTE AS IMPORTE " & _
                " FROM CAJACHEQUESRECIBIDOS CHR " & _
                " INNER JOIN BANCO B ON CHR.CODBANCO = B.CODBANCO " & _
                " INNER JOIN ESTADOCHEQUE ECH ON CHR.CODESTADO = ECH.CODESTADO " & _
                " WHERE CHR.CODEMPRESA = " & codEmpresa & " " & _
                " AND ((ECH.NUMESTADO = '0' AND CHR.NUMCHEQUE NOT IN (SELECT CH.NUMCHEQUE FROM CREDITOSCHEQUE CH " & _
                " WHERE CHR.CODBANCO = CH.CODBANCO AND CHR.NUMCHEQUE = CH.NUMCHEQUE)) OR ECH.NUMESTADO = '2') " & _
                condiciones & " "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDatosCheque)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            abd.Cerrar(cnn)
        End Try
        Return dtDatosCheque
    End Function


    ''' <summary>
    ''' Returns the banknote rows of a credit's breakdown, with the largest unit value first. VALOR
    ''' is the unit value and IMPORTE is VALOR times CANTIDAD, so 3 notes of 50000 give 150000. Rows
    ''' are joined to the total row only when the currencies match, and CODDESGLOSE is the column
    ''' Modificar inspects.
    ''' </summary>
    Public Function DsRecorrerBilletes(ByVal CodCredito As Long) As DataTable

        dtBilletes.Rows.Clear()
        Dim abd As New BD.ABD
        cnn = abd.Abrir
        sql = ""
        sql = " SELECT DD.CODDESGLOSE AS CODDESGLOSE, DD.CODBILLETE AS CODBILLETE, RTRIM(B.DESBILLETE) AS BILLETE, " & _
                        " DD.CANTIDAD AS CANTIDAD, DD.IMPORTE AS VALOR, DD.IMPORTE * DD.CANTIDAD AS IMPORTE " & _
                        " FROM DESGLOSEBILLETEDET DD " & _
                        " INNER JOIN DESGLOSEBILLETEDETALLE DB ON DD.CODDESGLOSE = DB.CODDESGLOSE AND DD.CODMONEDA = DB.CODMONEDA " & _
                        " INNER JOIN DESGLOSEBILLETE D ON D.CODDESGLOSE = DB.CODDESGLOSE " & _
                        " INNER JOIN BILLETES B ON DD.CODBILLETE = B.CODBILLETE " & _
                        " WHERE D.CODCREDITO = " & CodCredito & " " & _
                        " ORDER BY DD.IMPORTE DESC "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtBilletes)
            Dim numfilas As Long
            numfilas = dtBilletes.Rows.Count

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            abd.Cerrar(cnn)
        End Try
        Return dtBilletes
    End Function

End Class
