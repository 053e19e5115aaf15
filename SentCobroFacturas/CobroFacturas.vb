' Records and reads back invoice cash receipts in SQL Server. Insertar writes, in one transaction,
' a CAJAINGRESOS header, the invoices it settles, and its payment lines. It then writes the
' cheque, card and credit-note details that hang off those lines. Eliminar removes the same rows
' in reverse order. Payment lines carry a line number (Linea, stored as CODFORMACOBRO), and each
' detail row reuses it to fetch its amount, currency and rates from the matching payment line. The
' DsRecorrer* readers return those tables for one receipt, aliasing CODFORMACOBRO back to LINEA.
' Each method opens a connection via ser.Abrir and closes it via ser.Cerrar, except the two
' methods that return a reader and leave closing to the caller.
Imports BD
Imports SentAuditoria
Imports System.Data.SqlClient

Public Class CobroFacturas

    ''' <summary>
    ''' Opens and closes every connection used here; Abrir's result goes straight into
    ''' BeginTransaction or a command, so it has to come back open.
    ''' </summary>
    Dim ser As New ABD()
    Dim auditoria As New Auditoria
    ''' <summary>
    ''' funcion supplies the credit-note comprobante lookup, while max supplies the new receipt key
    ''' and the descriptions written to the audit trail.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    Dim max As New Funcion.Funcion

    Dim sql As String
    Dim myTrans As SqlTransaction
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' cnn is reassigned by every method on entry, so it only refers to the connection of the call
    ''' currently running.
    ''' </summary>
    Dim cnn As SqlConnection

    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date
    ''' <summary>
    ''' Scratch strings reused by each detail loop in Insertar to hold the rate and amount text
    ''' after separator conversion.
    ''' </summary>
    Dim strCotizacion1 As String
    Dim strCotizacion2 As String
    Dim strImporte As String

    ''' <summary>
    ''' Returns True only after the commit; any failure once the transaction exists rolls back and
    ''' returns False. Failures while getting the key or starting the transaction close the
    ''' connection and rethrow instead. The header's rates, change and date go to SQL as given,
    ''' without the dot/comma conversion applied to payment lines.
    ''' </summary>
    Public Function Insertar(ByVal fechaIngreso As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                             ByVal vuelto As String, _
                             ByRef dtFacturasCobradas As DataTable, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, _
                             ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, _
                             ByVal numCaja As Long, ByVal codSucursal As Long, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' Local command that shadows the class-level cmd; all statements of this receipt,
        ' including the audit call, run through it on the same transaction.
        Dim cmd As New SqlCommand

        Dim codIngreso As Long
        Dim i, a As Integer

        'Conexion con la base de datos
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim Fila As DataRow

        Try
            ' The key is fetched on cnn before the transaction starts, and that single value is
            ' written to the header and to every detail row below.
            codIngreso = max.MaximoMas1("CODINGRESO", "CAJAINGRESOS", cnn)


            ' The transaction is named so that the Rollback call in the Catch block can target it
            ' by the same name.
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarIngreso")
        Catch
            ser.Cerrar(cnn)
            Throw
        End Try

        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' TIPOINGRESO is always written as 0, which is the value DsRecorrerCodigo filters on
            ' when listing receipts for a cash box. FECGRA comes from the server clock.
            sql = "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, " _
                & "NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION) " _
                & "VALUES(" _
                & codIngreso & ", " & "0" & ", " & codUsuario & ", " & codEmpresa & ", " _
                & numCaja & ", " & codMoneda & ", @COTIZACION1, @COTIZACION2, @VUELTO, @FECINGRESO, GETDATE(), ''" _
                    & ")"

            ' Parameters are cleared before every statement because the same command object is
            ' reused and names such as @COTIZACION1 recur with different values.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.Parameters.AddWithValue("@VUELTO", vuelto)
            cmd.Parameters.AddWithValue("@FECINGRESO", fechaIngreso)

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' One CAJAFACTURASCOBRADAS row per invoice; the table must have a CodVenta column, and
            ' an empty table simply inserts no invoice links.
            For i = 0 To dtFacturasCobradas.Rows.Count - 1
                sql = ""

                sql = "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) " _
                    & "VALUES(" _
                    & codIngreso & ", @CODVENTA" _
                        & ")"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODVENTA", dtFacturasCobradas.Rows(i).Item("CodVenta"))

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' Each payment line's Linea becomes CODFORMACOBRO, so Linea must be unique within
            ' dtFormaCobro for the detail loops below to resolve the right line.
            For i = 0 To dtFormaCobro.Rows.Count - 1

                strCotizacion1 = dtFormaCobro.Rows(i).Item("Cotizacion1")
                strCotizacion2 = dtFormaCobro.Rows(i).Item("Cotizacion2")
                strImporte = dtFormaCobro.Rows(i).Item("ImporteFormaCobro")

                ' Turns grouped decimal text into a dot-decimal string: "1.234,50" loses its dots
                ' to give "1234,50", then the comma becomes a dot to give "1234.50". Text with no
                ' separators, such as "7000", passes through unchanged. Dots must be removed
                ' before commas are replaced, or the new decimal point would be stripped too.
                strCotizacion1 = strCotizacion1.Replace(".", "")
                strCotizacion1 = strCotizacion1.Replace(",", ".")
                strCotizacion2 = strCotizacion2.Replace(".", "")
                strCotizacion2 = strCotizacion2.Replace(",", ".")
                strImporte = strImporte.Replace(".", "")
                strImporte = strImporte.Replace(",", ".")

                sql = ""

                sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, " _
                    & "CODINGRESO, " _
                    & "CODFORCOBRO, " _
                    & "CODMONEDA, " _
                    & "COTIZACION1, " _
                    & "COTIZACION2, " _
                    & "IMPORTE" _
                    & ") " _
                    & "VALUES(" _
                        & "@LINEA" & ", " _
                        & codIngreso & ", " _
                        & "@CODFORCOBRO" & ", " _
                        & "" _
                        & "@CODMONEDA" & ", " _
                        & "@COTIZACION1" & ", " _
                        & "@COTIZACION2" & ", " _
                        & "" _
                        & "@IMPORTE" _
                        & ")"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@LINEA", dtFormaCobro.Rows(i).Item("Linea"))
                cmd.Parameters.AddWithValue("@CODFORCOBRO", dtFormaCobro.Rows(i).Item("CodForCobro"))
                cmd.Parameters.AddWithValue("@CODMONEDA", dtFormaCobro.Rows(i).Item("CodMoneda"))
                cmd.Parameters.AddWithValue("@COTIZACION1", strCotizacion1)
                cmd.Parameters.AddWithValue("@COTIZACION2", strCotizacion2)
                cmd.Parameters.AddWithValue("@IMPORTE", strImporte)

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            ' Cheques carry no amount or currency of their own. Each one points at a payment line
            ' by Linea, and Rows.Find needs dtFormaCobro to have a primary key on that column. A
            ' missing key or a Linea with no matching line raises an exception, so the whole
            ' receipt rolls back.
            For i = 0 To dtCheque.Rows.Count - 1

                a = dtCheque.Rows(i).Item("Linea")
                Fila = dtFormaCobro.Rows.Find(a)

                ' Amount, rates and currency come from the payment line, so a cheque always
                ' records exactly the amount of the line it belongs to.
                strCotizacion1 = Fila.Item("Cotizacion1")
                strCotizacion2 = Fila.Item("Cotizacion2")
                strImporte = Fila.Item("ImporteFormaCobro")

                strCotizacion1 = strCotizacion1.Replace(".", "")
                strCotizacion1 = strCotizacion1.Replace(",", ".")
                strCotizacion2 = strCotizacion2.Replace(".", "")
                strCotizacion2 = strCotizacion2.Replace(",", ".")
                strImporte = strImporte.Replace(".", "")
                strImporte = strImporte.Replace(",", ".")

                sql = ""

                ' The cheque row copies its CODFORMACOBRO from Linea and takes branch, user and
                ' company from the method arguments rather than from the cheque table.
                sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, " _
                    & "CODINGRESO, " _
                    & "CODBANCO, " _
                    & "NUMCHEQUE, " _
                    & "CODMONEDA, " _
                    & "CODSUCURSAL, " _
                    & "CODESTADO, " _
                    & "CODUSUARIO, " _
                    & "CODEMPRESA, " _
                    & "FECHAVCTO, " _
                    & "IMPORTE, " _
                    & "COTIZACION1, " _
                    & "COTIZACION2, " _
                    & "FECGRA, " _
                    & "LIBRADOR" _
                    & ") " _
                    & "VALUES(" _
                        & a & ", " _
                        & codIngreso & ", " _
                        & "@CODBANCO" & ", " _
                        & "@NUMCHEQUE" & ", " _
                        & "" _
                        & "@CODMONEDA" & ", " _
                        & codSucursal & ", " _
                        & "@CODESTADO" & ", " _
                        & codUsuario & ", " _
                        & codEmpresa & ", " _
                        & "@FECHAVCTO" & ", " _
                        & "@IMPORTE" & ", " _
                        & "@COTIZACION1" & ", " _
                        & "@COTIZACION2" & ", " _
                        & "GETDATE()" & ", " _
                        & "@LIBRADOR" _
                        & ")"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODBANCO", dtCheque.Rows(i).Item("CodBanco"))
                cmd.Parameters.AddWithValue("@CODMONEDA", Fila.Item("CodMoneda"))
                cmd.Parameters.AddWithValue("@CODESTADO", dtCheque.Rows(i).Item("CodEstado"))
                cmd.Parameters.AddWithValue("@IMPORTE", strImporte)
                cmd.Parameters.AddWithValue("@COTIZACION1", strCotizacion1)
                cmd.Parameters.AddWithValue("@COTIZACION2", strCotizacion2)
                ' Number, due date and drawer are sent as text; the due date string is left for
                ' SQL Server to convert into FECHAVCTO.
                cmd.Parameters.AddWithValue("@NUMCHEQUE", dtCheque.Rows(i).Item("Numero").ToString())
                cmd.Parameters.AddWithValue("@FECHAVCTO", dtCheque.Rows(i).Item("Vencimiento").ToString())
                cmd.Parameters.AddWithValue("@LIBRADOR", dtCheque.Rows(i).Item("Librador").ToString())

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            ' Same lookup pattern as cheques: each card row resolves its payment line through
            ' Linea and inherits that line's amount, currency and rates.
            For i = 0 To dtTarjeta.Rows.Count - 1

                a = dtTarjeta.Rows(i).Item("Linea")
                Fila = dtFormaCobro.Rows.Find(a)

                strCotizacion1 = Fila.Item("Cotizacion1")
                strCotizacion2 = Fila.Item("Cotizacion2")
                strImporte = Fila.Item("ImporteFormaCobro")

                strCotizacion1 = strCotizacion1.Replace(".", "")
                strCotizacion1 = strCotizacion1.Replace(",", ".")
                strCotizacion2 = strCotizacion2.Replace(".", "")
                strCotizacion2 = strCotizacion2.Replace(",", ".")
                strImporte = strImporte.Replace(".", "")
                strImporte = strImporte.Replace(",", ".")

                sql = ""

                ' Card rows are written with ESTADO 0 and no CODPOS, which is why
                ' DsRecorrerTarjeta left-joins POS.
                sql = "INSERT CAJATARJETAS(CODFORMACOBRO, " _
                    & "CODINGRESO, " _
                    & "CODTARJETA, " _
                    & "NUMTARJETA, " _
                    & "IMPORTE, " _
                    & "ESTADO, " _
                    & "CODMONEDA, " _
                    & "COTIZACION1, " _
                    & "COTIZACION2" _
                    & ") " _
                    & "VALUES(" _
                        & a & ", " _
                        & codIngreso & ", " _
                        & "@CODTARJETA" & ", " _
                        & "" _
                        & "@NUMTARJETA" & ", " _
                        & "@IMPORTE" & ", " _
                        & "0" & ", " _
                        & "@CODMONEDA" & ", " _
                        & "" _
                        & "@COTIZACION1" & ", " _
                        & "@COTIZACION2" _
                        & ")"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODTARJETA", dtTarjeta.Rows(i).Item("CodTarjeta"))
                cmd.Parameters.AddWithValue("@NUMTARJETA", dtTarjeta.Rows(i).Item("Numero"))
                cmd.Parameters.AddWithValue("@IMPORTE", strImporte)
                cmd.Parameters.AddWithValue("@CODMONEDA", Fila.Item("CodMoneda"))
                cmd.Parameters.AddWithValue("@COTIZACION1", strCotizacion1)
                cmd.Parameters.AddWithValue("@COTIZACION2", strCotizacion2)

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            Dim codComprobanteNotaCredito As Long
            ' Looked up once per receipt. A result of 0 triggers the fallback in the loop below.
            codComprobanteNotaCredito = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)

            For i = 0 To dtNotaCredito.Rows.Count - 1

                a = dtNotaCredito.Rows(i).Item("Linea")
                Fila = dtFormaCobro.Rows.Find(a)

                ' The fallback takes CODFORCOBRO from the first credit note's payment line. Once
                ' non-zero, the value stays for every later credit note in the same receipt.
                If codComprobanteNotaCredito = 0 Then
                    codComprobanteNotaCredito = Fila.Item("CODFORCOBRO")
                End If

                strCotizacion1 = Fila.Item("Cotizacion1")
                strCotizacion2 = Fila.Item("Cotizacion2")
                strImporte = Fila.Item("ImporteFormaCobro")

                strCotizacion1 = strCotizacion1.Replace(".", "")
                strCotizacion1 = strCotizacion1.Replace(",", ".")
                strCotizacion2 = strCotizacion2.Replace(".", "")
                strCotizacion2 = strCotizacion2.Replace(",", ".")
                strImporte = strImporte.Replace(".", "")
                strImporte = strImporte.Replace(",", ".")

                sql = ""

                ' Credit-note rows, like card rows, are written with ESTADO 0, and their amount
                ' and rates come from the referenced payment line.
                sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, " _
                    & "CODINGRESO, " _
                    & "CODCOMPROBANTE, " _
                    & "NUMNOTACREDITO, " _
                    & "IMPORTE, " _
                    & "ESTADO, " _
                    & "CODMONEDA, " _
                    & "COTIZACION1, " _
                    & "COTIZACION2" _
                    & ") " _
                    & "VALUES(" _
                        & a & ", " _
                        & codIngreso & ", " _
                        & codComprobanteNotaCredito & ", " _
                        & "" _
                        & "@NUMNOTACREDITO" & ", " _
                        & "@IMPORTE" & ", " _
                        & "0" & ", " _
                        & "@CODMONEDA" & ", " _
                        & "" _
                        & "@COTIZACION1" & ", " _
                        & "@COTIZACION2" _
                        & ")"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NUMNOTACREDITO", dtNotaCredito.Rows(i).Item("Numero"))
                cmd.Parameters.AddWithValue("@IMPORTE", strImporte)
                cmd.Parameters.AddWithValue("@CODMONEDA", Fila.Item("CodMoneda"))
                cmd.Parameters.AddWithValue("@COTIZACION1", strCotizacion1)
                cmd.Parameters.AddWithValue("@COTIZACION2", strCotizacion2)

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' Clearing leaves the shared command with only its connection and transaction. That
            ' command is then passed to the audit call, along with descriptions of branch, cash
            ' box and currency and the number of invoices settled.
            cmd.Parameters.Clear()

            'auditoria
            auditoria.InsertarMovimiento("Caja - Cobro Factura Contado", max.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
               max.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", numCaja, codEmpresa), _
               codIngreso, _
               max.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
               cotizacion1, cotizacion2, fechaIngreso, _
               fechaIngreso, "", "", dtFacturasCobradas.Rows.Count, 1, 0, 0, _
               codUsuario, codEmpresa, _
               cmd)
            ' The commit comes after the audit call, so an exception raised while auditing rolls
            ' back the whole receipt.
            myTrans.Commit()

            Return True
        Catch ex As Exception
            ' If the rollback itself throws while the transaction still has a connection, the
            ' method returns False without showing the original message. Otherwise the message is
            ' shown before returning False.
            Try
                myTrans.Rollback("InsertarIngreso")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            MsgBox(ex.Message)
            Return False
        Finally
            ' Runs on every path, including the Return statements above, so the connection is
            ' closed whether the insert committed or not.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every row tied to codIngreso in one transaction. It returns True after the commit,
    ''' or False after a rollback with the message shown. A key with no rows still commits and
    ''' returns True.
    ''' </summary>
    Public Function Eliminar(ByVal codIngreso As Long) As Boolean

        Dim cmd As New SqlCommand

        'Conexion con la base de datos
        cnn = New SqlConnection
        cnn = ser.Abrir

        Try
            ' As in Insertar, a failure to start the transaction closes the connection and
            ' rethrows rather than returning False.
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIngreso")
        Catch
            ser.Cerrar(cnn)
            Throw
        End Try

        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""

            ' Detail tables that reference payment lines go first, then the payment lines, the
            ' invoice links, and finally the CAJAINGRESOS header, the reverse of the insert order.
            sql = "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = " & codIngreso & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = " & codIngreso & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM CAJATARJETAS WHERE CODINGRESO = " & codIngreso & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = " & codIngreso & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODINGRESO = " & codIngreso & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & codIngreso & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' All six deletes succeed or none do; a failure in any one of them jumps to the
            ' rollback below.
            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarIngreso")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            MsgBox(ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Lists receipt keys for one company and cash box, limited to TIPOINGRESO 0 as written by
    ''' Insertar. There is no Catch, so a query error propagates after the connection is closed.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal numcaja As Long, ByVal codEmpresa As Long) As DataSet
        ' Creamos nuestro Dataset
        Dim conex As New SqlConnection
        'Abrir conexion
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT " _
            & "CODINGRESO AS CODINGRESO " _
            & "FROM CAJAINGRESOS " _
            & "WHERE CODEMPRESA = " & codEmpresa & " AND NUMCAJA = " & numcaja & "  AND TIPOINGRESO = 0"

        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            'cerrar conexion
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Returns the header of one receipt joined to its currency. NULL rates come back as 0, and the
    ''' date comes back as text through style 103 (dd/mm/yyyy). Errors are shown and the shared ds
    ''' field is returned as it stands.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal CodigoIngreso As Long, ByVal codEmpresa As Long) As DataSet
        ' Creamos nuestro Dataset
        Dim conex As New SqlConnection
        'Abrir conexion
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT " _
            & "I.CODMONEDA AS CODMONEDA, " _
            & "RTRIM(M.NUMMONEDA) AS NUMMONEDA, " _
            & "RTRIM(M.DESMONEDA) AS DESMONEDA, " _
            & "ISNULL(I.COTIZACION1, 0) AS COTIZACION1, " _
            & "ISNULL(I.COTIZACION2, 0) AS COTIZACION2, " _
            & "CONVERT(VARCHAR(10), I.FECINGRESO, 103) AS FECHAINGRESO " _
            & "FROM CAJAINGRESOS I " _
            & "INNER JOIN MONEDA M ON I.CODMONEDA = M.CODMONEDA " _
            & "WHERE I.CODINGRESO = " & CodigoIngreso & " " _
            & "AND I.CODEMPRESA = " & codEmpresa & ""

        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Returns an open reader. Closing the reader also closes its connection, so the caller must
    ''' close the reader. On an exception the message is shown and the result is Nothing.
    ''' </summary>
    Public Function DsRecorrerFacturasCobradas(ByVal CodigoIngreso As Long) As SqlDataReader

        Dim dr As SqlDataReader
        Dim cmd As New SqlCommand

        sql = ""
        ' The inner joins mean an invoice link only appears when its sale, currency, client and
        ' comprobante type all exist. CLIENTE is built as "surname, first name" from trimmed
        ' columns.
        sql = "SELECT " _
            & "FC.CODVENTA AS CODVENTA, " _
            & "V.CODCOMPROBANTE AS CODCOMPROBANTE, " _
            & "RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " _
            & "RTRIM(V.NUMVENTA) AS NUMVENTA, " _
            & "V.CODCLIENTE AS CODCLIENTE, " _
            & "(RTRIM(CL.APELLIDO) + ', ' + RTRIM(CL.NOMBRE)) AS CLIENTE, " _
            & "RTRIM(M.NUMMONEDA) AS MONEDA, " _
            & "V.COTIZACION1 AS COTIZACION1, " _
            & "V.COTIZACION2 AS COTIZACION2, " _
            & "V.TOTALEXENTA AS TOTALEXENTA, " _
            & "V.TOTALGRAVADA AS TOTALGRAVADA, " _
            & "V.TOTALIVA AS TOTALIVA, " _
            & "V.TOTALDESCUENTO AS TOTALDESCUENTO " _
            & "FROM CAJAFACTURASCOBRADAS FC " _
            & "INNER JOIN VENTAS V ON FC.CODVENTA = V.CODVENTA " _
            & "INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA " _
            & "INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE " _
            & "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " _
            & "WHERE FC.CODINGRESO = " & CodigoIngreso & ""

        Try
            cnn = New SqlConnection
            cnn = ser.Abrir

            cmd.Connection = cnn
            cmd.CommandText = sql
            ' CloseConnection ties the connection's lifetime to the reader; on failure the
            ' connection is closed here and the function falls through, returning Nothing.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr

        Catch ex As Exception

            ser.Cerrar(cnn)
            MsgBox(ex.ToString())

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns the payment lines of one receipt as a DataTable. On error it shows the message and
    ''' returns the empty or partly filled table rather than throwing.
    ''' </summary>
    Public Function DsRecorrerFormasCobro(ByVal CodigoIngreso As Long) As DataTable

        Dim cmd As New SqlCommand

        Dim dtFormasCobro As New DataTable("dt")

        'conexion a la BD
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""

        'la siguiente consulta me da la forma de cobro del cobro de facturas cuyo codingreso es "CodigoIngreso"

        sql = "SELECT FC.CODFORMACOBRO AS LINEA, " _
            & "FC.CODFORCOBRO AS CODFORCOBRO, " _
            & " RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO, " _
            & " FC.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " _
            & " FC.COTIZACION1 AS COTIZACION1, FC.COTIZACION2 AS COTIZACION2, " _
            & "FC.IMPORTE AS IMPORTE, " _
            & "CI.NUMCAJA AS NUMCAJA " _
            & ", ISNULL( C.NUMEROCAJA,'') AS NUMEROCAJA " _
            & "FROM CAJAFORMACOBRO FC " _
            & " INNER JOIN TIPOFORMACOBRO TF ON FC.CODFORCOBRO = TF.CODFORCOBRO " _
            & " INNER JOIN MONEDA M ON FC.CODMONEDA = M.CODMONEDA " _
            & " LEFT OUTER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = FC.CODINGRESO " _
            & " LEFT OUTER JOIN CAJA C ON C.NUMCAJA = CI.NUMCAJA " _
            & " WHERE FC.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"

        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet

            'Le pasamos la tabla antes creada
            da.Fill(dtFormasCobro)


        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtFormasCobro

    End Function

    ''' <summary>
    ''' Returns the cheques of one receipt ordered by line. Errors are shown and the table is
    ''' returned as filled so far.
    ''' </summary>
    Public Function DsRecorrerCheque(ByVal CodigoIngreso As Long) As DataTable

        Dim cmd As New SqlCommand

        Dim dtCheque As New DataTable("dt")

        'conexion a la BD
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""

        'la siguiente consulta me da la forma de cobro del cobro de facturas cuyo codingreso es "CodigoIngreso"

        sql = " SELECT C.CODFORMACOBRO AS LINEA, " _
            & " C.CODBANCO AS CODBANCO, " _
            & " RTRIM(B.DESBANCO)AS BANCO, " _
            & " RTRIM(C.NUMCHEQUE) AS NUMERO, " _
            & " C.CODESTADO AS CODESTADO, " _
            & "CHE.NUMESTADO AS NUMESTADO, " _
            & "CHE.DESESTADO AS DESESTADO, " _
            & " RTRIM(C.LIBRADOR) AS LIBRADOR, " _
            & " CONVERT(VARCHAR(10), C.FECHAVCTO, 103) AS VENCIMIENTO " _
            & " FROM CAJACHEQUESRECIBIDOS C " _
            & " INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " _
            & " LEFT OUTER JOIN ESTADOCHEQUE CHE ON CHE.CODESTADO = C.CODESTADO" _
            & " WHERE C.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"


        Try

            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet

            'Le pasamos la tabla antes creada
            da.Fill(dtCheque)

        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtCheque

    End Function

    ''' <summary>
    ''' Returns the cards of one receipt ordered by line, with the card number trimmed on both
    ''' sides. Errors are shown and the table is returned as filled so far.
    ''' </summary>
    Public Function DsRecorrerTarjeta(ByVal CodigoIngreso As Long) As DataTable

        Dim cmd As New SqlCommand
        Dim dtTarjeta As New DataTable("dt")

        'conexion a la BD
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""


        'la siguiente consulta me da la forma de cobro del cobro de facturas cuyo codingreso es "CodigoIngreso"

        sql = " SELECT " & vbCrLf _
            & " CT.CODFORMACOBRO AS LINEA, CT.CODTARJETA AS CODTARJETA, " & vbCrLf _
            & " RTRIM(T.NUMTIPOTARJE) AS TIPOTARJETA, RTRIM(LTRIM(CT.NUMTARJETA)) AS NUMERO, " & vbCrLf _
            & " CT.CODPOS AS CODPOS, RTRIM(P.NUMPOS) AS NUMPOS " & vbCrLf _
            & " FROM CAJATARJETAS CT " & vbCrLf _
            & " INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " & vbCrLf _
            & " LEFT OUTER JOIN POS P ON P.CODPOS = CT.CODPOS " & vbCrLf _
            & " WHERE CT.CODINGRESO = " & CodigoIngreso & " " & vbCrLf _
            & " ORDER BY CODFORMACOBRO "

        Try

            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet

            'Le pasamos la tabla antes creada
            da.Fill(dtTarjeta)

        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtTarjeta

    End Function

    ''' <summary>
    ''' Returns only line and number for each credit note of a receipt; amounts have to be taken
    ''' from the payment line with the same LINEA.
    ''' </summary>
    Public Function DsRecorrerNotaCredito(ByVal CodigoIngreso As Long) As DataTable

        Dim cmd As New SqlCommand
        Dim dtNotaCredito As New DataTable("dt")

        'conexion a la BD
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""


        'la siguiente consulta me da la forma de cobro del cobro de facturas cuyo codingreso es "CodigoIngreso"

        sql = "SELECT " _
            & "NC.CODFORMACOBRO AS LINEA, " _
            & "NC.NUMNOTACREDITO AS NUMERO " _
            & "FROM CAJANOTACREDITO NC " _
            & "WHERE CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"


        Try

            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet

            'Le pasamos la tabla antes creada
            da.Fill(dtNotaCredito)

        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtNotaCredito

    End Function

    ''' <summary>
    ''' Returns payment lines that carry a retention number. Rows whose NUMRETENCION is NULL are
    ''' excluded as well as empty ones, because NULL &lt;&gt; '' is not true. Insertar writes no
    ''' NUMRETENCION, so receipts stored by it return no rows here unless another writer fills that
    ''' column.
    ''' </summary>
    Public Function DsRecorrerRetencion(ByVal CodigoIngreso As Long) As DataTable

        Dim cmd As New SqlCommand
        Dim dtRetencion As New DataTable("dt")

        'conexion a la BD
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""

        'la siguiente consulta me da la forma de cobro del cobro de facturas cuyo codingreso es "CodigoIngreso"

        sql = "SELECT " _
            & "CODFORMACOBRO AS LINEA, " _
            & "NUMRETENCION AS NUMERO, " _
            & "CONVERT(VARCHAR(10), FECHARET, 103) AS FECHARET " _
            & "FROM CAJAFORMACOBRO " _
            & "WHERE CODINGRESO = " & CodigoIngreso & " And NUMRETENCION <> '' ORDER BY CODFORMACOBRO"


        Try

            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet

            'Le pasamos la tabla antes creada
            da.Fill(dtRetencion)

        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtRetencion

    End Function

    ''' <summary>
    ''' Runs the same columns, filter and ordering as DsRecorrerRetencion against CAJAFORMACOBRO, so
    ''' it returns the same rows for a given receipt.
    ''' </summary>
    Public Function DsRecorrerPOS(ByVal CodigoIngreso As Long) As DataTable

        Dim cmd As New SqlCommand
        Dim dtPOS As New DataTable("dt")

        'conexion a la BD
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""

        'la siguiente consulta me da la forma de cobro del cobro de facturas cuyo codingreso es "CodigoIngreso"

        sql = " SELECT " & vbCrLf _
        & " CODFORMACOBRO AS LINEA, NUMRETENCION AS NUMERO, CONVERT(VARCHAR(10), FECHARET, 103) AS FECHARET " & vbCrLf _
        & " FROM CAJAFORMACOBRO " & vbCrLf _
        & " WHERE CODINGRESO = " & CodigoIngreso & " And NUMRETENCION <> '' " & vbCrLf _
        & " ORDER BY CODFORMACOBRO "


        Try

            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet

            'Le pasamos la tabla antes creada
            da.Fill(dtPOS)

        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtPOS
    End Function


    ''' <summary>
    ''' Returns an open reader with the latest rate row per currency of a company. The caller must
    ''' close it, which also closes the connection. On an exception the message is shown and the
    ''' result is Nothing.
    ''' </summary>
    Public Function RecorrerCotizacion(ByVal codigo_empresa As Integer) As SqlDataReader
        Dim dr As SqlDataReader
        Dim cmd As New SqlCommand
        'Proceso de recorrido grilla
        sql = ""
        ' The correlated subquery keeps, for each currency, only rows dated at that currency's
        ' maximum FECHAMOVIMIENTO. With rows on two dates, only the later one is returned, and two
        ' rows on the same latest date would both appear. Missing factors come back as 0.
        sql = "SELECT " _
            & "RTRIM(M.DESMONEDA) AS DESMONEDA, " _
            & "ISNULL(C.FACTORCOBRO, 0) AS FACTORCOBRO, " _
            & "ISNULL(C.FACTORVENTA, 0) AS FACTORVENTA, " _
            & "ISNULL(CONVERT(VARCHAR(10), C.FECHAMOVIMIENTO, 103), '') AS FECHA " _
            & "FROM MONEDA M, COTIZACION C " _
            & "WHERE(M.CODMONEDA = C.CODMONEDA) " _
            & "AND M.CODEMPRESA = " & codigo_empresa & " " _
            & "AND C.FECHAMOVIMIENTO = (SELECT MAX(CO.FECHAMOVIMIENTO) " _
            & "FROM COTIZACION CO " _
            & "WHERE CO.CODMONEDA = M.CODMONEDA)"

        Try
            'Abrimos conexion 
            cnn = New SqlConnection
            cnn = ser.Abrir

            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
            MsgBox(ex.ToString())
        Finally
        End Try

    End Function

End Class
