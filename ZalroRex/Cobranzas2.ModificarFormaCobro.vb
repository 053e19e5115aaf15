' Switches a collection from payment form 1 to payment form 2 in one database transaction and
' records the cheques that pay it. It reads the COBRANZAS header and its FACTURAAFECTADA invoice
' links, deletes the rows stored with CODFORCOBRO 1, and writes the header back with CODFORCOBRO
' 2. It then inserts one CHEQUERECIBIDO row per row of detCheque and writes the invoice links back
' before committing. It returns 1 on success; on any error it shows a message box and returns 0.
Imports Funcion
Imports System.Data
Imports BD.ABD
Imports System.Data.SqlClient
Imports ZalroRex.Cobranzas
Imports SentAuditoria.Auditoria

Partial Public Class Cobranzas2


    Public Function Modificar_FormaCobro(ByVal CodCobranza As Long, ByVal detCobranza As DataTable, ByVal detCheque As DataTable, ByVal CodEmpresa As Integer, ByVal CodSucursal As Integer, ByVal CodUsuario As Integer) As Integer
        ' The connection from ser.Abrir replaces the new object at once. BeginTransaction needs
        ' that connection to be open. Lines before the Try are not caught here, so a failure there
        ' reaches the caller with no message box.
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        Dim comando As SqlClient.SqlCommand
        Dim tr As SqlClient.SqlTransaction
        comando = cnn.CreateCommand

        ' The transaction is named ModificaCobro so that the rollback in the Catch can refer to it
        ' by the same name.
        tr = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificaCobro")
        comando.Connection = cnn
        comando.Transaction = tr

        Dim dtCobranzas As New DataTable("COBRANZAS")
        Dim dtFacturaAfectada As New DataTable("FACTURAAFECTADA")


        Try
            ' Style 103 formats the dates as dd/mm/yyyy text, and they are written back quoted.
            ' The column order read here is the order used by the positional INSERT below.
            dtCobranzas = sentfuncion.Generar_dt("SELECT CODCOBRANZA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODMONEDA, MON_CODMONEDA, MONEDARECIBO, CODCOMPROBANTE, CODCOBRADOR, CODCLIENTE, CODFORCOBRO, NUMCOMPROBANTE, TIPCOBRO, IMPORTECOBRO, SALDOCOBRO, CONVERT(VARCHAR(10),FECHACOBRO,103) AS FECHACOBRO, TOTALDESCUENTO, COTIZACION1, COTIZACION2, COTIZACION1MR, COTIZACION2MR, FECGRA, VUELTOMR, CONVERT(VARCHAR(10),FECHAPROCESO,103) AS FECHAPROCESO, IMPORTERECIBO,SALDORECIBO FROM COBRANZAS WHERE CODCOBRANZA = " & CodCobranza)
            ' These rows are kept in memory so the links can be restored after the delete.
            dtFacturaAfectada = sentfuncion.Generar_dt("SELECT CODAFECTADA, CODUSUARIO, CODEMPRESA, CODCOBRANZA, CODMONEDA, CODFORCOBRO, CODNUMEROCUOTA, CODVENTA, IMPORTE, FECGRA FROM FACTURAAFECTADA WHERE CODCOBRANZA = " & CodCobranza)

            'eliminamos la cabecera con el detalle
            sql = ""
            ' Both deletes go in one batch, separated by a newline. They remove only rows whose
            ' payment form is 1.
            sql = "DELETE FACTURAAFECTADA WHERE CODFORCOBRO = 1 AND CODCOBRANZA = " & CodCobranza & vbNewLine &
                  "DELETE COBRANZAS WHERE CODFORCOBRO = 1 AND CODCOBRANZA = " & CodCobranza

            comando.CommandText = sql
            comando.ExecuteNonQuery()

            'insertamos nuevamente la cobranza
            sentfuncion.EjecutarConsultaRapida("INSERT COBRANZAS VALUES(" & dtCobranzas.Rows(0).Item(0) & ", " _
                                             & dtCobranzas.Rows(0).Item(1) & ", " _
                                             & dtCobranzas.Rows(0).Item(2) & ", " _
                                             & dtCobranzas.Rows(0).Item(3) & ", " _
                                             & dtCobranzas.Rows(0).Item(4) & ", " _
                                             & dtCobranzas.Rows(0).Item(5) & ", " _
                                             & dtCobranzas.Rows(0).Item(6) & ", " _
                                             & dtCobranzas.Rows(0).Item(7) & ", " _
                                             & dtCobranzas.Rows(0).Item(8) & ", " _
                                             & dtCobranzas.Rows(0).Item(9) & ", " _
                                             & "2, " _
                                             & dtCobranzas.Rows(0).Item(11) & ", " _
                                             & dtCobranzas.Rows(0).Item(12) & ", " _
                                             & CStr(dtCobranzas.Rows(0).Item(13).ToString.Replace(",", ".")) & ", " _
                                             & CStr(dtCobranzas.Rows(0).Item(14).ToString.Replace(",", ".")) & ", " _
                                             & "'" & dtCobranzas.Rows(0).Item(15) & "', " _
                                             & CStr(dtCobranzas.Rows(0).Item(16).ToString.Replace(",", ".")) & ", " _
                                             & CStr(dtCobranzas.Rows(0).Item(17).ToString.Replace(",", ".")) & ", " _
                                             & CStr(dtCobranzas.Rows(0).Item(18).ToString.Replace(",", ".")) & ", " _
                                             & CStr(dtCobranzas.Rows(0).Item(19).ToString.Replace(",", ".")) & ", " _
                                             & CStr(dtCobranzas.Rows(0).Item(20).ToString.Replace(",", ".")) & ", " _
                                             & "'" & dtCobranzas.Rows(0).Item(21) & "', " _
                                             & CStr(dtCobranzas.Rows(0).Item(22).ToString.Replace(",", ".")) & ", " _
                                             & "'" & dtCobranzas.Rows(0).Item(23) & "', " _
                                             & CStr(dtCobranzas.Rows(0).Item(24).ToString.Replace(",", ".")) & ", " _
                                             & CStr(dtCobranzas.Rows(0).Item(25).ToString.Replace(",", ".")) _
                                             & ", NULL, NULL)")


            ' With no cheque rows the method skips straight to restoring the invoice links.
            If detCheque.Rows.Count > 0 Then

                ' The state code is looked up once and stored for every cheque of this collection.
                Dim codestado As Long = sentfuncion.Validar_Tabla("CODESTADO", "ESTADOCHEQUE", "NUMESTADO", "1", CodEmpresa)

                'Ingresamos el detalle o los cheques
                For i As Integer = 0 To detCheque.Rows.Count - 1
                    ' Amounts arrive with dots as thousand separators and a decimal comma. For
                    ' example, "1.234,56" becomes "1234,56" after the first replace and "1234.56"
                    ' after the second.
                    Dim importe As String = detCheque.Rows(i).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    ' The rates only go through the comma-to-dot call below; thousand separators
                    ' are not removed here.
                    Dim cotizacion1 As String = detCheque.Rows(i).Item("cotizacion1")
                    Dim cotizacion2 As String = detCheque.Rows(i).Item("cotizacion2")

                    sql = ""
                    sql = "INSERT INTO CHEQUERECIBIDO(CODCOBRANZA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, COB_CODMONEDA, CODFORCOBRO, NUMCHEQUE, CODMONEDA, CODBANCO, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, LIBRADOR, FECGRA) " _
                            & "VALUES (" & CodCobranza & "," & CodSucursal & "," & codestado & ", '" & CodUsuario & "'," & CodEmpresa & ", " & "@codmoneda, " & "@codtipofp, " _
                            & "@numerocheque, " & "@codmoneda, " & "@codbanco, " _
                            & "@vencimiento, " & "@importe, " & "@cotizacion1, " & "@cotizacion2, " _
                            & "@librador, " & " Getdate() )"

                    comando.CommandText = sql
                    ' The same command object is reused for each row. Clearing first stops
                    ' AddWithValue from adding a second parameter with a name that already exists.
                    comando.Parameters.Clear()
                    comando.Parameters.AddWithValue("@codmoneda", detCheque.Rows(i).Item("codmoneda"))
                    comando.Parameters.AddWithValue("@codtipofp", detCheque.Rows(i).Item("codTipoFP"))
                    comando.Parameters.AddWithValue("@codbanco", detCheque.Rows(i).Item("codbanco"))
                    comando.Parameters.AddWithValue("@importe", importe)
                    comando.Parameters.AddWithValue("@numerocheque", detCheque.Rows(i).Item("numerocheque").ToString())
                    ' The due date is sent as text, so the server converts it to the FECHAVCTO
                    ' type.
                    comando.Parameters.AddWithValue("@vencimiento", detCheque.Rows(i).Item("Vencimiento").ToString())
                    comando.Parameters.AddWithValue("@cotizacion1", Cadenas.Reemplazar(cotizacion1, ",", "."))
                    comando.Parameters.AddWithValue("@cotizacion2", Cadenas.Reemplazar(cotizacion2, ",", "."))
                    comando.Parameters.AddWithValue("@librador", detCheque.Rows(i).Item("librador").ToString())
                    comando.ExecuteNonQuery()
                Next
            End If

            ' The FACTURAAFECTADA insert runs through comando inside tr, before the commit.
            ' Every invoice link is written back, with CODFORCOBRO fixed to 2.
            For f As Integer = 0 To dtFacturaAfectada.Rows.Count - 1
                ' This clears the cheque parameters left on the shared command; the invoice insert
                ' takes none.
                comando.Parameters.Clear()
                ' The values are placed by position in the column order read at the start. Column
                ' 5 is replaced by the fixed payment form, and the amount's comma is changed to a
                ' dot.
                comando.CommandText = "INSERT FACTURAAFECTADA VALUES( " & dtFacturaAfectada.Rows(f).Item(0) & ", " _
                                                   & dtFacturaAfectada.Rows(f).Item(1) & ", " _
                                                   & dtFacturaAfectada.Rows(f).Item(2) & ", " _
                                                   & dtFacturaAfectada.Rows(f).Item(3) & ", " _
                                                   & dtFacturaAfectada.Rows(f).Item(4) & ", " _
                                                   & "2, " _
                                                   & dtFacturaAfectada.Rows(f).Item(6) & ", " _
                                                   & dtFacturaAfectada.Rows(f).Item(7) & ", " _
                                                   & CStr(dtFacturaAfectada.Rows(f).Item(8).ToString.Replace(",", ".")) & ", " _
                                                   & "'" & dtFacturaAfectada.Rows(f).Item(9) & "')"
                comando.ExecuteNonQuery()
            Next

            ' Commits only after every insert in the loops has succeeded.
            tr.Commit()

        Catch ex As Exception
            Try
                ' If the rollback itself fails while the transaction still has a connection, the
                ' rollback error is shown instead of the original one.
                tr.Rollback("ModificaCobro")
            Catch exRoll As Exception
                ' When the transaction no longer has a connection, control falls through to show
                ' the original error.
                If tr.Connection Is Nothing Then
                Else
                    MsgBox("Error" & vbCrLf & exRoll.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            ' Runs on both success and failure, after the commit or rollback has finished with the
            ' connection.
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
        ' Reached only when the Try block finishes without an exception.
        Return 1
    End Function

End Class
