' Reverses a receipt application inside one SQL transaction, and reads receipt data as a DataSet
' or as an open reader. EliminarAplicacionRecibo gives applied amounts back to FACTURACOBRAR or
' PAGARE instalments. It then deletes the application and affected-invoice rows and raises the
' receipt's remaining balance. The DataSet methods close their connection before returning.
' Cobranzas_FormaCobro and Cobranzas_FacturaAfectada leave connection and reader open for the
' caller. Every method overwrites the class fields cnn, sql and the command, reader or adapter
' fields it uses, so after a call those fields describe only that call.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BD
Imports System.Text.RegularExpressions
Imports System.Math

Partial Public Class Cobranzas

#Region "METODOS DE AYUDA"


    ''' <summary>
    ''' Reads the application code from the first DetFactura row, so an empty DetFactura throws
    ''' inside the Try and ends with a rollback, a message box and False. DetFactura rows must carry
    ''' Codaplica, Importe, CodPagare, Codventa and Cuota. True is returned only after the commit.
    ''' </summary>
    Public Function EliminarAplicacionRecibo(ByVal valor_de_la_clave_primaria As String, DetFactura As DataTable, ByVal CodEmpresa As Long) As Boolean
        cnn = New SqlConnection
        Dim BD As New BD.ABD
        cnn = BD.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' The transaction is named so the Rollback in the Catch can refer to it. Every command
        ' below runs through cmd inside it, so the balance changes and deletes either all commit
        ' or none do.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CobranzasEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            'actulizar SALDO FACTURA

            Dim CodAplicada As Long = DetFactura.Rows(0).Item("CodAplicada")

            sql = ""

            ' Copies the application rows into DetAplicada before they are deleted further down.
            ' The affected-invoice and receipt steps after the delete still need their codes,
            ' types and amounts.
            sql = "select * from APLICACIONRECIBO where CODAPLICACION = " & CodAplicada & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim DetAplicada As New DataTable("DetAplicada")

            Dim CodAplicacion As New DataColumn("CodAplicacion", GetType(System.Int64))
            Dim CodAfectada As New DataColumn("CodAfectada", GetType(System.Int64))
            Dim Codcobranza As New DataColumn("Codcobranza", GetType(System.Int64))
            Dim CodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
            Dim CodForcobro As New DataColumn("CodForcobro", GetType(System.Int64))
            Dim TipoAfectado As New DataColumn("TipoAfectado", GetType(System.Int64))
            Dim Codventa As New DataColumn("Codventa", GetType(System.Int64))
            Dim Numcuota As New DataColumn("Numcuota", GetType(System.Int64))
            Dim ImporteMonedaCobro As New DataColumn("ImporteMonedaCobro", GetType(System.Decimal))

            DetAplicada.Columns.Add(CodAplicacion)
            DetAplicada.Columns.Add(CodAfectada)
            DetAplicada.Columns.Add(Codcobranza)
            DetAplicada.Columns.Add(CodMoneda)
            DetAplicada.Columns.Add(CodForcobro)
            DetAplicada.Columns.Add(TipoAfectado)
            DetAplicada.Columns.Add(Codventa)
            DetAplicada.Columns.Add(Numcuota)
            DetAplicada.Columns.Add(ImporteMonedaCobro)

            Dim HDR2 As Integer
            While (dr.Read())
                ' HDR2 is the row count after the coming Add, so HDR2 - 1 is the index of the
                ' empty row just appended, which is then filled column by column.
                HDR2 = DetAplicada.Rows.Count + 1
                Dim NewRows As DataRow

                NewRows = DetAplicada.NewRow
                DetAplicada.Rows.Add(NewRows)
                DetAplicada.Rows(HDR2 - 1).Item("CodAPLICACION") = dr.Item("CODAPLICACION")
                DetAplicada.Rows(HDR2 - 1).Item("CodAfectada") = dr.Item("Codafectada")
                DetAplicada.Rows(HDR2 - 1).Item("Codcobranza") = dr.Item("Codcobranza")
                DetAplicada.Rows(HDR2 - 1).Item("CodMoneda") = dr.Item("CodMoneda")
                DetAplicada.Rows(HDR2 - 1).Item("CodforCobro") = dr.Item("CodForCobro")
                DetAplicada.Rows(HDR2 - 1).Item("TipoAfectado") = dr.Item("TipoAfectado")
                DetAplicada.Rows(HDR2 - 1).Item("Codventa") = dr.Item("Codventa")
                ' Source and target names differ here: CodNumcuota fills Numcuota, and ImpMonCobro
                ' fills ImporteMonedaCobro.
                DetAplicada.Rows(HDR2 - 1).Item("Numcuota") = dr.Item("CodNumcuota")
                DetAplicada.Rows(HDR2 - 1).Item("ImporteMonedaCobro") = dr.Item("ImpMonCobro")
            End While
            ' The reader has to be closed before cmd runs the UPDATEs. A SqlConnection without
            ' multiple active result sets allows only one open reader at a time.
            dr.Close()

            Dim i As Integer
            Dim CodAplicaDEt As Integer
            Dim Importe As Decimal
            Dim ImporteSTR As String
            If DetFactura.Rows.Count > 0 Then
                For i = 0 To DetFactura.Rows.Count - 1
                    CodAplicaDEt = DetFactura.Rows(i).Item("Codaplica")
                    Importe = DetFactura.Rows(i).Item("Importe")

                    ' Importe becomes text through the current culture and is reshaped for the SQL
                    ' literal: dots are removed and the comma turns into the decimal point. Under
                    ' a comma-decimal culture, 1234.5 gives "1234,5" and then "1234.5".
                    ImporteSTR = Importe
                    ImporteSTR = ImporteSTR.Replace(".", "")
                    ImporteSTR = ImporteSTR.Replace(",", ".")
                    ' Rows that belong to another application are skipped, so their balances stay
                    ' as they are.
                    If CodAplicaDEt = CodAplicada Then
                        ' CodPagare 0 sends the amount back to the FACTURACOBRAR instalment keyed
                        ' by Codventa and Cuota. Any other value raises both the PAGARECUOTAS
                        ' instalment and the PAGARE total by the same amount.
                        If DetFactura.Rows(i).Item("CodPagare") = 0 Then
                            ' The amount is added, not assigned. For example, a SALDOCUOTA of 50
                            ' with an Importe of 150 becomes 200.
                            sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA+ " & ImporteSTR & " WHERE CODVENTA = " & DetFactura.Rows(i).Item("Codventa") & " AND CODNUMEROCUOTA = " & DetFactura.Rows(i).Item("Cuota") & ""
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        Else

                            'RESTAURAMOS EL SALDO DE PAGARECUOTAS CON EL IMPORTE DEL PAGO

                            sql = ""
                            sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO+ " & ImporteSTR & " WHERE CODPAGARE = " & DetFactura.Rows(i).Item("CodPagare") & " AND NUMEROCUOTA = " & DetFactura.Rows(i).Item("Cuota") & ""
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                            'ACTUALIZAR SALDOPAGARE EN PAGARE

                            sql = ""
                            sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE+ " & ImporteSTR & " WHERE CODPAGARE = " & DetFactura.Rows(i).Item("CodPagare") & ""
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()



                        End If

                    End If
                Next
            End If

            ' Eliminamos el detalle.
            sql = ""
            ' Runs after the balance updates and before the affected-invoice loop, which works
            ' only from the DetAplicada copy.
            sql = "DELETE FROM APLICACIONRECIBO WHERE CODAPLICACION = " & CodAplicada & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'DEL DETALLE DE LA FATURAS AFECTADAS

            Dim ia As Integer
            Dim CodAfectDel As Long
            Dim TipoAfec As Long
            If DetAplicada.Rows.Count > 0 Then
                For ia = 0 To DetAplicada.Rows.Count - 1

                    'codigo afectado
                    CodAfectDel = DetAplicada.Rows(ia).Item("Codafectada")
                    'tipo afectado
                    TipoAfec = DetAplicada.Rows(ia).Item("TipoAfectado")
                    'convierte el valor a string para aplicarle el replace a la cadena
                    Dim ImporteCobroSTR As String = DetAplicada.Rows(ia).Item("ImporteMonedaCobro")
                    ' Same text reshaping as ImporteSTR above, applied to the ImporteMonedaCobro
                    ' value of this snapshot row.
                    ImporteCobroSTR = ImporteCobroSTR.Replace(".", "")
                    ImporteCobroSTR = ImporteCobroSTR.Replace(",", ".")
                    ' TipoAfectado 0 means CodAfectada matches FACTURAAFECTADA.CODAFECTADA. Any
                    ' other value means it matches FACTURAAFECTADA2.CODAFECTADA2.
                    If TipoAfec = 0 Then

                        sql = ""
                        sql = "DELETE FROM FACTURAAFECTADA WHERE CODAFECTADA = " & CodAfectDel & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()


                    Else


                        sql = ""
                        sql = "DELETE FROM FACTURAAFECTADA2 WHERE CODAFECTADA2 = " & CodAfectDel & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If


                    'MODIFICAMOS EL RECIBO

                    sql = ""
                    ' Runs once per snapshot row, so several rows on one receipt add up. For
                    ' example, rows of 40 and 60 for the same CodCobranza raise SALDORECIBO by
                    ' 100. CodEmpresa limits the update to this company.
                    sql = "UPDATE COBRANZAS SET SALDORECIBO = SALDORECIBO + " & ImporteCobroSTR & " WHERE CODCOBRANZA = " & DetAplicada.Rows(ia).Item("CodCobranza") & " AND CODEMPRESA = " & CodEmpresa & ""
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next
            End If

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                ' Rolls back by the name given at BeginTransaction. If the rollback itself throws
                ' a SqlException while the transaction still has a connection, only that error is
                ' shown and False is returned. Otherwise the original exception's message is shown
                ' below.
                myTrans.Rollback("CobranzasEliminar")
            Catch sql_ex As System.Data.SqlClient.SqlException
                If Not (myTrans.Connection Is Nothing) Then
                    MsgBox("Error" & vbCrLf & sql_ex.Message)
                    Return False
                End If
            End Try

            MsgBox("Error" & vbCrLf & ex.Message)
            Return False

        Finally
            ' Runs on success and on failure, so the connection opened by BD.Abrir goes back to
            ' BD.Cerrar on every path out of the Try.
            BD.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns one table of CODCOBRANZA values for the company whose TIPCOBRO lies between the two
    ''' bounds, both bounds included.
    ''' </summary>
    Public Function DsRecorrerCodigo(empcodigo As Long, TIPOCOBRO1 As String, TIPOCOBRO2 As String) As DataSet
        cnn = New SqlConnection
        Dim BD As New BD.ABD
        cnn = BD.Abrir
        da = New SqlDataAdapter
        sql = ""

        ' Grouping on the only selected column lists each receipt code once, even when several
        ' COBRANZAS rows share it.
        sql = "SELECT CODCOBRANZA FROM COBRANZAS WHERE CODEMPRESA = " & empcodigo & " AND TIPCOBRO BETWEEN @TIPOCOBRO1 AND @TIPOCOBRO2 GROUP BY CODCOBRANZA"

        da = New SqlDataAdapter(sql, cnn)
        ' A Nothing bound is sent as an empty string, so each parameter always gets a value.
        da.SelectCommand.Parameters.AddWithValue("@TIPOCOBRO1", If(TIPOCOBRO1, ""))
        da.SelectCommand.Parameters.AddWithValue("@TIPOCOBRO2", If(TIPOCOBRO2, ""))

        ds = New DataSet
        da.Fill(ds)
        ' The connection closes right after Fill, and the DataSet keeps the rows without it.
        BD.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Collapses every COBRANZAS row of one receipt and company into a single summary row with
    ''' names looked up. The table comes back empty when nothing matches.
    ''' </summary>
    Public Function DsRecorrerDescripcion(Codigo_de_Busqueda As Long, EmpCodigo As Long) As DataSet
        cnn = New SqlConnection
        Dim BD As New BD.ABD
        cnn = BD.Abrir
        sql = " "
        ' @EMPRE is declared once so every lookup subquery filters by the same company.
        ' Per-receipt fields use MAX to pick one value, while the per-line amounts use SUM.
        ' Multiplying by COTIZACION1 gives the main-currency amount, and dividing that by
        ' COTIZACION1MR gives the receipt-currency amount. For example, IMPORTECOBRO 10 with
        ' COTIZACION1 and COTIZACION1MR both 7000 gives 70000 and 10. The net columns ending in 1
        ' subtract VUELTOMR from those converted sums.
        sql = "DECLARE @EMPRE NUMERIC(9) SET @EMPRE = " & EmpCodigo & " " &
                "SELECT max(CO.CODCOBRANZA) as CODCOBRANZA, " &
                "MAX(CO.NUMCOMPROBANTE) AS NUMCOMPROBANTE, " &
                 "SUM(CO.IMPORTECOBRO*CO.COTIZACION1) AS IMPORTECOBROMONEDAPRINCIPAL, " &
                 "MAX(CO.TOTALDESCUENTO) AS TOTALDESCUENTO,  " &
                 "MAX(CONVERT(VARCHAR(10),CO.FECHACOBRO,103)) AS FECHACOBRO, " &
                 "MAX(CO.CODSUCURSAL) AS CODSUCURSAL,MAX(CO.CODMONEDA) AS CODMONEDA, MAX(CO.CODCLIENTE) AS CODCLIENTE, " &
                 "MAX(CO.CODCOMPROBANTE) AS CODCOMPROBANTE, MAX(CO.CODFORCOBRO) AS CODFORCOBRO, " &
                 "ISNULL(MAX(CO.IMPORTERECIBO),0) AS IMPORTEMONEDARECIBO,ISNULL(MAX(CO.IMPORTERECIBO),0) AS IMPORTERECIBONETO, " &
                 "ISNULL(MAX(CO.SALDORECIBO),0) AS SALDOMONEDARECIBO, " &
                 "MAX(CO.CODCOBRADOR) AS CODCOBRADOR, MAX(CO.CODUSUARIO)AS CODUSUARIO, " &
                 "MAX(CO.CODEMPRESA) AS CODEMPRESA, SUM(CO.SALDOCOBRO) AS SALDOCOBRO, MAX(CO.TIPCOBRO) AS TIPCOBRO, " &
                 "MAX(CO.COTIZACION1) AS COTIZACION1, MAX(CO.COTIZACION2) AS COTIZACION2, MAX(CO.COTIZACION1MR) AS COTIZACION1MR, " &
                 "MAX(CO.COTIZACION2MR) AS COTIZACION2MR, MAX(CO.MONEDARECIBO) AS MONEDARECIBO, SUM(CO.SALDOCOBRO*CO.COTIZACION1) AS SALDOMONEDAPRINCIPAL, " &
                 "ISNULL(SUM(CO.SALDOCOBRO*CO.COTIZACION1/CO.COTIZACION1MR),0) AS SALDORECIBOMR, " &
                 "ISNULL(SUM(CO.IMPORTECOBRO*CO.COTIZACION1/CO.COTIZACION1MR),0) AS IMPORTEMONEDARECIBO1, " &
                 "ISNULL(MAX(CO.VUELTOMR),0) AS VUELTOMONEDARECIBO, ISNULL(MAX(CONVERT(VARCHAR(10),CO.FECHAPROCESO,103)),'') AS FECHAPROCESO, " &
                 "(ISNULL(SUM(CO.IMPORTECOBRO*CO.COTIZACION1/CO.COTIZACION1MR),0)- ISNULL(MAX(CO.VUELTOMR),0)) AS IMPORTERECIBONETO1, " &
                 "(ISNULL(SUM(CO.SALDOCOBRO*CO.COTIZACION1/CO.COTIZACION1MR),0)-ISNULL(MAX(CO.VUELTOMR),0)) AS SALDOMONEDARECIBO1, " &
                 "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE MAX(CO.MONEDARECIBO) = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDARECIBO, " &
                 "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE MAX(CO.MONEDARECIBO) = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDARECIBO, " &
                 "isnull(rtrim(cast((SELECT RTRIM(C.NUMCLIENTE) AS NUMCLIENTE FROM CLIENTES C WHERE MAX(CO.CODCLIENTE) = C.CODCLIENTE AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCLIENTE, " &
                 "isnull(rtrim(cast((SELECT RTRIM(RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE)) AS NOMBRECLIENTE FROM CLIENTES C WHERE MAX(CO.CODCLIENTE) = C.CODCLIENTE AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NOMBRECLIENTE," &
                 "isnull(rtrim(cast((SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL FROM SUCURSAL S WHERE MAX(CO.CODSUCURSAL) = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMSUCURSAL, " &
                 "isnull(rtrim(cast((SELECT RTRIM(S.DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL S WHERE MAX(CO.CODSUCURSAL) = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESSUCURSAL, " &
                 "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE MAX(CO.CODCOMPROBANTE) = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " &
                 "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE MAX(CO.CODCOMPROBANTE) = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE, " &
                 "isnull(rtrim(cast((SELECT RTRIM(COB.NUMCOBRADOR) AS NUMCOBRADOR FROM COBRADOR COB WHERE MAX(CO.CODCOBRADOR) = COB.CODCOBRADOR AND COB.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCOBRADOR, " &
                 "isnull(rtrim(cast((SELECT RTRIM(COB.DESCOBRADOR) AS DESCOBRADOR FROM COBRADOR COB WHERE MAX(CO.CODCOBRADOR) = COB.CODCOBRADOR AND COB.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOBRADOR " &
                 "FROM COBRANZAS CO WHERE CO.CODCOBRANZA = " & Codigo_de_Busqueda & " AND CO.CODEMPRESA = @EMPRE " &
                 "GROUP BY CO.CODCOBRANZA"
        da = New SqlDataAdapter
        Try
            ' Dates come back as text in style 103, day/month/year. Each looked-up name is
            ' trimmed, cast to VARCHAR(40), and replaced by '' when no matching row exists.
            da = New SqlDataAdapter(sql, cnn)

            ds = New DataSet
            da.Fill(ds)
        Finally
            ' Closes the connection even when Fill throws; the exception still reaches the caller.
            BD.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns every COBRANZAS row of the receipt without grouping. Each row has its own converted
    ''' amounts, its TIPOFORMACOBRO number and description, and codes replaced by 0 when null. The
    ''' connection comes from ser.Abrir, not BD.ABD.
    ''' </summary>
    Public Function Cobranzas_FormaCobro(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlDataReader
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "
        sql = "DECLARE @EMPRE NUMERIC(9) SET @EMPRE = " & CodEmpresa & "  " &
            "SELECT CO.CODCOBRANZA, " &
                " RTRIM(CO.NUMCOMPROBANTE) AS NUMCOMPROBANTE, " &
                 "(CO.IMPORTECOBRO*CO.COTIZACION1) AS IMPORTECOBROMONEDAPRINCIPAL, " &
                 "ISNULL(CO.TOTALDESCUENTO,0) AS TOTALDESCUENTO, " &
                 "CONVERT(VARCHAR(10),CO.FECHACOBRO,103) AS FECHACOBRO, " &
                 "CO.CODSUCURSAL,ISNULL(CO.CODMONEDA,0) AS CODMONEDA, " &
                 "ISNULL(CO.CODCLIENTE,0) AS CODCLIENTE,  " &
                 "ISNULL(IMPORTECOBRO,0) AS IMPORTECOBRO, " &
                 "ISNULL(CO.CODCOMPROBANTE,0) AS CODCOMPROBANTE, " &
                 "ISNULL(CO.CODFORCOBRO,0) AS CODFORCOBRO, " &
                  "ISNULL(CO.CODCOBRADOR,0) AS CODCOBRADOR, " &
                 "ISNULL(CO.CODUSUARIO,0)AS CODUSUARIO, " &
                 "ISNULL(CO.CODEMPRESA,0) AS CODEMPRESA, " &
                 "ISNULL(CO.SALDOCOBRO,0) AS SALDOCOBRO," &
                 "ISNULL(CO.TIPCOBRO,0) AS TIPCOBRO, " &
                 "ISNULL(CO.COTIZACION1,0) AS COTIZACION1, " &
                 "ISNULL(CO.COTIZACION2,0) AS COTIZACION2, " &
                 "ISNULL(CO.COTIZACION1MR,0) AS COTIZACION1MR, " &
                 "ISNULL(CO.COTIZACION2MR,0) AS COTIZACION2MR,ISNULL(CO.MONEDARECIBO,0) AS MONEDARECIBO, " &
                 "ISNULL(CO.SALDOCOBRO*CO.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL," &
                 "ISNULL(CO.SALDOCOBRO*CO.COTIZACION1/CO.COTIZACION1MR,0) AS SALDOMONEDARECIBO," &
                  "ISNULL(CO.IMPORTECOBRO*CO.COTIZACION1/CO.COTIZACION1MR,0) AS IMPORTEMONEDARECIBO," &
                  "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE CO.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " &
                 "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE CO.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " &
                 "isnull(rtrim(cast((SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL FROM SUCURSAL S WHERE CO.CODSUCURSAL = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMSUCURSAL, " &
                 "isnull(rtrim(cast((SELECT RTRIM(S.DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL S WHERE CO.CODSUCURSAL = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESSUCURSAL, " &
                 "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE CO.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " &
                 "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE CO.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE, " &
                 "isnull(rtrim(cast((SELECT RTRIM(COB.NUMCOBRADOR) AS NUMCOBRADOR FROM COBRADOR COB WHERE CO.CODCOBRADOR = COB.CODCOBRADOR AND COB.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCOBRADOR, " &
                 "isnull(rtrim(cast((SELECT RTRIM(COB.DESCOBRADOR) AS DESCOBRADOR FROM COBRADOR COB WHERE CO.CODCOBRADOR = COB.CODCOBRADOR AND COB.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOBRADOR, " &
                 "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDAREC FROM MONEDA M WHERE CO.MONEDARECIBO = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDAREC, " &
                 "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDAREC FROM MONEDA M WHERE CO.MONEDARECIBO = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDAREC, " &
                 " isnull(rtrim(cast((SELECT RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO FROM TIPOFORMACOBRO TF WHERE CO.CODFORCOBRO = TF.CODFORCOBRO AND TF.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFORCOBRO, " &
                 "isnull(rtrim(cast((SELECT RTRIM(TF.DESFORCOBRO) AS DESFORCOBRO FROM TIPOFORMACOBRO TF WHERE CO.CODFORCOBRO = TF.CODFORCOBRO AND TF.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFORCOBRO  " &
                 "FROM COBRANZAS CO WHERE CO.CODCOBRANZA = " & CodCobranza & " AND CO.CODEMPRESA = @EMPRE "
        ' CREO EL COMMAND
        cmd = New SqlCommand(sql, cnn)
        ' Both the reader and cnn are returned open, and the caller must close them. No
        ' CommandBehavior.CloseConnection is passed, so closing the reader alone leaves the
        ' connection open.
        dr = cmd.ExecuteReader
        Return dr
    End Function

#End Region

#Region "DETALLE DE FACTURA AFECTADA"

    ''' <summary>
    ''' Returns one row per sale and instalment among the receipt's FACTURAAFECTADA rows, with
    ''' IMPORTEDEBITO as the sum of their IMPORTE. For example, two rows for CODVENTA 10, cuota 2,
    ''' of 50 and 30 give one row with 80.
    ''' </summary>
    Public Function Cobranzas_FacturaAfectada(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlDataReader

        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "
        ' Grouping is by CODCOBRANZA, CODVENTA and CODNUMEROCUOTA, so MAX(FA.CODVENTA) and
        ' MAX(FA.CODCOBRANZA) in the subqueries equal the group's own values. That is how each
        ' lookup finds its VENTAS or COBRANZAS row. The VENTAS values are cast to VARCHAR(40), so
        ' the sale's rates and currency code arrive as text, or '' when the sale is missing.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCOBRANZA  NUMERIC(18) " _
         & "SET @EMPRE = " & CodEmpresa & " " _
         & "SET @CODCOBRANZA = " & CodCobranza & "  " _
        & "SELECT ISNULL(MAX(FA.CODAFECTADA),0) AS CODAFECTADA, " _
             & "ISNULL(MAX(FA.CODCOBRANZA),0) AS CODCOBRANZA," _
             & "ISNULL(MAX(FA.CODMONEDA),0) AS CODMONEDA, " _
             & "ISNULL(MAX(FA.CODFORCOBRO),0) AS CODFORCOBRO," _
             & "ISNULL(MAX(FA.CODNUMEROCUOTA),0) AS CODNUMEROCUOTA, " _
             & "ISNULL(MAX(FA.CODVENTA),0) AS CODVENTA,ISNULL(SUM(FA.IMPORTE),0) AS IMPORTEDEBITO," _
             & "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " _
             & "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS DESCOMPROBANTE," _
             & "isnull(rtrim(cast((SELECT V.NUMVENTA  FROM VENTAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMVENTA, " _
             & "isnull(rtrim(cast((SELECT V.COTIZACION1  FROM VENTAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS COTIZACION1DEBITO, " _
             & "isnull(rtrim(cast((SELECT V.COTIZACION2  FROM VENTAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS COTIZACION2DEBITO,"
        ' The statement continues. CODMONEDARECIBO and COTIZACIONRECIBO come from the receipt's
        ' COBRANZAS rows as text. CODAPLICACION stays numeric: it is the highest APLICACIONRECIBO
        ' code for the receipt and company, or 0 when there is none.
        sql = sql _
            & "isnull(rtrim(cast((SELECT V.CODMONEDA  FROM VENTAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS CODMONEDADEBITO," _
            & "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M, VENTAS V WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMMONEDADEB, " _
            & "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M, VENTAS V WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS DESMONEDADEB, " _
            & "isnull(rtrim(cast((SELECT MAX(CO.MONEDARECIBO) AS MONEDARECIBO FROM COBRANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS CODMONEDARECIBO," _
            & "isnull(rtrim(cast((SELECT MAX(CO.COTIZACION1MR) AS COTIZACIONRECIBO FROM COBRANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS COTIZACIONRECIBO, " _
            & "isnull(rtrim(cast((SELECT MAX(AP.CODAPLICACION) AS CODAPLICACION FROM APLICACIONRECIBO AP WHERE AP.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= AP.CODCOBRANZA GROUP BY CODCOBRANZA) AS NUMERIC(9))),0) AS CODAPLICACION " _
            & "FROM FACTURAAFECTADA FA " _
            & "WHERE FA.CODCOBRANZA  = @CODCOBRANZA AND FA.CODEMPRESA = @EMPRE " _
            & "GROUP BY CODCOBRANZA,  CODVENTA, CODNUMEROCUOTA"
        ' CREO EL COMMAND
        cmd = New SqlCommand(sql, cnn)
        ' As in Cobranzas_FormaCobro, the reader and cnn stay open until the caller closes them.
        dr = cmd.ExecuteReader
        Return dr
    End Function

#End Region

End Class
