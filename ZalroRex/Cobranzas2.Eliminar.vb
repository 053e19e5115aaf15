' Deletes a collection receipt and undoes its effects inside one database transaction. The detail
' rows of DetFactura first add their amounts back to invoice or promissory-note balances. Then the
' receipt's cheque, card, credit-note, withholding and affected-invoice rows are deleted, followed
' by the receipt itself, and an audit entry is written. Any exception rolls everything back, shows
' a message box and returns False. The connection is closed in every case. The class-level cnn,
' myTrans and sql fields are shared by all these steps.
Imports Funcion
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports VelneLin

Partial Public Class Cobranzas2

    '-- eliminar 
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String, ByVal DetFactura As DataTable, _
                            ByVal codempresa As Long, ByVal codusuario As Long, ByVal CodComprobante As Long, _
                           ByVal NumComprobante As String, ByVal TipoCobro As String, ByVal FechaCobro As String, _
                            ByVal CodMonedaCobro As Long, ByVal Cotizacion1MR As String, _
                            ByVal Cotizacion2MR As String, ByVal CodCliente As Long, ByVal Vuelto As Decimal, _
                            ByVal FechaProceso As String, _
                            ByVal ImporteRecibo As String, ByVal CodSucursal As Long, ByVal CodVenta As Long) As Boolean

        cnn = New SqlConnection

        Dim myCMD As SqlCommand
        Dim descTipoCobro As String

        Dim objbd As New BD.ABD

        cnn = objbd.Abrir
        myCMD = cnn.CreateCommand
        ' The transaction is named, and the rollback in the Catch block uses the same name
        ' "CobranzasEliminar".
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CobranzasEliminar")
        myCMD.Connection = cnn
        ' SqlClient requires every command on a connection with a pending local transaction to
        ' carry that transaction, so every statement below reuses this one command.
        myCMD.Transaction = myTrans
        Try

            ' ImporteRecibo is normalized only when there are detail rows, and this normalized
            ' text is what the audit entry receives.
            If DetFactura.Rows.Count > 0 Then
                ImporteRecibo = ImporteRecibo
                ' The two replacements turn a comma-decimal string into invariant form, for
                ' example "1.234,56" becomes "1234,56" and then "1234.56".
                ImporteRecibo = ImporteRecibo.Replace(".", "")
                ImporteRecibo = ImporteRecibo.Replace(",", ".")


                Dim cont As Integer
                Dim Importe As Decimal
                Dim cant As String
                For cont = 0 To DetFactura.Rows.Count - 1
                    Importe = DetFactura.Rows(cont)("Importe")
                    ' The Decimal is converted to text with the current culture and then
                    ' normalized the same way. For example 150.5 shown as "150,5" ends up as
                    ' "150.5" and is parsed back to 150.5 with InvariantCulture.
                    cant = Importe
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    ' A CodPagare of 0 sends the amount back to the sale's receivable balance. Any
                    ' other value sends it to a promissory-note installment and its note total.
                    If DetFactura.Rows(cont)("CodPagare") = 0 Then
                        ' The filter uses the CodVenta argument, not a per-row value, so every
                        ' zero-pagaré row credits the same sale. For example, rows of 100 and 50
                        ' add 150 to SALDOCUOTA of each matching FACTURACOBRAR row.
                        sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA + @Importe" & _
                                " WHERE CODVENTA = @CodVenta "
                        myCMD.Parameters.Clear()
                        myCMD.Parameters.AddWithValue("@Importe", Decimal.Parse(cant, CultureInfo.InvariantCulture))
                        myCMD.Parameters.AddWithValue("@CodVenta", CodVenta)
                        myCMD.CommandText = sql
                        myCMD.ExecuteNonQuery()
                    Else
                        sql = ""

                        'PAGARECUOTAS
                        sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO + @Importe WHERE CODPAGARE = @CodPagare AND NUMEROCUOTA = @Cuota"
                        ' The parameters are cleared before each statement because the same
                        ' command object is reused with different parameter sets.
                        myCMD.Parameters.Clear()
                        myCMD.Parameters.AddWithValue("@Importe", Decimal.Parse(cant, CultureInfo.InvariantCulture))
                        myCMD.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(cont)("CodPagare"))
                        myCMD.Parameters.AddWithValue("@Cuota", DetFactura.Rows(cont)("Cuota"))

                        myCMD.CommandText = sql
                        myCMD.ExecuteNonQuery()

                        'PAGARE
                        sql = ""
                        ' The same amount is added both to the installment row and to the note's
                        ' overall SALDOPAGARE, so both totals stay in step.
                        sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE + @Importe WHERE CODPAGARE = @CodPagare"
                        myCMD.Parameters.Clear()
                        myCMD.Parameters.AddWithValue("@Importe", Decimal.Parse(cant, CultureInfo.InvariantCulture))
                        myCMD.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(cont)("CodPagare"))
                        myCMD.CommandText = sql
                        myCMD.ExecuteNonQuery()
                    End If
                Next

            End If

            myCMD.Parameters.Clear()
            ' @CodCobranza is added once here and serves all seven DELETE statements that follow,
            ' up to the COBRANZAS delete.
            myCMD.Parameters.AddWithValue("@CodCobranza", valor_de_la_clave_primaria.Trim)

            'Elimino el Cheques
            sql = ""
            ' Rows keyed by CODCOBRANZA in the dependent tables are removed before the COBRANZAS
            ' row itself.
            sql = "DELETE FROM CHEQUERECIBIDO WHERE CODCOBRANZA = @CodCobranza"
            myCMD.CommandText = sql
            myCMD.ExecuteNonQuery()

            'Elimino la Tarjeta
            sql = ""
            sql = "DELETE FROM TARJETA WHERE CODCOBRANZA = @CodCobranza"
            myCMD.CommandText = sql
            myCMD.ExecuteNonQuery()

            'Elimino la Nota de Credito
            sql = ""
            sql = "DELETE FROM NOTACREDITO WHERE CODCOBRANZA = @CodCobranza"
            myCMD.CommandText = sql
            myCMD.ExecuteNonQuery()

            'Elimino la Retencion
            sql = ""
            sql = "DELETE FROM DEFINIDOS WHERE CODCOBRANZA = @CodCobranza"
            myCMD.CommandText = sql
            myCMD.ExecuteNonQuery()

            'Elimino la Factura Afectadas
            sql = ""
            sql = "DELETE FROM FACTURAAFECTADA WHERE CODCOBRANZA = @CodCobranza"
            myCMD.CommandText = sql
            myCMD.ExecuteNonQuery()

            'Elimino la Factura Afectadas
            sql = ""
            sql = "DELETE FROM FACTURAAFECTADA2 WHERE CODCOBRANZA = @CodCobranza"
            myCMD.CommandText = sql
            myCMD.ExecuteNonQuery()

            Dim desCobranza As String
            desCobranza = sentfuncion.Descripcion_Tabla("NUMCOMPROBANTE", "COBRANZAS", "CODCOBRANZA", valor_de_la_clave_primaria.Trim, codempresa)


            sql = ""
            sql = "DELETE FROM COBRANZAS WHERE CODCOBRANZA = @CodCobranza"
            myCMD.CommandText = sql
            myCMD.ExecuteNonQuery()

            ' The parameters are cleared so that the audit call gets the command without the
            ' leftover @CodCobranza.
            myCMD.Parameters.Clear()

            ' TipoCobro is a String compared with 1 through VB's implicit conversion. Any value
            ' other than 1 is recorded as "Recibos a Cuenta".
            If TipoCobro = 1 Then
                descTipoCobro = "Afecta a Comprobante"
            Else
                descTipoCobro = "Recibos a Cuenta"
            End If

            ' The audit call is given myCMD, which carries the open transaction. The names of
            ' branch, voucher type, client and currency are looked up from their codes to build
            ' the entry's text.
            auditoria.InsertarMovimiento("Cobranzas", _
                                     sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, codempresa), _
                                    sentfuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComprobante, codempresa) & " Cliente = " & _
                                    sentfuncion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", CodCliente, codempresa) & " Tipo de Cobro = " & descTipoCobro, _
                                     NumComprobante, _
                                    sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMonedaCobro, codempresa), _
                                            Cotizacion1MR, Cotizacion2MR, _
                                            FechaProceso, FechaProceso, "Vuelto = " & Vuelto, ImporteRecibo, _
                                            DetFactura.Rows.Count, 0, 0, _
                                            1, codusuario, codempresa, myCMD)


            ' The commit runs only after every update, delete and the audit call have succeeded.
            myTrans.Commit()
            Return True
        Catch ex As System.Exception
            Try
                myTrans.Rollback("CobranzasEliminar")
            Catch excn As SqlException
                ' If the rollback itself fails with a SqlException while the transaction still has
                ' a connection, only the rollback error is shown. Otherwise execution falls
                ' through and the original error is reported.
                If Not myTrans.Connection Is Nothing Then
                    MsgBox("Error" & vbNewLine & excn.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbNewLine & ex.Message)
            Return False
        Finally
            ' The Finally block closes the connection on both success and failure, and then hands
            ' it to objbd.Cerrar.
            cnn.Close()
            objbd.Cerrar(cnn)
        End Try

    End Function

End Class
