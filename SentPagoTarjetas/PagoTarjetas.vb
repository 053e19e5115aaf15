' Records bank debits (cheques) with the payment orders each one settles, and records or reverses
' the settlement of card coupons against a bank payment, all over SQL Server. Each write method
' opens a connection through ABD, starts a named ReadCommitted transaction, and runs its
' statements on a command bound to it. It then writes an audit row through
' Auditoria.InsertarMovimiento with that same command and commits; any exception rolls back and
' returns False. The read methods open their own connection, fill a table or read one value, and
' close it, except drDetalle, which returns an open reader. Connection, transaction, SQL text,
' readers and adapters are class fields, so each call reassigns them, and DsDetalle and DsOrdenes
' both return the one shared detordenpago table.
Imports System
Imports System.Math
Imports System.Globalization
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports BD
Imports SentAuditoria

Public Class PagoTarjetas

    Dim sql As String
    ''' <summary>
    ''' Helper used for the next-code lookup in Insertar and for the Descripcion_Tabla calls that
    ''' turn codes into readable text in the audit rows.
    ''' </summary>
    Dim sentfuncion As New Funcion.Funcion
    ''' <summary>
    ''' Audit writer; every write method calls it with its own transactional command, so the audit
    ''' row commits or rolls back together with the data change.
    ''' </summary>
    Dim auditoria As New Auditoria
    ''' <summary>
    ''' Class-level command used by Conciliar, both DesConciliar overloads, DesconciliarBANCO and
    ''' Anular; the read methods replace it with a new command, while Insertar, Eliminar and
    ''' Modificar declare a local cmd that hides it.
    ''' </summary>
    Dim cmd As New SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim dar As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    ''' <summary>
    ''' Transaction of the write currently running; each write method overwrites it, so one instance
    ''' should not run two writes at the same time.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim dtCodigo As DataTable
    Dim i As Integer
    Dim strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture used to parse the current time into b.
    ''' </summary>
    Dim formato As New CultureInfo("es-PY", True)
    Dim fechaHoy, b As Date
    ''' <summary>
    ''' Shared "DETALLE" table filled by DsDetalle and DsOrdenes; both clear its rows first and
    ''' return this same object, so a table a caller got earlier is emptied and refilled by the next
    ''' call.
    ''' </summary>
    Dim detordenpago As New DataTable("DETALLE")
    Dim detOrdenes As New DataTable("DETALLE")

    ''' <summary>
    ''' Inserts one debit, optionally advances the cheque-book counter, and links the debit to each
    ''' payment order row in detordenpago, all in one transaction. The parameter detordenpago hides
    ''' the class field of the same name. Amount strings in the table use "." for thousands and ","
    ''' for decimals; Importe and the rates are placed in the SQL as received, so they must already
    ''' be in invariant form. Returns True on commit, False after a rollback.
    ''' </summary>
    Public Function Insertar(ByVal Codbanco As Long, ByVal numcuenta As String, ByVal numboleta As Long, ByVal CodtipoDebito As Long, ByVal FECHA As String, ByVal Importe As String, ByVal numcedula As String, ByVal nombre As String, ByVal apellido As String, ByVal autorizado As String, ByVal CIAutorizado As String, ByVal nombrebene As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codusuario As Integer, ByVal codempresa As Integer, ByVal tipocheque As Integer, ByVal fechavencimiento As String, ByVal debitado As Integer, ByVal detordenpago As DataTable, ByVal codmoneda As String, ByVal codsucursal As Long, ByVal impchq As Long) As Boolean
        cnn = New SqlConnection
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' The new CODDEBITO is one more than what Maximo returns for codDebito in Debitos; it
        ' becomes the key of the DEBITOS row and the CODDEBITO of every ORDENPAGOCHEQUE row
        ' inserted below.
        Dim x As Long = sentfuncion.Maximo("codDebito", "Debitos") + 1
        Dim Nafectada As Long
        b = DateTime.Parse(Now, formato)
        strFecha = b
        ' The savepoint name given here is the one passed to Rollback in the Catch block.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DebitosInsertar")

        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Both batches compute @NUMERO as the chequera's ULTIMONUMERO + 1, or 1 when it is
            ' NULL; only when impchq is 1 does the batch also write that number back to CHEQUERA,
            ' so the next printed cheque gets the following number.
            If impchq = 1 Then
                sql = "DECLARE @NUMERO numeric(9) set @NUMERO = (SELECT isnull(D.ULTIMONUMERO+1,1) AS ULTIMO FROM CHEQUERA D WHERE D.codempresa = " & codempresa & " And D.NUMCUENTA = @NUMCUENTA AND D.CODTIPOCHEQUE = " & tipocheque & " AND D.CODBANCO = " & Codbanco & ") INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, IMPORTE, NUMCEDULA, NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO, " & " NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA, CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " & " VALUES ( " & x & " , @NUMCUENTA, " & Codbanco & " , " & CodtipoDebito & " , " & numboleta & ", @FECHA, " & Importe & ", @NUMCEDULA, @NOMBRE, @APELLIDO, @AUTORIZADO, @CIAUTORIZADO, @NOMBREBENE, " & " " & cotizacion1 & ", " & cotizacion2 & ", " & codusuario & ", " & codempresa & ", GETDATE (), " & tipocheque & ", " & "  @FECHAVENCIMIENTO, " & debitado & ", 0)" & "UPDATE CHEQUERA SET ULTIMONUMERO =  @numero WHERE CODTIPOCHEQUE = " & tipocheque & " AND CODEMPRESA = " & codempresa & " AND NUMCUENTA = @NUMCUENTA AND CODBANCO = " & Codbanco & ""
            Else
                sql = "DECLARE @NUMERO numeric(9) set @NUMERO = (SELECT isnull(D.ULTIMONUMERO+1,1) AS ULTIMO FROM CHEQUERA D WHERE D.codempresa = " & codempresa & " And D.NUMCUENTA = @NUMCUENTA AND D.CODTIPOCHEQUE = " & tipocheque & " AND D.CODBANCO = " & Codbanco & ") INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, IMPORTE, NUMCEDULA, NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO, " & " NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA, CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " & " VALUES ( " & x & " , @NUMCUENTA, " & Codbanco & " , " & CodtipoDebito & " , " & numboleta & ", @FECHA, " & Importe & ", @NUMCEDULA, @NOMBRE, @APELLIDO, @AUTORIZADO, @CIAUTORIZADO, @NOMBREBENE, " & " " & cotizacion1 & ", " & cotizacion2 & ", " & codusuario & ", " & codempresa & ", GETDATE (), " & tipocheque & ", " & " @FECHAVENCIMIENTO, " & debitado & ", 0)"
            End If
            ' Text fields go in as parameters; a Nothing argument becomes an empty string so
            ' AddWithValue always gets a value.
            cmd.Parameters.AddWithValue("@NUMCUENTA", If(numcuenta, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(FECHA, ""))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(numcedula, ""))
            cmd.Parameters.AddWithValue("@NOMBRE", If(nombre, ""))
            cmd.Parameters.AddWithValue("@APELLIDO", If(apellido, ""))
            cmd.Parameters.AddWithValue("@AUTORIZADO", If(autorizado, ""))
            cmd.Parameters.AddWithValue("@CIAUTORIZADO", If(CIAutorizado, ""))
            cmd.Parameters.AddWithValue("@NOMBREBENE", If(nombrebene, ""))
            cmd.Parameters.AddWithValue("@FECHAVENCIMIENTO", If(fechavencimiento, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The loop reuses this command with fully built SQL text, so the parameters of the
            ' first batch are removed.
            cmd.Parameters.Clear()
            Dim aux1, aux2 As String
            ' One ORDENPAGOCHEQUE row per order row; an empty table leaves the debit with no links
            ' but still commits.
            For i As Integer = 0 To detordenpago.Rows.Count - 1
                aux1 = detordenpago.Rows(i)("IMPORTE")
                ' Turns the local format into the invariant one, e.g. "1.234.567,50" becomes
                ' "1234567,50" and then "1234567.50", ready to sit unquoted in the INSERT.
                aux1 = aux1.Replace(".", "")
                aux1 = aux1.Replace(",", ".")
                aux2 = detordenpago.Rows(i)("IMPORTEPAGO")
                aux2 = aux2.Replace(".", "")
                aux2 = aux2.Replace(",", ".")
                sql = ""
                ' CODAFECTADA is the table-wide maximum plus one, read again on each pass so each
                ' inserted row gets the next value inside this transaction.
                sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM ORDENPAGOCHEQUE"
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Try

                    dr.Read()
                    Nafectada = dr.Item("MAXAFECTADA") + 1

                Catch ex As Exception

                Finally
                    dr.Close()
                    ' If reading the maximum failed, the Catch leaves Nafectada unchanged; on the
                    ' first pass it is still 0 and is bumped to 1, e.g. when ORDENPAGOCHEQUE holds
                    ' no rows yet.
                    If Nafectada = 0 Then
                        Nafectada = 1
                    End If
                End Try

                sql = ""
                ' nrorden, codempresa, codmoneda, the rates and the converted amounts are all
                ' inserted as literals taken from the row and the arguments.
                sql = "INSERT INTO ORDENPAGOCHEQUE(CODAFECTADA, CODDEBITO, NROORDEN, CODEMPRESA, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, IMPORTEPAGO) VALUES" _
                      & " (" & Nafectada & ", " & x & ", " & detordenpago.Rows(i)("nrorden") & ", " & codempresa & ", " & codmoneda & ", " & cotizacion1 & ", " & cotizacion2 & ", " & aux1 & ", " & aux2 & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' The audit row uses Descripcion_Tabla to show branch, debit type, cheque type, bank
            ' and currency names. It also records the number of linked orders, and runs on cmd so
            ' it is part of the transaction.
            auditoria.InsertarMovimiento("Carga de Cheques", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa), "Tipo Débito = " & sentfuncion.Descripcion_Tabla("DESTIPODEBITO", "TIPODEBITO", "CODTIPODEBITO", CodtipoDebito, codempresa) & " Beneficiario = " & nombrebene & " Tipo de Cheque = " & sentfuncion.Descripcion_Tabla("DESTIPOCHEQUE", "TIPOCHEQUE", "CODTIPOCHEQUE", tipocheque, codempresa), numboleta & " Cuenta = " & numcuenta & " Banco = " & sentfuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", Codbanco, codempresa) & " Fecha Vencimiento = " & fechavencimiento, sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, FECHA, FECHA, "", Importe, detordenpago.Rows.Count, 1, 0, 0, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Shows the full exception text to the user before rolling back.
            MsgBox(ex.ToString)
            Try
                ' If the rollback itself raises a SqlException, both branches still end in False;
                ' the connection is closed in Finally in every case.
                myTrans.Rollback("DebitosInsertar")
            Catch exRollback As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            objAbd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a debit and its payment order links in one transaction, then audits the removal with
    ''' the descriptive values the caller passes in. Unlike Insertar and Modificar, a failure is not
    ''' shown to the user; it only returns False.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As Long, ByVal tipocheque As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal importe As String, ByVal codsucursal As Long, ByVal numboleta As String, _
                             ByVal codtipodebito As Long, ByVal nombrebene As String, ByVal codmoneda As Long, ByVal fecha As String, ByVal fechavencimiento As String, ByVal detordenpago As DataTable, ByVal numcuenta As String, _
                             ByVal codbanco As Long, ByVal codusuario As Long, ByVal CODEMPRESA As Integer) As Boolean
        cnn = New SqlConnection
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        b = DateTime.Parse(Now, formato)
        strFecha = b
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DebitosEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The link rows go first, before the DEBITOS row they refer to; this delete filters
            ' only by codDebito, while the next one also requires the company.
            sql = "DELETE FROM OrdenPagoCheque WHERE codDebito = " & valor_de_la_clave_primaria & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM Debitos WHERE codDebito = " & valor_de_la_clave_primaria & " AND CODEMPRESA = " & CODEMPRESA & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' detordenpago is used here only for its row count, which goes into the audit row.
            auditoria.InsertarMovimiento("Carga de Cheques", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, CODEMPRESA), "Tipo Débito = " & sentfuncion.Descripcion_Tabla("DESTIPODEBITO", "TIPODEBITO", "CODTIPODEBITO", codtipodebito, CODEMPRESA) & " Beneficiario = " & nombrebene & " Tipo de Cheque = " & sentfuncion.Descripcion_Tabla("DESTIPOCHEQUE", "TIPOCHEQUE", "CODTIPOCHEQUE", tipocheque, CODEMPRESA), numboleta & " Cuenta = " & numcuenta & " Banco = " & sentfuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", codbanco, CODEMPRESA) & " Fecha Vencimiento = " & fechavencimiento, sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, CODEMPRESA), cotizacion1, cotizacion2, fecha, fecha, "", importe, detordenpago.Rows.Count, 0, 0, 1, codusuario, CODEMPRESA, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("DebitosEliminar")
            Catch exRollback As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            objAbd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Updates a debit in one transaction. When UtilizadoEnRecibo is 0 it rewrites all debit fields
    ''' and rebuilds its payment order links from detordenpago. Otherwise only the debit type and
    ''' FECGRA are touched and the existing links stay as they are. The same amount-format rules as
    ''' in Insertar apply.
    ''' </summary>
    Public Function Modificar(ByVal Codbanco As Long, ByVal Coddebito As Long, ByVal numcuenta As String, ByVal numBoleta As String, ByVal CodTipoDebito As Long, ByVal fecha As String, ByVal importe As String, ByVal numcedula As String, ByVal nombre As String, ByVal apellido As String, ByVal autorizado As String, ByVal ciautorizado As String, ByVal nombrebene As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codusuario As Long, ByVal codempresa As Long, ByVal tipocheque As Long, ByVal fechavencimiento As String, ByVal debitado As Integer, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal detordenpago As DataTable, ByVal UtilizadoEnRecibo As Long) As Boolean

        cnn = New SqlConnection
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        b = DateTime.Parse(Now, formato)
        strFecha = b
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DebitosModificar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim Nafectada As Long
        Try
            ' Zero means the debit is open to full editing; any other value takes the restricted
            ' branch below.
            If UtilizadoEnRecibo = 0 Then
                sql = ""
                ' CODEMPRESA is set to the same codempresa that the WHERE clause matches, so the
                ' company of the row does not change.
                sql = " UPDATE DEBITOS SET " _
                        & " CODBANCO = " & Codbanco & ", " _
                        & " CODUSUARIO = " & codusuario & ", " _
                        & " CODEMPRESA= " & codempresa & ", " _
                        & " NUMCUENTA = @NUMCUENTA, " _
                        & " NUMBOLETA = " & numBoleta & " , " _
                        & " CODTIPODEBITO = " & CodTipoDebito & ", " _
                        & " FECHA = @FECHA, " _
                        & " IMPORTE = " & importe & ", " _
                        & " NUMCEDULA = @NUMCEDULA, " _
                        & " NOMBRE = @NOMBRE, " _
                        & " APELLIDO = @APELLIDO, " _
                        & " AUTORIZADO = @AUTORIZADO, " _
                        & " CIAUTORIZADO = @CIAUTORIZADO, " _
                        & " NOMBREBENE = @NOMBREBENE, " _
                        & " COTIZACION1 = " & cotizacion1 & ", " _
                        & " COTIZACION2 = " & cotizacion2 & ", " _
                        & " FECGRA = GETDATE (), " _
                        & " CODTIPOCHEQUE= " & tipocheque & ", " _
                        & " FECHAVENCIMIENTO= @FECHAVENCIMIENTO, " _
                        & " DEBITADO = " & debitado & " " _
                        & " WHERE CODDEBITO = " & Coddebito & " AND CODEMPRESA = " & codempresa & " "
                cmd.Parameters.AddWithValue("@NUMCUENTA", If(numcuenta, ""))
                cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
                cmd.Parameters.AddWithValue("@NUMCEDULA", If(numcedula, ""))
                cmd.Parameters.AddWithValue("@NOMBRE", If(nombre, ""))
                cmd.Parameters.AddWithValue("@APELLIDO", If(apellido, ""))
                cmd.Parameters.AddWithValue("@AUTORIZADO", If(autorizado, ""))
                cmd.Parameters.AddWithValue("@CIAUTORIZADO", If(ciautorizado, ""))
                cmd.Parameters.AddWithValue("@NOMBREBENE", If(nombrebene, ""))
                cmd.Parameters.AddWithValue("@FECHAVENCIMIENTO", If(fechavencimiento, ""))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                ' Later statements on this command are built as plain text, so the update
                ' parameters are removed.
                cmd.Parameters.Clear()

                sql = ""
                ' Existing links are deleted and then inserted again from the table, so orders
                ' removed in the form disappear and edited amounts replace the old ones.
                sql = "DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & Coddebito & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                Dim aux1, aux2 As String
                Dim sql1 As String
                For i As Integer = 0 To detordenpago.Rows.Count - 1

                    sql = ""
                    ' Same conversion as in Insertar: "12.000,75" becomes "12000.75".
                    aux1 = detordenpago.Rows(i)("IMPORTE")
                    aux1 = aux1.Replace(".", "")
                    aux1 = aux1.Replace(",", ".")
                    aux2 = detordenpago.Rows(i)("IMPORTEPAGO")
                    aux2 = aux2.Replace(".", "")
                    aux2 = aux2.Replace(",", ".")
                    sql1 = ""
                    sql1 = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM ORDENPAGOCHEQUE"
                    cmd.CommandText = sql1
                    ' Nafectada is declared before the loop, so a failed read on a later pass
                    ' keeps the value from the previous pass, and only a 0 is bumped to 1.
                    dr = cmd.ExecuteReader

                    Try

                        dr.Read()
                        Nafectada = dr.Item("MAXAFECTADA") + 1

                    Catch ex As Exception

                    Finally
                        dr.Close()
                        If Nafectada = 0 Then
                            Nafectada = 1
                        End If
                    End Try

                    sql = "INSERT INTO ORDENPAGOCHEQUE(CODAFECTADA, CODDEBITO, NROORDEN, CODEMPRESA, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, IMPORTEPAGO) VALUES" _
                      & " (" & Nafectada & ", " & Coddebito & ", " & detordenpago.Rows(i)("nrorden") & ", " & codempresa & ", " & codmoneda & ", " & cotizacion1 & ", " & cotizacion2 & ", " & aux1 & ", " & aux2 & ")"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next
            Else
                ' Restricted branch: only CODTIPODEBITO and the write date change, for debits that
                ' UtilizadoEnRecibo marks with a nonzero value.
                sql = ""
                sql = " UPDATE DEBITOS SET " _
                        & " CODTIPODEBITO = " & CodTipoDebito & ", " _
                        & " FECGRA = GETDATE () " _
                        & " WHERE CODDEBITO = " & Coddebito & " AND CODEMPRESA = " & codempresa & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' The audit is written on both branches and includes the linked order count from
            ' detordenpago, even though the restricted branch did not use that table.
            auditoria.InsertarMovimiento("Carga de Cheques", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa), "Tipo Débito = " & sentfuncion.Descripcion_Tabla("DESTIPODEBITO", "TIPODEBITO", "CODTIPODEBITO", CodTipoDebito, codempresa) & " Beneficiario = " & nombrebene & " Tipo de Cheque = " & sentfuncion.Descripcion_Tabla("DESTIPOCHEQUE", "TIPOCHEQUE", "CODTIPOCHEQUE", tipocheque, codempresa), numBoleta & " Cuenta = " & numcuenta & " Banco = " & sentfuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", Codbanco, codempresa) & " Fecha Vencimiento = " & fechavencimiento, sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, fecha, "", importe, detordenpago.Rows.Count, 0, 1, 0, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("DebitosModificar")
            Catch exRollback As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            objAbd.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Lists code, bank code and bank number of every debit in the company by joining DEBITOS to
    ''' BANCO. If the query fails, the message is shown and the ds field keeps whatever it held
    ''' before, which is what gets returned.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        Dim dtCamposClave As DataTable
        da = New SqlClient.SqlDataAdapter

        Try
            sql = "SELECT RTRIM(D.CODDEBITO) As CODDEBITO, D.CODBANCO, RTRIM(B.NUMBANCO) AS NUMBANCO FROM Debitos D, BANCO B WHERE D.CODEMPRESA = " & cod_empresa & " AND D.CODBANCO=B.CODBANCO"
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            objAbd.Cerrar(cnn)
        End Try

        Return ds

    End Function

    ''' <summary>
    ''' Loads one debit by code with its account, bank, currency, debit type and cheque type
    ''' descriptions, as a DataSet with a single table. It has no Try, so a failing query raises to
    ''' the caller.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As String, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        ' Dates come back as dd/mm/yyyy text through CONVERT style 103; missing due and
        ' reconciliation dates become empty strings, and ANULADO and IMPRIMECHEQUE default to 0.
        sql = "SELECT RTRIM(D.CODBANCO) AS CODBANCO, RTRIM(B.NUMBANCO)AS NUMBANCO, " & _
              " RTRIM(D.NUMCUENTA) AS NUMCUENTA, RTRIM(CB.DESCRIPCION)AS DESCRIPCION, " & _
              " RTRIM(D.CODTIPODEBITO) AS CODTIPODEBITO, " & _
              " RTRIM(TD.DESTIPODEBITO) AS DESTIPODEBITO, RTRIM(TD.NUMTIPODEBITO) AS NUMTIPODEBITO, " & _
              " RTRIM(D.NUMBOLETA) AS NUMBOLETA, " & _
              " CONVERT(VARCHAR(10),D.FECHA,103) AS FECHA, (D.IMPORTE) AS IMPORTE, " & _
              " RTRIM(D.NUMCEDULA) AS NUMCEDULA, RTRIM(D.NOMBRE) AS NOMBRE, ISNULL(CONVERT(VARCHAR(10),  D.FECHAVENCIMIENTO,103),'') AS FECHAVENCIMIENTO, " & _
              " RTRIM(D.APELLIDO) AS APELLIDO, RTRIM(D.AUTORIZADO) AS AUTORIZADO, " & _
              " RTRIM(D.CIAUTORIZADO)AS CIAUTORIZADO, RTRIM(D.NOMBREBENE) AS NOMBREBENE, " & _
              " RTRIM(B.CODBANCO) AS CODBANCO, " & _
              " RTRIM(B.DESBANCO) AS DESBANCO, (D.COTIZACION1) AS COTIZACION1, (D.COTIZACION2) AS COTIZACION2, " & _
              " RTRIM(M.CODMONEDA) AS CODMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              " D.CODTIPOCHEQUE AS CODTIPOCHEQUE, RTRIM(DT.DESTIPOCHEQUE) AS DESTIPOCHEQUE, " & _
              " RTRIM(DT.NUMTIPOCHEQUE) AS NUMTIPOCHEQUE, ISNULL(TD.IMPRIMECHEQUE,0) AS IMPRIMECHEQUE,  " & _
              " ISNULL(CONVERT(VARCHAR(10),D.FECHACONCILIACION,103),'') AS FECHACONCILIACION, " & _
              " ISNULL(D.ANULADO,0) AS ANULADO " & _
              " FROM TIPOCHEQUE DT,  DEBITOS D, TIPODEBITO TD, CUENTABANCARIA CB, BANCO B, MONEDA M  " & _
              " WHERE CODDEBITO = @CODDEBITO AND D.CODEMPRESA = " & codigo_empresa & " " & _
              " AND D.CODTIPOCHEQUE = DT.CODTIPOCHEQUE AND D.CODTIPODEBITO = TD.CODTIPODEBITO AND D.NUMCUENTA = CB.NUMCUENTA  " & _
              " AND B.CODBANCO = CB.CODBANCO AND M.CODMONEDA = CB.CODMONEDA "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ' The debit code is the only value passed as a parameter; a Nothing argument becomes an
        ' empty string.
        da.SelectCommand.Parameters.AddWithValue("@CODDEBITO", If(codigo_de_busqueda, ""))
        ds = New DataSet
        da.Fill(ds)

        objAbd.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns, as text, how much of one payment order is already covered by other debits. It
    ''' excludes codDebito, so the debit being edited does not count against itself. It also
    ''' excludes debits whose NUMBOLETA appears in CHEQUEEMITIDO. Returns "0" when nothing matches.
    ''' </summary>
    Public Function SaldoOrdenPagoCheque(ByVal Nro_Orden As Long, ByVal codDebito As Long, ByVal empCodigo As Long) As String

        cnn = New SqlConnection
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        sql = ""
        ' If every IMPORTEPAGO in the group is NULL, the sum of IMPORTE is used instead, e.g. two
        ' old links with IMPORTE 300 and 200 and no IMPORTEPAGO give 500.
        sql = " SELECT" & _
              " CASE WHEN SUM(C.IMPORTEPAGO) IS NULL " & _
              " THEN SUM(C.IMPORTE) " & _
              " ELSE ISNULL(SUM(C.IMPORTEPAGO),0)" & _
              " END AS CRED " & _
              " FROM ORDENPAGOCHEQUE C, DEBITOS D, ORDENPAGO OP " & _
              " WHERE C.CODDEBITO = D.CODDEBITO " & _
              " AND C.NROORDEN = OP.NROORDEN " & _
              " AND C.NROORDEN = " & Nro_Orden & "  " & _
              " AND C.CODEMPRESA = " & empCodigo & " " & _
              " AND C.CODDEBITO <> " & codDebito & " " & _
              " AND (SELECT COUNT(CE.NUMEROCHEQUE) " & _
              " FROM CHEQUEEMITIDO  CE  WHERE CE.NUMEROCHEQUE = D.NUMBOLETA ) = 0 " & _
              " GROUP BY C.NROORDEN "

        cmd = New SqlClient.SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader()

        Try
            ' Grouping by the one order number yields at most one row, so the first row read is
            ' returned at once.
            If dr.HasRows Then
                While dr.Read()
                    Dim saldo As String
                    saldo = dr.Item("CRED")
                    Return saldo
                End While
            Else
                Dim cero As String
                cero = "0"
                Return cero
            End If

        Catch ex As Exception
            ' After a caught error the function ends without a Return statement, so the caller
            ' gets Nothing.
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            objAbd.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Returns, as text, the IVA plus income-tax retention for one purchase, counting only
    ''' retention payments made on the latest PAGORETENCION date for that purchase. Returns "0" when
    ''' the purchase has none.
    ''' </summary>
    Public Function SaldoPagoRetenFactura(ByVal Codcompra As Long, ByVal empCodigo As Long) As String

        cnn = New SqlConnection
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        sql = ""
        ' Example: retentions of 50 + 20 on one date and 30 + 10 on a later date give 40, because
        ' only the rows of the latest date pass the subquery filter.
        sql = " SELECT ISNULL(SUM(P.IMPORTEIVA+P.IMPORTERENTA),0) AS CRED " & _
        " FROM PAGORETENFACTURA P " & _
        " INNER JOIN PAGORETENCION PR ON P.CODRETEN = PR.CODRETEN " & _
        " WHERE P.CODCOMPRA =  " & Codcompra & "  AND PR.FECHA = " & _
        " (SELECT MAX(R.FECHA) FROM PAGORETENCION R" & _
        " INNER JOIN PAGORETENFACTURA RF ON R.CODRETEN = RF.CODRETEN " & _
        " WHERE RF.CODCOMPRA = P.CODCOMPRA) " & _
        " GROUP BY P.CODCOMPRA "

        cmd = New SqlClient.SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader()

        Try
            If dr.HasRows Then
                While dr.Read()
                    Dim saldo As String
                    saldo = dr.Item("CRED")
                    Return saldo
                End While
            Else
                Dim cero As String
                cero = "0"
                Return cero
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            objAbd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader over the payment orders and suppliers linked to one debit. The
    ''' connection is left open for the reader, and nothing here closes either one, so the caller
    ''' must close the reader when done.
    ''' </summary>
    Public Function drDetalle(ByVal Codigo_Busqueda As Long) As SqlDataReader

        Dim objAbd As New ABD
        objAbd = New ABD
        cnn = objAbd.Abrir

        sql = ""
        sql = "SELECT OP.NROORDEN, OP.IMPORTE, O.NROORDEN, O.CODPROVEEDOR, P.NUMPROVEEDOR, RTRIM(P.APELLIDO)+', '+ RTRIM(P.NOMBRE) AS DESPRO " & _
        "FROM ORDENPAGOCHEQUE OP, ORDENPAGO O, PROVEEDOR P WHERE " & _
        "OP.NROORDEN = O.NROORDEN AND OP.CODEMPRESA = O.CODEMPRESA AND O.CODPROVEEDOR = P.CODPROVEEDOR AND OP.CODDEBITO = " & Codigo_Busqueda & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' The reader is also kept in the dr field, which other methods of this class reassign.
            dr = cmd.ExecuteReader()

            Return dr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Fills the shared detordenpago table with the orders linked to one debit, including supplier
    ''' number and name and the currency code of each order. The result is in the form that Insertar
    ''' and Modificar read back (NROORDEN, IMPORTE, IMPORTEPAGO).
    ''' </summary>
    Public Function DsDetalle(ByVal Codigo_Busqueda As Long) As DataTable
        ' Clearing first stops rows from a previous debit staying in the shared table.
        detordenpago.Rows.Clear()
        Dim objAbd As New ABD
        cnn = objAbd.Abrir

        sql = ""
        ' A NULL IMPORTEPAGO is returned as 0 so the column always holds a number.
        sql = "SELECT P.NUMPROVEEDOR AS NUMPROVEEDOR, O.CODPROVEEDOR AS CODPROVEEDOR, RTRIM(P.APELLIDO)+', '+ RTRIM(P.NOMBRE) AS DESPROVEEDOR, " & _
        " OP.NROORDEN AS NROORDEN,  ISNULL((SELECT NUMMONEDA FROM MONEDA WHERE CODMONEDA = O.CODMONEDA),'') AS NUMMONEDA, " & _
        " ISNULL(OP.IMPORTEPAGO,0) AS IMPORTEPAGO,  OP.IMPORTE AS IMPORTE" & _
        " FROM ORDENPAGOCHEQUE OP, ORDENPAGO O, PROVEEDOR P WHERE OP.NROORDEN = O.NROORDEN AND OP.CODEMPRESA = O.CODEMPRESA AND" & _
        " O.CODPROVEEDOR = P.CODPROVEEDOR AND OP.CODDEBITO = " & Codigo_Busqueda & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(detordenpago)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            objAbd.Cerrar(cnn)
        End Try

        Return detordenpago
    End Function


    ''' <summary>
    ''' Lists card coupons in the company whose CAJATARJETAS.ESTADO is 0, with branch, sale date,
    ''' currency and card type, ordered by sale date and coupon number. A fresh table is built on
    ''' each call.
    ''' </summary>
    Public Function DsConciliar(ByVal condicion As String, ByVal codempresa As Long, ByVal marcado As Long) As DataTable
        dtCodigo = New DataTable
        dtCodigo.Rows.Clear()
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        sql = ""
        ' marcado goes in as a literal CONCILIADO value on every row, so the grid can start all
        ' checked or all unchecked. condicion is appended as raw SQL after ESTADO = 0, so it must
        ' be empty or begin with AND.
        sql = " SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL," & _
        " V.FECHAVENTA, CONVERT(VARCHAR(10),V.FECHAVENTA, 103) AS FECHAVENTA1, " & _
        " RTRIM(CT.NUMTARJETA) AS CUPON, CT.IMPORTE, " & _
        " RTRIM(M.NUMMONEDA) AS MONEDA, V.COTIZACION1, RTRIM(T.NUMTIPOTARJE) AS NUMTARJETA, " & _
        " RTRIM(T.DESTARJETA) AS DESTARJETA, " & marcado & " AS CONCILIADO, CT.CODTARJETA, CFC.CODINGRESO " & _
        " FROM CAJATARJETAS CT " & _
        " INNER JOIN CAJAFACTURASCOBRADAS CFC ON CT.CODINGRESO = CFC.CODINGRESO " & _
        " INNER JOIN VENTAS V ON V.CODVENTA = CFC.CODVENTA " & _
        " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " & _
        " INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " & _
        " INNER JOIN MONEDA M ON CT.CODMONEDA = M.CODMONEDA " & _
        " INNER JOIN CLIENTES C ON T.CODCLIENTE = C.CODCLIENTE " & _
        " WHERE V.CODEMPRESA = " & codempresa & " AND CT.ESTADO = 0 " & condicion & " " & _
        " ORDER BY V.FECHAVENTA, CT.NUMTARJETA "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            objAbd.Cerrar(cnn)
        End Try
        Return dtCodigo
    End Function


    ''' <summary>
    ''' Records one card-settlement payment in PAGOCAJATARJETAS and, in the same batch, marks every
    ''' detalle row whose CONCILIAR column is True as settled against it. detalle must carry
    ''' CONCILIAR, CODINGRESO and CODTARJETA, and the audit row stores how many rows were marked.
    ''' </summary>
    Public Function Conciliar(ByVal fecha As String, ByVal detalle As DataTable, ByVal banco As String, ByVal CodCliente As String, ByVal cuenta As String, _
                              ByVal hastafecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                              ByVal SucCodigo As String, ByVal CodBanco As String, ByVal CuentaBancaria As String, _
                              ByVal FechaVencimiento As String, ByVal FechaPago As String, ByVal ImporteTotal As String, _
                              ByVal Comision As String, ByVal ImporteComision As String, ByVal IvaComision As String, _
                              ByVal renta As String, ByVal IvaRenta As String, ByVal ImporteRenta As String, _
                              ByVal CodSucursal1 As String, _
                              ByVal TotalEmisor As String, _
                              ByVal CuentaContable As String, ByVal Debe As String) As Boolean

        Dim cont As Integer
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConciliarDebitos")
        ' Uses the class-level cmd; its Parameters are cleared below before the batch runs.
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        ' Comision, IvaComision, renta, IvaRenta and TotalEmisor go from "1.234,5" to "1234.5";
        ' ImporteTotal, ImporteRenta, ImporteComision's source and Debe must already be in
        ' invariant form when they are inserted as literals.
        Comision = Comision.Replace(".", "")
        Comision = Comision.Replace(",", ".")
        ImporteComision = ImporteComision.Replace(".", "")
        ImporteComision = ImporteComision.Replace(",", ".")
        IvaComision = IvaComision.Replace(".", "")
        IvaComision = IvaComision.Replace(",", ".")
        renta = renta.Replace(".", "")
        renta = renta.Replace(",", ".")
        IvaRenta = IvaRenta.Replace(".", "")
        IvaRenta = IvaRenta.Replace(",", ".")
        TotalEmisor = TotalEmisor.Replace(".", "")
        TotalEmisor = TotalEmisor.Replace(",", ".")
        ' An account of "0" becomes the SQL keyword NULL, so CUENTADIFERENCIA is stored empty
        ' instead of as 0.
        If CuentaContable = "0" Then
            CuentaContable = "NULL"
        End If

        Try
            sql = ""
            ' @CODIGO is the company's largest CODPAGOCAJATARJETAS plus one, or 1 when the company
            ' has none; e.g. a maximum of 41 gives 42.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = ISNULL((SELECT ISNULL(MAX(CODPAGOCAJATARJETAS),0) + 1 FROM PAGOCAJATARJETAS WHERE CODEMPRESA = " & codEmpresa & "),0) " & _
            "INSERT INTO PAGOCAJATARJETAS " & _
            "(CODPAGOCAJATARJETAS, CODSUCURSAL, CODBANCO, NUMCUENTA, FECHAVENCIMIENTO,FECHAPAGO,IMPORTETOTAL,COMISION,IMPORTECOMISION, IVACOMISION, RENTA, IVARENTA, IMPORTERENTA, FECGRA, CODUSUARIO, CODEMPRESA, " & _
            "CODCLIENTE, TOTALEMISOR, CUENTADIFERENCIA,DEBEHABER) " & _
            "VALUES (" & _
            "@CODIGO, " & CodSucursal1 & ", " & CodBanco & ", @NUMCUENTA, @FECHAVENCIMIENTO, @FECHAPAGO," & ImporteTotal & ", " & Comision & ", " & ImporteComision & ", " & IvaComision & ", " & renta & ", " & IvaRenta & ", " & ImporteRenta & ", " & _
            "GETDATE(), " & codUsuario & ", " & codEmpresa & ", " & CodCliente & ", " & TotalEmisor & ", " & CuentaContable & ", " & Debe & " " & _
            " ) "

            ' Each selected row appends an UPDATE that sets ESTADO to 1 and points the coupon at
            ' @CODIGO, so the insert and every update run as one batch sharing that variable.
            For i = 0 To detalle.Rows.Count - 1
                If detalle.Rows(i)("CONCILIAR") = True Then
                    sql = sql & _
                            "UPDATE CAJATARJETAS " & _
                            " SET ESTADO = 1, CODPAGOCAJATARJETAS = @CODIGO " & _
                            " WHERE CODINGRESO = " & detalle.Rows(i)("CODINGRESO") & " " & _
                            " AND CODTARJETA = " & detalle.Rows(i)("CODTARJETA") & " "
                    cont = cont + 1
                End If
            Next
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMCUENTA", If(CuentaBancaria, ""))
            ' Both dates are sent padded with a space on each side, unlike the account number.
            cmd.Parameters.AddWithValue("@FECHAVENCIMIENTO", " " & FechaVencimiento & " ")
            cmd.Parameters.AddWithValue("@FECHAPAGO", " " & FechaPago & " ")
            cmd.CommandText = sql
            ' CommandTimeout is in seconds, so this batch can run for a very long time before
            ' ADO.NET gives up.
            cmd.CommandTimeout = 900000
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' cont counts the rows marked in the loop; an empty selection still inserts the
            ' payment and audits a count of 0.
            auditoria.InsertarMovimiento("Pago de Tarjetas", "", "Banco = " & banco & " Cuenta = " & cuenta, "", "", "", "", "Hasta Fecha = " & hastafecha, "Fecha Pago = " & fecha, "", "", cont, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ConciliarDebitos")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            objAbd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Performs the same steps as Conciliar: it inserts a PAGOCAJATARJETAS row and sets ESTADO to 1
    ''' on the rows whose CONCILIAR is True. It fills fewer columns (no client, issuer total,
    ''' difference account or debit/credit flag). It reuses the transaction name "ConciliarDebitos".
    ''' </summary>
    Public Function DesConciliar(ByVal fecha As String, ByVal detalle As DataTable, ByVal banco As String, ByVal cuenta As String, _
                                 ByVal hastafecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                                 ByVal SucCodigo As String, ByVal CodBanco As String, ByVal CuentaBancaria As String, _
                                 ByVal FechaVencimiento As String, ByVal FechaPago As String, ByVal ImporteTotal As String, _
                                 ByVal Comision As String, ByVal ImporteComision As String, ByVal IvaComision As String, _
                                 ByVal renta As String, ByVal IvaRenta As String, ByVal ImporteRenta As String, ByVal CodSucursal1 As String) As Boolean

        Dim cont As Integer
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConciliarDebitos")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Comision = Comision.Replace(".", "")
        Comision = Comision.Replace(",", ".")
        ImporteComision = ImporteComision.Replace(".", "")
        ImporteComision = ImporteComision.Replace(",", ".")
        IvaComision = IvaComision.Replace(".", "")
        IvaComision = IvaComision.Replace(",", ".")
        renta = renta.Replace(".", "")
        renta = renta.Replace(",", ".")
        IvaRenta = IvaRenta.Replace(".", "")
        IvaRenta = IvaRenta.Replace(",", ".")

        Try
            sql = ""
            ' With a company maximum of 9, @CODIGO becomes 10, and every UPDATE appended below
            ' links its coupon to 10.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = ISNULL((SELECT ISNULL(MAX(CODPAGOCAJATARJETAS),0) + 1 FROM PAGOCAJATARJETAS WHERE CODEMPRESA = " & codEmpresa & "),0) " & _
            "INSERT INTO PAGOCAJATARJETAS " & _
            "(CODPAGOCAJATARJETAS, CODSUCURSAL, CODBANCO, NUMCUENTA, FECHAVENCIMIENTO,FECHAPAGO,IMPORTETOTAL,COMISION,IMPORTECOMISION, IVACOMISION, RENTA, IVARENTA, IMPORTERENTA, FECGRA, CODUSUARIO, CODEMPRESA) " & _
            "VALUES (" & _
            "@CODIGO, " & CodSucursal1 & ", " & CodBanco & ", @NUMCUENTA, @FECHAVENCIMIENTO, @FECHAPAGO," & ImporteTotal & ", " & Comision & ", " & ImporteComision & ", " & IvaComision & ", " & renta & ", " & _
            IvaRenta & ", " & ImporteRenta & ", " & _
            "GETDATE(), " & codUsuario & ", " & codEmpresa & " " & _
            " ) "

            For i = 0 To detalle.Rows.Count - 1
                If detalle.Rows(i)("CONCILIAR") = True Then
                    sql = sql & _
                            "UPDATE CAJATARJETAS " & _
                            " SET ESTADO = 1, CODPAGOCAJATARJETAS = @CODIGO " & _
                            " WHERE CODINGRESO = " & detalle.Rows(i)("CODINGRESO") & " " & _
                            " AND CODTARJETA = " & detalle.Rows(i)("CODTARJETA") & " "
                    cont = cont + 1
                End If
            Next
            cmd.Parameters.Clear()
            ' All three text parameters, the account number included, are padded with a space on
            ' each side.
            cmd.Parameters.AddWithValue("@NUMCUENTA", " " & CuentaBancaria & " ")
            cmd.Parameters.AddWithValue("@FECHAVENCIMIENTO", " " & FechaVencimiento & " ")
            cmd.Parameters.AddWithValue("@FECHAPAGO", " " & FechaPago & " ")
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Pago de Tarjetas", "", "Banco = " & banco & " Cuenta = " & cuenta, "", "", "", "", "Hasta Fecha = " & hastafecha, "Fecha Pago = " & fecha, "", "", cont, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ConciliarDebitos")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            objAbd.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Reverses one card-settlement payment: every coupon linked to CodPagoCajaTarjetas goes back
    ''' to ESTADO 0 with no link, and then the payment row is deleted, all in one batch and
    ''' transaction. Most of the other arguments only feed the audit row.
    ''' </summary>
    Public Function DesconciliarBANCO(ByVal CodPagoCajaTarjetas As String, ByVal NumSucursal As String, ByVal banco As String, ByVal NumCliente As String, ByVal NombreEmisor As String, ByVal NumBanco As String, ByVal CuentaBancaria As String, ByVal FechaPago As String, ByVal ImporteNeto As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        Dim cont As Integer
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DesconciliarDebitos")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The coupons are unlinked before the payment row is deleted, so no CAJATARJETAS row
            ' still points at it once it is gone.
            sql = sql & _
                "UPDATE CAJATARJETAS" & _
                " SET ESTADO = 0, CODPAGOCAJATARJETAS = NULL" & _
                " WHERE CODPAGOCAJATARJETAS = " & CodPagoCajaTarjetas & " " & _
                " DELETE FROM PAGOCAJATARJETAS WHERE CODPAGOCAJATARJETAS = " & CodPagoCajaTarjetas & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' cont is never incremented in this method, so the audit row records a count of 0
            ' together with ImporteNeto.
            auditoria.InsertarMovimiento("Desconciliación de pago a Tarjetas", "", "Banco = " & banco & " Cuenta = " & CuentaBancaria, "", "", "", "", "Hasta Fecha = " & FechaPago, "", "", ImporteNeto, cont, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("DesconciliarDebitos")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            objAbd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Lists the coupons already settled (ESTADO 1) with the payment date and CODPAGOCAJATARJETAS
    ''' of their settlement, which is the code DesconciliarBANCO takes. CONCILIADO is always 1 here,
    ''' and condicion is appended raw after ESTADO = 1, so it must be empty or begin with AND.
    ''' </summary>
    Public Function DsDesconciliar(ByVal condicion As String, ByVal codempresa As Long) As DataTable
        dtCodigo = New DataTable
        dtCodigo.Rows.Clear()
        Dim objAbd As New ABD
        cnn = objAbd.Abrir

        sql = ""
        sql = " SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, CT.CODTARJETA,  CT.NUMTARJETA AS CUPON, V.FECHAVENTA, CONVERT(VARCHAR(10),V.FECHAVENTA, 103) AS FECHAVENTA1, " & _
        " CT.IMPORTE,RTRIM(M.NUMMONEDA) AS MONEDA,1 AS CONCILIADO,PCT.FECHAPAGO,RTRIM(T.DESTARJETA) AS DESTARJETA, " & _
        " CFC.CODINGRESO, PCT.CODPAGOCAJATARJETAS " & _
        " FROM CAJATARJETAS CT " & _
        " INNER JOIN PAGOCAJATARJETAS PCT ON CT.CODPAGOCAJATARJETAS = PCT.CODPAGOCAJATARJETAS " & _
        " INNER JOIN CAJAFACTURASCOBRADAS CFC ON CT.CODINGRESO = CFC.CODINGRESO " & _
        " INNER JOIN VENTAS V ON V.CODVENTA = CFC.CODVENTA " & _
        " INNER JOIN MONEDA M ON CT.CODMONEDA = M.CODMONEDA " & _
        " INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " & _
        " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " & _
        " WHERE V.CODEMPRESA = " & codempresa & " AND CT.ESTADO = 1 " & condicion & " " & _
        " ORDER BY V.FECHAVENTA, CT.NUMTARJETA "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            objAbd.Cerrar(cnn)
        End Try
        Return dtCodigo

    End Function

    ''' <summary>
    ''' Clears FECHACONCILIACION on each debit whose detalle row has CONCILIADO = 1, in one batch
    ''' and transaction. detalle must carry CONCILIADO and CODDEBITO.
    ''' </summary>
    Public Function DesConciliar(ByVal detalle As DataTable, ByVal banco As String, ByVal cuenta As String, _
                                 ByVal hastafecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim cont As Integer
        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DesconciliarDebitos")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Each marked row adds its own UPDATE to one batch, limited to the company, and cont
            ' counts them for the audit.
            For i = 0 To detalle.Rows.Count - 1
                If detalle.Rows(i)("CONCILIADO") = 1 Then
                    sql = sql & _
                            "UPDATE DEBITOS " & _
                            " SET FECHACONCILIACION = NULL " & _
                            " WHERE CODDEBITO = " & detalle.Rows(i)("CODDEBITO") & " " & _
                            " AND CODEMPRESA = " & codEmpresa & " "
                    cont = cont + 1
                End If
            Next
            ' If no row is marked, CommandText is empty and ExecuteNonQuery throws, so the method
            ' rolls back and returns False.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarMovimiento("Desconciliación de Débitos", "", "Banco = " & banco & " Cuenta = " & cuenta, "", "", "", "", "Hasta Fecha = " & hastafecha, "", "", "", cont, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("DesconciliarDebitos")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            objAbd.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Fills the shared detordenpago table with a supplier's payment orders in one currency that
    ''' still have an unpaid balance. The first part covers orders tied to a purchase; the second
    ''' covers orders with no purchase. Only rows with a balance above zero are kept.
    ''' </summary>
    Public Function DsOrdenes(ByVal codProveedor As Long, ByVal codMoneda As Long, ByVal codEmpresa As Long, ByVal fecha As String) As DataTable

        ' Clearing first drops the rows left by DsDetalle or an earlier call, since both methods
        ' fill the same table.
        detordenpago.Rows.Clear()
        Dim objAbd As New ABD
        cnn = objAbd.Abrir

        sql = ""
        ' For a purchase, the balance is the SALDOCUOTA of the installments due on or before
        ' @FECHA minus the IMPORTEPAGO already linked to the order. E.g. 1,000 due and 400 paid
        ' gives 600; 1,000 paid drops the order. Orders without a purchase use ORDENPAGO.IMPORTE
        ' minus what is paid, and report CODCOMPRA 0.
        sql = " SELECT MAX(OP.NROORDEN) AS NROORDEN, MAX(OP.CODMONEDA) AS CODMONEDA, MAX(C.CODCOMPRA) AS CODCOMPRA, " & _
        " ISNULL((SELECT SUM(SALDOCUOTA) FROM FACTURAPAGAR WHERE CODCOMPRA = MAX(C.CODCOMPRA) AND FECHAVCTO <= CAST(@FECHA AS DATETIME)),0)  - ISNULL((SELECT SUM(IMPORTEPAGO) FROM ORDENPAGOCHEQUE WHERE NROORDEN = OP.NROORDEN),0) AS IMPORTE " & _
        " FROM ORDENPAGO OP " & _
        " INNER JOIN COMPRAS C ON OP.CODCOMPRA = C.CODCOMPRA " & _
        " WHERE OP.CODEMPRESA = " & codEmpresa & " AND OP.CODPROVEEDOR  = " & codProveedor & " " & _
        " AND OP.CODMONEDA = " & codMoneda & "  " & _
        " GROUP BY OP.NROORDEN " & _
        " HAVING ISNULL((SELECT SUM(SALDOCUOTA) FROM FACTURAPAGAR WHERE CODCOMPRA = MAX(C.CODCOMPRA) AND FECHAVCTO <= CAST(@FECHA AS DATETIME)),0)  - ISNULL((SELECT SUM(IMPORTEPAGO) FROM ORDENPAGOCHEQUE WHERE NROORDEN = OP.NROORDEN),0) > 0 " & _
        " UNION ALL" & _
        " SELECT MAX(OP.NROORDEN) AS NROORDEN, MAX(OP.CODMONEDA) AS CODMONEDA, 0 AS CODCOMPRA, " & _
        " MAX(OP.IMPORTE)  - ISNULL((SELECT SUM(IMPORTEPAGO) FROM ORDENPAGOCHEQUE WHERE NROORDEN = OP.NROORDEN),0) AS IMPORTE " & _
        " FROM ORDENPAGO OP " & _
        " WHERE OP.CODEMPRESA =  " & codEmpresa & "  AND OP.CODPROVEEDOR  = " & codProveedor & " " & _
        " AND OP.CODMONEDA = " & codMoneda & "  " & _
        " AND OP.CODCOMPRA IS NULL " & _
        " GROUP BY OP.NROORDEN " & _
        " HAVING MAX(OP.IMPORTE)  - ISNULL((SELECT SUM(IMPORTEPAGO) FROM ORDENPAGOCHEQUE WHERE NROORDEN = OP.NROORDEN),0) > 0 "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' @FECHA is cast to DATETIME on the server, so the text must be in a form SQL Server
            ' can convert.
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(detordenpago)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            objAbd.Cerrar(cnn)
        End Try

        Return detordenpago
    End Function
    ''' <summary>
    ''' Voids a cheque: its payment order links are deleted and the DEBITOS row stays, with ANULADO
    ''' set to 1, in one transaction. The audit row records today's date, so the orders it paid
    ''' become free for new debits.
    ''' </summary>
    Public Function Anular(ByVal codigo As Long, ByVal nroCheque As String, ByVal banco As String, ByVal cuenta As String, ByVal beneficiario As String, ByVal importe As String, ByVal vencimiento As String, ByVal moneda As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        Dim objAbd As New ABD
        cnn = objAbd.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "AnularCheque")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Removing the links first takes this cheque's IMPORTEPAGO out of the paid sums that
            ' DsOrdenes and SaldoOrdenPagoCheque subtract.
            sql = "DELETE FROM OrdenPagoCheque WHERE codDebito = " & codigo & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'Actualizo DEBITOS
            sql = ""
            sql = "UPDATE DEBITOS " & _
            " SET ANULADO = 1 " & _
            " WHERE CODDEBITO = " & codigo & " " & _
            " AND CODEMPRESA = " & codEmpresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Today's short date is recorded as the void date; the bank, account, amount and rates
            ' are logged only as the text the caller passes in.
            auditoria.InsertarMovimiento("Anular Cheque", "", "Banco = " & banco & " Cuenta = " & cuenta, nroCheque, moneda, cotizacion1, cotizacion2, "Vencimiento = " & vencimiento, Today().ToShortDateString, "", importe, 0, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("AnularCheque")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            objAbd.Cerrar(cnn)
        End Try
    End Function
End Class
