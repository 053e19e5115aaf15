' Undoes one receipt application and reads receipt data for the Cobranzas2 class: a selection of
' receipt codes, a receipt header, its payment lines and the installments it paid.
' EliminarAplicacionRecibo runs every change on one connection and transaction. It reads the
' application rows before deleting them, because their saved amounts and link codes are needed
' afterwards to restore receipt balances. Every method reuses the shared variables cnn, sql, dr,
' da, ds and cmd, so a call overwrites what an earlier call left in them. The two methods that
' return a SqlDataReader leave their connection open, so the caller must finish and close the
' reader.
Imports BD
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Math
Partial Public Class Cobranzas2
    '-----------ELIMINAR APLICACIONES-------------
    ''' <summary>
    ''' Reverses one receipt application in a single transaction. Invoice or note balances are
    ''' restored first, then the application rows are deleted, then the links are deleted and
    ''' receipt balances restored. Returns True only after Commit. Any failure is rolled back, shown
    ''' in a message box, and returns False. DetFactura needs the columns CodAplicada, Codaplica,
    ''' Importe, CodPagare, Codventa and Cuota.
    ''' </summary>
    Public Function EliminarAplicacionRecibo(ByVal valor_de_la_clave_primaria As String, ByVal DetFactura As DataTable, ByVal CodEmpresa As Long) As Boolean
        ' Application code taken from the first DetFactura row; it selects the APLICACIONRECIBO
        ' rows and also filters which DetFactura rows are reversed.
        Dim NRecibo As Long
        cnn = New SqlConnection
        Dim SDts As New ABD
        cnn = SDts.Abrir
        Dim competencia As SqlClient.SqlCommand = cnn.CreateCommand
        ' The transaction is named so the rollback in the Catch block can refer to it by the same
        ' name; the command must be enlisted in it before any statement runs.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CobranzasEliminar")
        competencia.Connection = cnn
        competencia.Transaction = myTrans


        Try
            '************PRIMERO RECORREMOS LAS FACURAS APLICADAS PARA LUEGO DEVOLVER EL VALOR A LA COBRANZA Y QUE VUELVA A SALDAR************

            NRecibo = DetFactura.Rows(0).Item("CodAplicada")
            '--------RECORREMOS LA APLICACION
            sql = ""
            ' The application rows are loaded before any delete, because the second loop needs
            ' their Codafectada, TipoAfectado, Codcobranza and ImpMonCobro after the rows are
            ' gone.
            sql = "select * from APLICACIONRECIBO where CODAPLICACION = " & NRecibo & ""
            competencia.CommandText = sql
            ' The reader must be closed before the same command runs the updates, because one
            ' connection can serve only one open reader.
            dr = competencia.ExecuteReader
            ' In-memory copy of the application rows; only CodAfectada, TipoAfectado, Codcobranza
            ' and ImporteMonedaCobro are read later.
            Dim DetAplicada As New DataTable("DetAplicada")
            Dim CodAplicacion As New DataColumn("CodAplicacion", GetType(Int64))
            Dim CodAfectada As New DataColumn("CodAfectada", GetType(Int64))
            Dim Codcobranza As New DataColumn("Codcobranza", GetType(Int64))
            Dim CodMoneda As New DataColumn("CodMoneda", GetType(Int64))
            Dim CodForcobro As New DataColumn("CodForcobro", GetType(Int64))
            Dim TipoAfectado As New DataColumn("TipoAfectado", GetType(Int64))
            Dim Codventa As New DataColumn("Codventa", GetType(Int64))
            Dim Numcuota As New DataColumn("Numcuota", GetType(Int64))
            Dim ImporteMonedaCobro1 As New DataColumn("ImporteMonedaCobro", GetType(Decimal))

            DetAplicada.Columns.Add(CodAplicacion)
            DetAplicada.Columns.Add(CodAfectada)
            DetAplicada.Columns.Add(Codcobranza)
            DetAplicada.Columns.Add(CodMoneda)
            DetAplicada.Columns.Add(CodForcobro)
            DetAplicada.Columns.Add(TipoAfectado)
            DetAplicada.Columns.Add(Codventa)
            DetAplicada.Columns.Add(Numcuota)
            DetAplicada.Columns.Add(ImporteMonedaCobro1)

            Dim j As Integer
            While dr.Read
                ' j is the new row count, so index j - 1 addresses the row just added.
                j = DetAplicada.Rows.Count + 1
                Dim fNew As DataRow = DetAplicada.NewRow
                DetAplicada.Rows.Add(fNew)
                DetAplicada.Rows(j - 1)("CodAPLICACION") = dr("CODAPLICACION")
                DetAplicada.Rows(j - 1)("CodAfectada") = dr("Codafectada")
                DetAplicada.Rows(j - 1)("Codcobranza") = dr("Codcobranza")
                DetAplicada.Rows(j - 1)("CodMoneda") = dr("CodMoneda")
                DetAplicada.Rows(j - 1)("CodforCobro") = dr("CodForCobro")
                DetAplicada.Rows(j - 1)("TipoAfectado") = dr("TipoAfectado")
                DetAplicada.Rows(j - 1)("Codventa") = dr("Codventa")
                ' Source column names differ from the table's columns: CodNumcuota fills Numcuota
                ' and ImpMonCobro fills ImporteMonedaCobro.
                DetAplicada.Rows(j - 1)("Numcuota") = dr("CodNumcuota")
                DetAplicada.Rows(j - 1)("ImporteMonedaCobro") = dr("ImpMonCobro")
            End While
            dr.Close()
            Dim CodAplica As Integer
            Dim ImportecuotaD As Decimal
            Dim ImporteMonedaCobro As Decimal
            Dim z As Integer
            Dim strvalor As String
            If DetFactura.Rows.Count > 0 Then
                'dando vuelta los pagares y las cuotas
                For z = 0 To DetFactura.Rows.Count - 1
                    ' Codaplica decides whether this row belongs to the application being removed;
                    ' the Importe amount is added back to a balance.
                    CodAplica = CInt(DetFactura.Rows(z).Item("Codaplica"))
                    ImportecuotaD = CDec(DetFactura.Rows(z).Item("Importe"))
                    strvalor = CStr(ImportecuotaD)
                    strvalor = strvalor.Replace(".", "")
                    ' Turns the culture-formatted decimal into a SQL literal with a dot decimal
                    ' point, for example "1234,56" becomes "1234.56"; the first Replace drops dot
                    ' group separators.
                    strvalor = strvalor.Replace(",", ".")

                    ' Rows that belong to a different application are skipped and their balances
                    ' are left unchanged.
                    If CodAplica = NRecibo Then
                        ' CodPagare 0 marks an ordinary invoice installment; any other value marks
                        ' a promissory-note installment, which needs two updates.
                        If DetFactura.Rows(z).Item("CodPagare") = 0 Then
                            ' Adds the amount back to the invoice installment identified by sale
                            ' code and installment number, so it becomes payable again.
                            sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA+ " & strvalor & " WHERE CODVENTA = " & DetFactura.Rows(z).Item("Codventa") & " AND CODNUMEROCUOTA = " & DetFactura.Rows(z).Item("Cuota") & ""
                            competencia.CommandText = sql
                            competencia.ExecuteNonQuery()
                        Else
                            '***********AQUI VOLVEMOS LOS IMPORTES A LA CUOTA DEL PAGARE****************
                            sql = ""
                            ' Restores the installment of the promissory note first, matched by
                            ' note code and the same Cuota value.
                            sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO+ " & strvalor & " WHERE CODPAGARE = " & DetFactura.Rows(z).Item("CodPagare") & " AND NUMEROCUOTA = " & DetFactura.Rows(z).Item("Cuota") & ""
                            competencia.CommandText = sql
                            competencia.ExecuteNonQuery()
                            '***********AQUI VOLVEMOS EL IMPORTE AL SALDO DEl PAGARE***************
                            sql = ""
                            ' Also restores the note's overall balance by the same amount, so the
                            ' note total stays in step with its installments.
                            sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE+ " & strvalor & " WHERE CODPAGARE = " & DetFactura.Rows(z).Item("CodPagare") & ""
                            competencia.CommandText = sql
                            competencia.ExecuteNonQuery()
                        End If
                    End If
                Next
            End If
            '----------BORRAMOS LA CABECERA DE LA APLICACION DE RECIBO
            sql = ""
            ' Removes every application row for this code in one statement; the saved DetAplicada
            ' rows drive the remaining steps.
            sql = "DELETE FROM APLICACIONRECIBO WHERE CODAPLICACION = " & NRecibo & ""
            competencia.CommandText = sql
            competencia.ExecuteNonQuery()

            '***********VOLVEMOS EL SALDO DEL RECIBO ORIGINAL********************
            '-------BORRAMOS LAS AFECTADAS
            If DetAplicada.Rows.Count > 0 Then
                Dim g As Integer
                Dim Ca As Long
                Dim TipoAfec As Long
                For g = 0 To DetAplicada.Rows.Count - 1
                    ' Codafectada holds the link row's key, and TipoAfectado chooses which link
                    ' table it belongs to.
                    Ca = DetAplicada.Rows(g).Item("Codafectada")
                    TipoAfec = DetAplicada.Rows(g).Item("TipoAfectado")
                    ' ImporteMonedaCobro is the amount in the receipt's currency that the
                    ' application consumed, formatted the same way as above.
                    strvalor = CStr(DetAplicada.Rows(g).Item("ImporteMonedaCobro"))

                    strvalor = strvalor.Replace(".", "")
                    strvalor = strvalor.Replace(",", ".")

                    ' TipoAfectado 0 points to FACTURAAFECTADA keyed by CODAFECTADA; any other
                    ' value points to FACTURAAFECTADA2 keyed by CODAFECTADA2.
                    If TipoAfec = 0 Then
                        sql = ""
                        sql = "DELETE FROM FACTURAAFECTADA WHERE CODAFECTADA = " & Ca & ""
                        competencia.CommandText = sql
                        competencia.ExecuteNonQuery()
                    Else
                        sql = ""
                        sql = "DELETE FROM FACTURAAFECTADA2 WHERE CODAFECTADA2 = " & Ca & ""
                        competencia.CommandText = sql
                        competencia.ExecuteNonQuery()
                    End If

                    '-----------VOLVEMOS EL SALDO DEL RECIBO ORIGINAL------------
                    sql = ""
                    ' Gives the consumed amount back to the original receipt, limited to the given
                    ' company, so the receipt can be applied again; one update runs for each
                    ' application row, so a receipt listed twice is credited twice.
                    sql = "UPDATE COBRANZAS SET SALDORECIBO = SALDORECIBO + " & strvalor & " WHERE CODCOBRANZA = " & DetAplicada.Rows(g).Item("CodCobranza") & " AND CODEMPRESA = " & CodEmpresa & ""
                    competencia.CommandText = sql
                    competencia.ExecuteNonQuery()
                Next
            End If

            ' Nothing is permanent until this Commit; True is returned only after it succeeds.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Rollback can itself fail, for example when the connection has dropped.
            Try
                myTrans.Rollback("CobranzasEliminar")
            Catch ex2 As SqlException
                ' When the rollback fails on a live connection, only the rollback error is shown
                ' and the original error message is not.
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Runs after every Return above, so the connection is closed on success and on
            ' failure.
            cnn.Close()
            SDts.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Lists the distinct receipt codes of one company whose TIPCOBRO lies between the two bounds,
    ''' inclusive.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal empcodigo As Long, ByVal TIPOCOBRO1 As String, ByVal TIPOCOBRO2 As String) As DataSet
        Dim Sdts As New ABD
        cnn = New SqlConnection
        cnn = Sdts.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' GROUP BY collapses the several COBRANZAS rows of a receipt into one code per receipt.
        sql = "SELECT C.CODCOBRANZA FROM COBRANZAS C WHERE C.CODEMPRESA = " & empcodigo & " AND C.TIPCOBRO BETWEEN @TIPOCOBRO1 AND @TIPOCOBRO2 GROUP BY C.CODCOBRANZA"
        da = New SqlDataAdapter(sql, cnn)
        ' Nothing bounds become empty strings, so a missing lower bound matches from the lowest
        ' value.
        da.SelectCommand.Parameters.AddWithValue("@TIPOCOBRO1", If(TIPOCOBRO1, ""))
        da.SelectCommand.Parameters.AddWithValue("@TIPOCOBRO2", If(TIPOCOBRO2, ""))
        ds = New DataSet
        ' The codes land in the DataSet's first table in whatever order the server returns them.
        da.Fill(ds)
        Sdts.Cerrar(cnn)
        Return ds
    End Function
    ''' <summary>
    ''' Returns one receipt's header, combining all its COBRANZAS rows with sums and maximums.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal Codigo_de_Busqueda As Long, ByVal EmpCodigo As Long) As DataSet
        cnn = New SqlConnection
        Dim Sdts As New ABD
        cnn = Sdts.Abrir
        sql = " "
        ' Amounts are converted with the row's rates: IMPORTECOBRO 100 with COTIZACION1 20 and
        ' COTIZACION1MR 40 gives 2000 in the main currency and 2000 / 40 = 50 in the receipt
        ' currency; the NETO1 columns then subtract VUELTOMR. Dates use style 103, dd/mm/yyyy, and
        ' each lookup returns '' when nothing matches.
        sql = "DECLARE @EMPRE NUMERIC(9) " & _
               "SET @EMPRE = " & EmpCodigo & " " & _
            "SELECT max(CO.CODCOBRANZA) as CODCOBRANZA, MAX(CO.NUMCOMPROBANTE) AS NUMCOMPROBANTE, SUM(CO.IMPORTECOBRO*CO.COTIZACION1) AS " & _
            "IMPORTECOBROMONEDAPRINCIPAL, MAX(CO.TOTALDESCUENTO) AS TOTALDESCUENTO,  MAX(CONVERT(VARCHAR(10),CO.FECHACOBRO,103)) AS FECHACOBRO, MAX(CO.CODSUCURSAL) AS CODSUCURSAL," & _
            "MAX(CO.CODMONEDA) AS CODMONEDA, MAX(CO.CODCLIENTE) AS CODCLIENTE, MAX(CO.CODCOMPROBANTE) AS CODCOMPROBANTE, MAX(CO.CODFORCOBRO) AS CODFORCOBRO, ISNULL(MAX(CO.IMPORTERECIBO),0) AS IMPORTEMONEDARECIBO," & _
            "ISNULL(MAX(CO.IMPORTERECIBO),0) AS IMPORTERECIBONETO, ISNULL(MAX(CO.SALDORECIBO),0) AS SALDOMONEDARECIBO, MAX(CO.CODCOBRADOR) AS CODCOBRADOR, MAX(CO.CODUSUARIO)AS CODUSUARIO, " & _
            "MAX(CO.CODEMPRESA) AS CODEMPRESA, SUM(CO.SALDOCOBRO) AS SALDOCOBRO, MAX(CO.TIPCOBRO) AS TIPCOBRO, MAX(CO.COTIZACION1) AS COTIZACION1, MAX(CO.COTIZACION2) AS COTIZACION2, " & _
            "MAX(CO.COTIZACION1MR) AS COTIZACION1MR, MAX(CO.COTIZACION2MR) AS COTIZACION2MR, MAX(CO.MONEDARECIBO) AS MONEDARECIBO, SUM(CO.SALDOCOBRO*CO.COTIZACION1) AS " & _
            "SALDOMONEDAPRINCIPAL, ISNULL(SUM(CO.SALDOCOBRO*CO.COTIZACION1/CO.COTIZACION1MR),0) AS SALDORECIBOMR,MAX(ISNULL(CLI.BCO,'')) AS BCO," & _
            "ISNULL(SUM(CO.IMPORTECOBRO*CO.COTIZACION1/CO.COTIZACION1MR),0) " & _
            "AS IMPORTEMONEDARECIBO1, ISNULL(MAX(CO.VUELTOMR),0) AS VUELTOMONEDARECIBO, ISNULL(MAX(CONVERT(VARCHAR(10),CO.FECHAPROCESO,103)),'') AS FECHAPROCESO, (ISNULL(SUM(CO.IMPORTECOBRO*CO.COTIZACION1/CO.COTIZACION1MR),0)- ISNULL(MAX(CO.VUELTOMR),0)) AS IMPORTERECIBONETO1, (ISNULL(SUM(CO.SALDOCOBRO*CO.COTIZACION1/CO.COTIZACION1MR),0)-ISNULL(MAX(CO.VUELTOMR),0)) AS SALDOMONEDARECIBO1, " & _
            "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE MAX(CO.MONEDARECIBO) = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDARECIBO, " & _
            "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE MAX(CO.MONEDARECIBO) = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDARECIBO, " & _
            "isnull(rtrim(cast((SELECT RTRIM(C.NUMCLIENTE) AS NUMCLIENTE FROM CLIENTES C WHERE MAX(CO.CODCLIENTE) = C.CODCLIENTE AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCLIENTE, " & _
            "isnull(rtrim(cast((SELECT RTRIM(RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE)) AS NOMBRECLIENTE FROM CLIENTES C WHERE MAX(CO.CODCLIENTE) = C.CODCLIENTE AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NOMBRECLIENTE," & _
            "isnull(rtrim(cast((SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL FROM SUCURSAL S WHERE MAX(CO.CODSUCURSAL) = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMSUCURSAL, " & _
            "isnull(rtrim(cast((SELECT RTRIM(S.DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL S WHERE MAX(CO.CODSUCURSAL) = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESSUCURSAL, " & _
            "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE MAX(CO.CODCOMPROBANTE) = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " & _
            "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE MAX(CO.CODCOMPROBANTE) = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE, " & _
            "isnull(rtrim(cast((SELECT RTRIM(COB.NUMCOBRADOR) AS NUMCOBRADOR FROM COBRADOR COB WHERE MAX(CO.CODCOBRADOR) = COB.CODCOBRADOR AND COB.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCOBRADOR, " & _
            "isnull(rtrim(cast((SELECT RTRIM(COB.DESCOBRADOR) AS DESCOBRADOR FROM COBRADOR COB WHERE MAX(CO.CODCOBRADOR) = COB.CODCOBRADOR AND COB.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOBRADOR, " & _
            "ISNULL(CO.OP,'')OP " & _
            "FROM COBRANZAS CO INNER JOIN CLIENTES CLI ON CLI.CODCLIENTE = CO.CODCLIENTE WHERE CO.CODCOBRANZA = " & Codigo_de_Busqueda & " AND CO.CODEMPRESA = @EMPRE " & _
            "GROUP BY CO.CODCOBRANZA, CO.OP"
        ' Grouping by CO.OP as well yields one row per distinct OP value, and the inner join
        ' yields no row when the client is missing from CLIENTES.
        da = New SqlDataAdapter
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Sdts.Cerrar(cnn)
        Return ds
    End Function
    ''' <summary>
    ''' Returns one row per COBRANZAS row of the receipt, that is one per payment form, with its
    ''' cheque data when present.
    ''' </summary>
    Public Function Cobranzas_FormaCobro(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlDataReader
        cnn = New SqlConnection
        ' Opens through ser rather than a new ABD, so the connection comes from that shared
        ' object.
        cnn = ser.Abrir
        sql = " "
        ' The left join pairs a cheque only when both the receipt code and the payment form match;
        ' IMPORTECOBRO prefers the cheque's IMPORTE and falls back to the receipt line's amount.
        sql = "DECLARE @EMPRE NUMERIC(9) " & _
               "SET @EMPRE = " & CodEmpresa & "  " & _
            "SELECT CO.CODCOBRANZA,  RTRIM(CO.NUMCOMPROBANTE) AS NUMCOMPROBANTE, (CO.IMPORTECOBRO*CO.COTIZACION1) AS " & _
            "IMPORTECOBROMONEDAPRINCIPAL, ISNULL(CO.TOTALDESCUENTO,0) AS TOTALDESCUENTO, " & _
            "CONVERT(VARCHAR(10),CO.FECHACOBRO,103) AS FECHACOBRO, CO.CODSUCURSAL,ISNULL(CO.CODMONEDA,0) AS CODMONEDA, ISNULL(CO.CODCLIENTE,0) AS CODCLIENTE, " & _
            " ISNULL(CR.IMPORTE,ISNULL(IMPORTECOBRO,0)) AS IMPORTECOBRO, ISNULL(CO.CODCOMPROBANTE,0) AS CODCOMPROBANTE, ISNULL(CO.CODFORCOBRO,0) AS CODFORCOBRO, " & _
            "ISNULL(CO.CODCOBRADOR,0) AS CODCOBRADOR, ISNULL(CO.CODUSUARIO,0)AS CODUSUARIO, " & _
            "ISNULL(CO.CODEMPRESA,0) AS CODEMPRESA, ISNULL(CO.SALDOCOBRO,0) AS SALDOCOBRO,ISNULL(CO.TIPCOBRO,0) AS TIPCOBRO, ISNULL(CO.COTIZACION1,0) AS COTIZACION1, ISNULL(CO.COTIZACION2,0) AS COTIZACION2, " & _
            "ISNULL(CO.COTIZACION1MR,0) AS COTIZACION1MR, ISNULL(CO.COTIZACION2MR,0) AS COTIZACION2MR,ISNULL(CO.MONEDARECIBO,0) AS MONEDARECIBO, ISNULL(CO.SALDOCOBRO*CO.COTIZACION1,0) AS " & _
            "SALDOMONEDAPRINCIPAL,ISNULL(CO.SALDOCOBRO*CO.COTIZACION1/CO.COTIZACION1MR,0) AS SALDOMONEDARECIBO,ISNULL(CO.IMPORTECOBRO*CO.COTIZACION1/CO.COTIZACION1MR,0) AS IMPORTEMONEDARECIBO,isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE CO.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = " & _
            "@EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE CO.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = " & _
            "@EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, isnull(rtrim(cast((SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL FROM SUCURSAL S WHERE CO.CODSUCURSAL = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMSUCURSAL, " & _
            "isnull(rtrim(cast((SELECT RTRIM(S.DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL S WHERE CO.CODSUCURSAL = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESSUCURSAL, isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE CO.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " & _
            "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE CO.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE, " & _
            "isnull(rtrim(cast((SELECT RTRIM(COB.NUMCOBRADOR) AS NUMCOBRADOR FROM COBRADOR COB WHERE CO.CODCOBRADOR = COB.CODCOBRADOR AND COB.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCOBRADOR, " & _
            "isnull(rtrim(cast((SELECT RTRIM(COB.DESCOBRADOR) AS DESCOBRADOR FROM COBRADOR COB WHERE CO.CODCOBRADOR = COB.CODCOBRADOR AND COB.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOBRADOR, " & _
            "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDAREC FROM MONEDA M WHERE CO.MONEDARECIBO = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDAREC, " & _
            "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDAREC FROM MONEDA M WHERE CO.MONEDARECIBO = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDAREC, " & _
            " isnull(rtrim(cast((SELECT RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO FROM TIPOFORMACOBRO TF WHERE CO.CODFORCOBRO = TF.CODFORCOBRO AND TF.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFORCOBRO, " & _
            "isnull(rtrim(cast((SELECT RTRIM(TF.DESFORCOBRO) AS DESFORCOBRO FROM TIPOFORMACOBRO TF WHERE CO.CODFORCOBRO = TF.CODFORCOBRO AND TF.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFORCOBRO, " & _
            "ISNULL(RTRIM(CR.CODBANCO),0) AS CODBANCO, ISNULL((SELECT DESBANCO FROM BANCO B WHERE CR.CODBANCO = B.CODBANCO),'') AS DESBANCO, " & _
            "ISNULL((SELECT NUMBANCO FROM BANCO B WHERE CR.CODBANCO = B.CODBANCO),'') AS NUMBANCO, ISNULL(CR.NUMCHEQUE,'') AS NUMEROCHEQUE, " & _
            "ISNULL(CR.FECHAVCTO,'') AS VENCIMIENTO, ISNULL(CR.LIBRADOR,'') AS LIBRADOR " & _
            "FROM COBRANZAS CO LEFT OUTER JOIN CHEQUERECIBIDO CR ON CO.CODCOBRANZA = CR.CODCOBRANZA AND CO.CODFORCOBRO = CR.CODFORCOBRO " & _
            "WHERE CO.CODCOBRANZA = " & CodCobranza & " AND CO.CODEMPRESA = @EMPRE "
        ' The reader keeps cnn open; the caller must read it to the end and close it.
        cmd = New SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader
        Return dr
    End Function
    ''' <summary>
    ''' Returns the installments that a receipt paid, one row per sale and installment number.
    ''' </summary>
    Public Function Cobranzas_FacturaAfectada(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlDataReader
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "
        ' Amounts for the same installment are summed into IMPORTEDEBITO, while MAX picks a single
        ' CODAFECTADA for it; the rates and currency codes come back as text because of the
        ' VARCHAR casts.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCOBRANZA  NUMERIC(18) " & _
               "SET @EMPRE = " & CodEmpresa & " " & _
               "SET @CODCOBRANZA = " & CodCobranza & "  " & _
               "SELECT ISNULL(MAX(FA.CODAFECTADA),0) AS CODAFECTADA, ISNULL(MAX(FA.CODCOBRANZA),0) AS CODCOBRANZA,ISNULL(MAX(FA.CODMONEDA),0) AS CODMONEDA, " & _
               "ISNULL(MAX(FA.CODFORCOBRO),0) AS CODFORCOBRO,ISNULL(MAX(FA.CODNUMEROCUOTA),0) AS CODNUMEROCUOTA, ISNULL(MAX(FA.CODVENTA),0) AS CODVENTA," & _
               "ISNULL(SUM(FA.IMPORTE),0) AS IMPORTEDEBITO," & _
               "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND " & _
               "T.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " & _
               "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T, VENTAS V " & _
               "WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS DESCOMPROBANTE," & _
               "isnull(rtrim(cast((SELECT V.NUMVENTA " & _
               " FROM VENTAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMVENTA, " & _
               "isnull(rtrim(cast((SELECT V.COTIZACION1 " & _
               " FROM VENTAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS COTIZACION1DEBITO, " & _
               "isnull(rtrim(cast((SELECT V.COTIZACION2 " & _
               " FROM VENTAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS COTIZACION2DEBITO," & _
               "isnull(rtrim(cast((SELECT V.CODMONEDA " & _
               " FROM VENTAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS CODMONEDADEBITO," & _
               "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M, VENTAS V WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE AND " & _
               "MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMMONEDADEB, " & _
               "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M, VENTAS V " & _
               "WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS DESMONEDADEB, " & _
               "isnull(rtrim(cast((SELECT MAX(CO.MONEDARECIBO) AS MONEDARECIBO FROM COBRANZAS CO " & _
               "WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS CODMONEDARECIBO," & _
               "isnull(rtrim(cast((SELECT MAX(CO.COTIZACION1MR) AS COTIZACIONRECIBO FROM COBRANZAS CO " & _
               "WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS COTIZACIONRECIBO, " & _
               "isnull(rtrim(cast((SELECT MAX(AP.CODAPLICACION) AS CODAPLICACION FROM APLICACIONRECIBO AP " & _
               "WHERE AP.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= AP.CODCOBRANZA GROUP BY CODCOBRANZA) AS NUMERIC(9))),0) AS CODAPLICACION " & _
               "FROM FACTURAAFECTADA FA WHERE FA.CODCOBRANZA  = @CODCOBRANZA AND FA.CODEMPRESA = @EMPRE GROUP BY CODCOBRANZA, " & _
               " CODVENTA, CODNUMEROCUOTA"
        ' CODAPLICACION is the highest application code recorded for the receipt, or 0 when it has
        ' none.
        cmd = New SqlCommand(sql, cnn)
        ' The reader keeps cnn open, so the caller must close it; nothing here closes the
        ' connection.
        dr = cmd.ExecuteReader
        Return dr
    End Function
End Class
