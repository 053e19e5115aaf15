Imports System.Data.SqlClient

''' <summary>
''' The receipts of the cash desk (Anular Cobros de Clientes): a receipt saved as Insertar_Recibo
''' saves it, with the notes and coins counted for each payment line (DESGLOSEBILLETE) and the
''' deposits that paid it (COBRANZADEPOSITO); its payment lines read back with what each one paid
''' with and the cash desk of its collector; the receipt deleted or voided with them.
''' </summary>
Partial Public Class Cobranzas

    Public Function Insertar_Recibo_Caja(ByVal CodUsuario As Long, ByVal CodSucursal As Long, ByVal CodEmpresa As Long,
                                         ByVal CodComprobante As Long, ByVal NumComprobante As String, ByVal TipoCobro As String,
                                         ByVal FechaCobro As String, ByVal TotalDescuento As Decimal,
                                         ByVal CodMonedaCobro As Long, ByVal Cotizacion1MR As String, ByVal Cotizacion2MR As String,
                                         ByVal CodCliente As Long, ByVal CodCobrador As Long, ByVal detFormaCobro As DataTable,
                                         ByVal DetFactura As DataTable, ByVal DetCheque As DataTable,
                                         ByVal DetTarjeta As DataTable, ByVal DetNCredito As DataTable,
                                         ByVal DetDefinido As DataTable, ByVal canDecimalRecibo As Integer, ByVal Vuelto As Decimal, ByVal FechaProceso As String,
                                         ByVal ImporteRecibo As String, ByVal dtBilletes As DataTable, ByVal detDeposito As DataTable) As Long
        Dim codigo As Long = Insertar_Recibo(CodUsuario, CodSucursal, CodEmpresa, CodComprobante, NumComprobante, TipoCobro, FechaCobro, TotalDescuento,
                                             CodMonedaCobro, Cotizacion1MR, Cotizacion2MR, CodCliente, CodCobrador, detFormaCobro, DetFactura, DetCheque,
                                             DetTarjeta, DetNCredito, DetDefinido, canDecimalRecibo, Vuelto, FechaProceso, ImporteRecibo)
        If codigo <= 0 Then Return codigo
        Dim formaDeLinea = Function(linea As Object) detFormaCobro.Select("Lin = " & Val(linea.ToString))
        Caja(Sub(comando)
                 If dtBilletes IsNot Nothing AndAlso dtBilletes.Rows.Count > 0 Then
                     Ejecutar(comando, "INSERT INTO DESGLOSEBILLETE (CODDESGLOSE, CODCOBRANZA, CODEMPRESA, CODUSUARIO, FECGRA) " &
                              "SELECT ISNULL(MAX(CODDESGLOSE), 0) + 1, @COBRANZA, @EMPRESA, @USUARIO, GETDATE() FROM DESGLOSEBILLETE", "@COBRANZA", codigo, "@EMPRESA", CodEmpresa, "@USUARIO", CodUsuario)
                     For Each billete As DataRow In dtBilletes.Rows
                         Dim forma() As DataRow = formaDeLinea(billete("LINEACOBRO"))
                         Ejecutar(comando, "INSERT INTO DESGLOSEBILLETEDET (CODDESGLOSE, CODMONEDA, CODFORCOBRO, CODBILLETE, CANTIDAD, IMPORTE) " &
                                  "SELECT CODDESGLOSE, @MONEDA, @FORMA, @BILLETE, @CANTIDAD, @VALOR FROM DESGLOSEBILLETE WHERE CODCOBRANZA = @COBRANZA",
                                  "@MONEDA", If(forma.Length > 0, forma(0)("CodMoneda"), billete("CODMONEDA")), "@FORMA", If(forma.Length > 0, forma(0)("CodTipoCobro"), 0),
                                  "@BILLETE", billete("CODBILLETE"), "@CANTIDAD", billete("CANTIDAD"), "@VALOR", CDec(billete("VALOR")), "@COBRANZA", codigo)
                     Next
                 End If
                 If detDeposito Is Nothing Then Exit Sub
                 For Each deposito As DataRow In detDeposito.Rows
                     Ejecutar(comando, "INSERT INTO COBRANZADEPOSITO (CODCOBRANZA, CODFORCOBRO, CODMONEDA, CODBANCO, CTABANCARIA, NUMDEPOSITO, IMPORTE, COTIZACION1, COTIZACION2, " &
                              "FECHAEMISION, DEPOSITANTE, CODCREDITO) VALUES (@COBRANZA, @FORMA, @MONEDA, @BANCO, @CUENTA, @NUMERO, @IMPORTE, @COTIZACION1, @COTIZACION2, @EMISION, @DEPOSITANTE, @CREDITO)",
                              "@COBRANZA", codigo, "@FORMA", deposito("CodTipoFP"), "@MONEDA", deposito("CodMoneda"), "@BANCO", deposito("CodBanco"), "@CUENTA", deposito("CtaBancaria"),
                              "@NUMERO", deposito("NumeroDeposito"), "@IMPORTE", deposito("Importe"), "@COTIZACION1", deposito("Cotizacion1"), "@COTIZACION2", deposito("Cotizacion2"),
                              "@EMISION", deposito("Emision"), "@DEPOSITANTE", deposito("Responsable"), "@CREDITO", deposito("CodCredito"))
                 Next
             End Sub)
        Return codigo
    End Function

    ''' <summary>
    ''' The payment lines of a receipt, one a line of COBRANZAS (or a cheque, a card, a credit note,
    ''' a deposit of it), with what the line was paid with and the cash desk of the receipt's
    ''' collector. The reader closes its connection when it is closed.
    ''' </summary>
    Public Function Cobranzas_FormaCobro_Caja(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlDataReader
        Dim cn As SqlConnection = ser.Abrir
        Dim comando As New SqlCommand("SELECT CO.CODFORCOBRO, ISNULL(RTRIM(TF.NUMFORCOBRO), '') AS NUMFORCOBRO, ISNULL(RTRIM(TF.DESFORCOBRO), '') AS DESFORCOBRO, " &
            "CO.CODMONEDA, ISNULL(RTRIM(M.NUMMONEDA), '') AS NUMMONEDA, ISNULL(RTRIM(M.DESMONEDA), '') AS DESMONEDA, ISNULL(CO.COTIZACION1, 0) AS COTIZACION1, ISNULL(CO.COTIZACION2, 0) AS COTIZACION2, " &
            "ISNULL(CA.NUMCAJA, 0) AS NUMCAJA, ISNULL(RTRIM(CA.NUMEROCAJA), '') AS NUMEROCAJA, ISNULL(RTRIM(CA.DESCRIPCION), '') AS DESCRIPCIONCAJA, ISNULL(CO.IMPORTECOBRO, 0) AS IMPORTECOBRO, " &
            "ISNULL(CH.IMPORTE, 0) AS IMPORTECHEQUE, ISNULL(CH.CODBANCO, 0) AS CODBANCO, ISNULL(RTRIM(CH.NUMCHEQUE), '') AS NUMCHEQUE, ISNULL(CONVERT(VARCHAR(10), CH.FECHAVCTO, 103), '') AS FECHAVTO, " &
            "ISNULL(RTRIM(CH.LIBRADOR), '') AS LIBRADOR, ISNULL(DP.IMPORTE, 0) AS IMPORTEDEPOSITO, ISNULL(DP.CODBANCO, 0) AS BANCODEP, ISNULL(RTRIM(DP.NUMDEPOSITO), '') AS DEPOSITO, " &
            "ISNULL(RTRIM(DP.CTABANCARIA), '') AS CTADEP, ISNULL(RTRIM(DP.FECHAEMISION), '') AS FECHAEMISION, ISNULL(RTRIM(DP.DEPOSITANTE), '') AS DEPOSITANTE, ISNULL(DP.CODCREDITO, 0) AS CODCREDITO, " &
            "ISNULL(NC.IMPORTE, 0) AS IMPORTENOTA, ISNULL(RTRIM(NC.NUMNOTACREDITO), '') AS NUMNOTACREDITO, ISNULL(NC.CODCOMPROBANTE, 0) AS TIPONC, " &
            "ISNULL(TA.IMPORTE, 0) AS IMPORTETARJETA, ISNULL(RTRIM(TA.NUMTARJETA), '') AS NUMTARJETA, ISNULL(TA.CODTARJETA, 0) AS TIPOTARJETA, " &
            "ISNULL(CO.IMPORTECOBRO, 0) AS IMPORTEDEF, ISNULL(RTRIM(DE.DESDEFINIDO), '') AS OBS " &
            "FROM COBRANZAS CO LEFT JOIN TIPOFORMACOBRO TF ON TF.CODFORCOBRO = CO.CODFORCOBRO LEFT JOIN MONEDA M ON M.CODMONEDA = CO.CODMONEDA " &
            "LEFT JOIN CAJA CA ON CA.CODCOBRADOR = CO.CODCOBRADOR AND CA.CODSUCURSAL = CO.CODSUCURSAL " &
            "LEFT JOIN CHEQUERECIBIDO CH ON CH.CODCOBRANZA = CO.CODCOBRANZA AND CH.CODFORCOBRO = CO.CODFORCOBRO " &
            "LEFT JOIN COBRANZADEPOSITO DP ON DP.CODCOBRANZA = CO.CODCOBRANZA AND DP.CODFORCOBRO = CO.CODFORCOBRO " &
            "LEFT JOIN NOTACREDITO NC ON NC.CODCOBRANZA = CO.CODCOBRANZA AND NC.CODFORCOBRO = CO.CODFORCOBRO " &
            "LEFT JOIN TARJETA TA ON TA.CODCOBRANZA = CO.CODCOBRANZA AND TA.CODFORCOBRO = CO.CODFORCOBRO " &
            "LEFT JOIN DEFINIDOS DE ON DE.CODCOBRANZA = CO.CODCOBRANZA AND DE.CODFORCOBRO = CO.CODFORCOBRO " &
            "WHERE CO.CODCOBRANZA = @COBRANZA AND CO.CODEMPRESA = @EMPRESA", cn)
        comando.Parameters.AddWithValue("@COBRANZA", CodCobranza)
        comando.Parameters.AddWithValue("@EMPRESA", CodEmpresa)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>The notes and coins counted for a payment line of a receipt (its currency and payment method), the largest first.</summary>
    Public Function DsRecorrerBilletes(ByVal CodCobranza As Long, ByVal CodMoneda As Long, ByVal CodForCobro As Long) As DataTable
        Dim billetes As New DataTable
        Caja(Sub(comando)
                 comando.CommandText = "SELECT DD.CODDESGLOSE, DD.CODBILLETE, ISNULL(RTRIM(B.DESBILLETE), '') AS BILLETE, DD.CANTIDAD, DD.IMPORTE AS VALOR, DD.IMPORTE * DD.CANTIDAD AS IMPORTE " &
                                       "FROM DESGLOSEBILLETEDET DD INNER JOIN DESGLOSEBILLETE D ON D.CODDESGLOSE = DD.CODDESGLOSE LEFT JOIN BILLETES B ON B.CODBILLETE = DD.CODBILLETE " &
                                       "WHERE D.CODCOBRANZA = @COBRANZA AND DD.CODMONEDA = @MONEDA AND DD.CODFORCOBRO = @FORMA ORDER BY DD.IMPORTE DESC"
                 Ejecutar(comando, Nothing, "@COBRANZA", CodCobranza, "@MONEDA", CodMoneda, "@FORMA", CodForCobro)
                 billetes.Load(comando.ExecuteReader())
             End Sub)
        Return billetes
    End Function

    ''' <summary>The receipt deleted as Eliminar deletes it (its invoices' instalments given back), and its notes counted and deposits with it.</summary>
    Public Function Eliminar_Caja(ByVal CodCobranza As String, ByVal DetFactura As DataTable, ByVal CodEmpresa As Long, ByVal detDeposito As DataTable) As Boolean
        If Not Eliminar(CodCobranza, DetFactura) Then Return False
        Caja(Sub(comando) QuitarCaja(comando, Val(CodCobranza)))
        Return True
    End Function

    ''' <summary>
    ''' The receipt voided: the instalments it paid given back, its applications, notes counted and
    ''' deposits gone, and its amount and balance left at zero (as AnularNC_Caja leaves a credit
    ''' note's), in one transaction.
    ''' </summary>
    Public Function Anular_Caja(ByVal CodCobranza As Long, ByVal DetFactura As DataTable, ByVal CodComprobante As Object, ByVal CodCliente As Object, ByVal CodCobrador As Object,
                                ByVal CodMoneda As Object, ByVal CodUsuario As Long, ByVal CodEmpresa As Long, ByVal NumComprobante As String, ByVal Cotizacion As String,
                                ByVal Descuento As Decimal, ByVal Importe As String, ByVal Valida As Byte, ByVal Fecha As String, ByVal detDeposito As DataTable) As Boolean
        Return Caja(Sub(comando)
                        For Each factura As DataRow In DetFactura.Rows
                            If Val(factura("CodPagare").ToString) = 0 Then
                                Ejecutar(comando, "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA + @IMPORTE WHERE CODVENTA = @VENTA AND CODNUMEROCUOTA = @CUOTA",
                                         "@IMPORTE", factura("Importe"), "@VENTA", factura("CodVenta"), "@CUOTA", factura("Cuota"))
                            Else
                                Ejecutar(comando, "UPDATE PAGARECUOTAS SET SALDO = SALDO + @IMPORTE WHERE CODPAGARE = @PAGARE AND NUMEROCUOTA = @CUOTA " &
                                         "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE + @IMPORTE WHERE CODPAGARE = @PAGARE",
                                         "@IMPORTE", factura("Importe"), "@PAGARE", Val(factura("CodPagare").ToString), "@CUOTA", factura("Cuota"))
                            End If
                        Next
                        Ejecutar(comando, "DELETE FROM FACTURAAFECTADA WHERE CODCOBRANZA = @COBRANZA DELETE FROM FACTURAAFECTADA2 WHERE CODCOBRANZA = @COBRANZA " &
                                 "UPDATE COBRANZAS SET IMPORTECOBRO = 0, SALDOCOBRO = 0, IMPORTERECIBO = 0, SALDORECIBO = 0, CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
                                 "WHERE CODCOBRANZA = @COBRANZA AND CODEMPRESA = @EMPRESA", "@COBRANZA", CodCobranza, "@USUARIO", CodUsuario, "@EMPRESA", CodEmpresa)
                        QuitarCaja(comando, CodCobranza)
                    End Sub)
    End Function

    Private Shared Sub QuitarCaja(ByVal comando As SqlCommand, ByVal codCobranza As Long)
        Ejecutar(comando, "DELETE FROM DESGLOSEBILLETEDET WHERE CODDESGLOSE IN (SELECT CODDESGLOSE FROM DESGLOSEBILLETE WHERE CODCOBRANZA = @COBRANZA) " &
                 "DELETE FROM DESGLOSEBILLETE WHERE CODCOBRANZA = @COBRANZA DELETE FROM COBRANZADEPOSITO WHERE CODCOBRANZA = @COBRANZA", "@COBRANZA", codCobranza)
    End Sub

    ''' <summary>Runs the work on one command in one transaction: committed when it ends, undone (False) when it fails.</summary>
    Private Function Caja(ByVal trabajo As Action(Of SqlCommand)) As Boolean
        Dim cn As SqlConnection = ser.Abrir
        Dim transaccion As SqlTransaction = cn.BeginTransaction()
        Try
            trabajo(New SqlCommand With {.Connection = cn, .Transaction = transaccion})
            transaccion.Commit()
            Return True
        Catch ex As Exception
            transaccion.Rollback()
            Return False
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

    ''' <summary>The statement with its parameters (name, value pairs) on the command; Nothing only sets the parameters.</summary>
    Private Shared Sub Ejecutar(ByVal comando As SqlCommand, ByVal sentencia As String, ByVal ParamArray parametros() As Object)
        comando.Parameters.Clear()
        For i As Integer = 0 To parametros.Length - 2 Step 2
            comando.Parameters.AddWithValue(CStr(parametros(i)), If(parametros(i + 1), DBNull.Value))
        Next
        If sentencia Is Nothing Then Exit Sub
        comando.CommandText = sentencia
        comando.ExecuteNonQuery()
    End Sub

End Class
