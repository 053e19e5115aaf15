Imports System.Data.SqlClient
Imports Funcion

Partial Public Class Cobranzas2

    Function Insertar_Recibo(ByVal CodUsuario As Long, ByVal CodSucursal As Long, ByVal CodEmpresa As Long, ByVal CodComprobante As Long, _
                          ByVal NumComprobante As String, ByVal TipoCobro As String, ByVal FechaCobro As String, ByVal TotalDescuento As Decimal, _
                          ByVal CodMonedaCobro As Long, ByVal Cotizacion1MR As String, ByVal Cotizacion2MR As String, _
                          ByVal CodCliente As Long, ByVal CodCobrador As Long, ByVal detFormaCobro As DataTable, ByVal DetFactura As DataTable, _
                          ByVal DetCheque As DataTable, ByVal DetTarjeta As DataTable, ByVal DetNCredito As DataTable, _
                          ByVal DetDefinido As DataTable, ByVal canDecimalRecibo As Integer, ByVal Vuelto As String, ByVal FechaProceso As String, _
                          ByVal ImporteRecibo As String, ByVal OP As String) As Long
        cnn = New SqlConnection : cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim trn As SqlTransaction
        trn = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraCobro")
        cmd.Connection = cnn
        cmd.Transaction = trn
        Dim CodCobranza As Long = 0, CodMonedaPrin As Integer, SaldoFact As Decimal, ImpRecibo As Decimal, CotizadoUS As String
        Dim SaldoCobro As String, ImporteAfecta As Decimal, ImporteAfecta2 As Decimal, CodMonedaCheque As Long, SaldoMonedaPrinc As Decimal
        Dim CodCobroAfecta As Long, CodFormCobro As Long, CodAfectada As Long, CodDefinido As Long
        Dim CotizacionDebito As Decimal, CodModoPago As Integer, CodComp As Long, CondicionCheque As Integer
        Dim CambioG As Decimal, CambioL As Decimal, CondicionID As Long
        Dim DecimalMonPrin As Integer, CotiDiaMoneda As Decimal, CantDecimales As Integer
        Dim ImporteCob53 As Decimal, SaldoCob53 As Decimal
        Try
            ImpRecibo = ImporteRecibo
            ImporteRecibo = ImporteRecibo.Replace(".", "")
            ImporteRecibo = ImporteRecibo.Replace(",", ".")
            If TipoCobro = 0 Then SaldoCobro = ImporteRecibo Else SaldoCobro = 0
            Dim Fila As Integer = 0, AuxFila As Integer = 0, CondicionD As Integer = 0, CondicionA As Integer = 0
            If detFormaCobro.Rows.Count > 0 Then

                For i As Integer = 0 To detFormaCobro.Rows.Count - 1
                    Dim importeCobrado As String = detFormaCobro.Rows(i).Item("importe")
                    importeCobrado = importeCobrado.Replace(".", "")
                    importeCobrado = importeCobrado.Replace(",", ".")
                    CodMonedaPrin = detFormaCobro.Rows(i).Item("CodMoneda")
                    sql = "SELECT ISNULL(CODCOBRANZA,0) AS EXISTE FROM COBRANZAS WHERE CODCOBRANZA = " & CodCobranza & " AND MON_CODMONEDA = " & detFormaCobro.Rows(i).Item("CODMONEDA") & " " & _
                          "AND CODFORCOBRO = " & detFormaCobro.Rows(i).Item("CODTIPOCOBRO") & " " & _
                          "AND CODEMPRESA = " & CodEmpresa & ""
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader : Dim VerificarCobro As Integer = 0
                    Try
                        dr.Read()
                        If dr("existe") = 0 Then VerificarCobro = 0 Else VerificarCobro = 1
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                    CodFormCobro = detFormaCobro.Rows(i).Item("CodTipoCobro")

                    Dim cotizacion1 As String = detFormaCobro.Rows(i).Item("cotizacion1")
                    Dim cotizacion2 As String = detFormaCobro.Rows(i).Item("cotizacion2")
                    cotizacion1 = cotizacion1.Replace(".", "")
                    cotizacion1 = cotizacion1.Replace(",", ".")
                    cotizacion2 = cotizacion2.Replace(".", "")
                    cotizacion2 = cotizacion2.Replace(",", ".")
                    If VerificarCobro = 0 Then
                        sql = "" : sql = "DECLARE @CODIGO AS NUMERIC(18) " & vbCrLf &
                                     "SET @CODIGO = " & CodCobranza & " " & vbCrLf &
                                     "IF @CODIGO = 0 " & vbCrLf &
                                     "   BEGIN " & vbCrLf &
                                     "       SET @CODIGO = (SELECT ISNULL(MAX(CODCOBRANZA), 0) + 1 FROM COBRANZAS) " & vbCrLf &
                                     "   END " & vbCrLf &
                                     "INSERT INTO COBRANZAS(CODCOBRANZA, MON_CODMONEDA, CODFORCOBRO, CODCOMPROBANTE, NUMCOMPROBANTE, TIPCOBRO, " &
                                     "IMPORTECOBRO, SALDOCOBRO,FECHACOBRO, TOTALDESCUENTO, COTIZACION1, COTIZACION2, COTIZACION1MR, COTIZACION2MR, " &
                                     "CODCLIENTE, CODCOBRADOR, MONEDARECIBO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODMONEDA, FECGRA, VUELTOMR, " &
                                     "FECHAPROCESO, IMPORTERECIBO, SALDORECIBO,OP)" &
                                     "VALUES(@CODIGO, " & detFormaCobro.Rows(i).Item("CODMONEDA") & "," & detFormaCobro.Rows(i).Item("CODTIPOCOBRO") & ", " &
                                     " " & CodComprobante & ", @NUMCOMPROBANTE, @TIPCOBRO, " &
                                     "@IMPORTECOBRO, @IMPORTECOBRO, @FECHACOBRO, " &
                                     " @TOTALDESCUENTO, @COTIZACION1, @COTIZACION2, @COTIZACION1MR , @COTIZACION2MR , " &
                                     " " & CodCliente & ", " & CodCobrador & ", " & CodMonedaCobro & ", " & CodUsuario & ", " & CodEmpresa & ", " & CodSucursal & ", " &
                                     " " & detFormaCobro.Rows(i).Item("CODMONEDA") & ", GETDATE(), @VUELTOMR, " &
                                     "@FECHAPROCESO, @IMPORTERECIBO, @SALDORECIBO, @OP) " & vbCrLf &
                                     " SELECT @CODIGO AS CODIGO "
                        cmd.Parameters.AddWithValue("@NUMCOMPROBANTE", NumComprobante)
                        cmd.Parameters.AddWithValue("@TIPCOBRO", TipoCobro)
                        cmd.Parameters.AddWithValue("@TOTALDESCUENTO", TotalDescuento)
                        cmd.Parameters.AddWithValue("@IMPORTECOBRO", importeCobrado)
                        cmd.Parameters.AddWithValue("@FECHACOBRO", FechaCobro)
                        cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
                        cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
                        cmd.Parameters.AddWithValue("@COTIZACION1MR", Cotizacion1MR)
                        cmd.Parameters.AddWithValue("@COTIZACION2MR", Cotizacion2MR)
                        cmd.Parameters.AddWithValue("@VUELTOMR", Vuelto)
                        cmd.Parameters.AddWithValue("@FECHAPROCESO", FechaProceso)
                        cmd.Parameters.AddWithValue("@IMPORTERECIBO", ImporteRecibo)
                        cmd.Parameters.AddWithValue("@SALDORECIBO", SaldoCobro)
                        cmd.Parameters.AddWithValue("@OP", OP)
                        cmd.CommandText = sql : dr = cmd.ExecuteReader
                        If dr.HasRows Then
                            dr.Read()
                            CodCobranza = dr("CODIGO")
                            dr.Close()
                        End If
                        cmd.Parameters.Clear()
                        Dim func As String = sentfuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComprobante, CodEmpresa)
                        Dim Frm_cobro As String = sentfuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", detFormaCobro.Rows(i).Item("CODTIPOCOBRO"), CodEmpresa)
                        Dim Cliente As String = sentfuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", CodCliente, CodEmpresa)
                        Dim Cobrador As String = sentfuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", CodCobrador, CodEmpresa)
                        Dim Moneda As String = sentfuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", detFormaCobro.Rows(i).Item("CODMONEDA"), CodEmpresa)
                        dr.Close()
                    Else
                        sql = "" : sql = "UPDATE COBRANZAS SET IMPORTECOBRO = IMPORTECOBRO + @IMPORTECOBRO, SALDOCOBRO = SALDOCOBRO + @IMPORTECOBRO" &
                            " WHERE CODCOBRANZA = " & CodCobranza & " and MON_CODMONEDA = " & detFormaCobro.Rows(i).Item("CodMoneda") & " and CODFORCOBRO = " & detFormaCobro.Rows(i).Item("CodTipoCobro") & " AND CODEMPRESA = " & CodEmpresa & ""
                        cmd.Parameters.AddWithValue("@IMPORTECOBRO", importeCobrado)
                        cmd.CommandText = sql : cmd.ExecuteNonQuery() : cmd.Parameters.Clear()
                        Dim Frm_cobro As String = sentfuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", detFormaCobro.Rows(i).Item("CODTIPOCOBRO"), CodEmpresa)
                        Dim Moneda As String = sentfuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", detFormaCobro.Rows(i).Item("CODMONEDA"), CodEmpresa)
                        Dim func As String = sentfuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComprobante, CodEmpresa)
                    End If
                    DecimalMonPrin = detFormaCobro.Rows(i).Item("DecimalMonedaPrincipal")
                Next
                If DetFactura.Rows.Count > 0 Then
                    If AuxFila <> 0 Then
                        If Fila > 0 Then Fila = Fila - 1
                    End If
                    For j As Integer = 0 To DetFactura.Rows.Count - 1
                        SaldoFact = DetFactura.Rows(j).Item("impRecibo")
                        Fila = j
                        If SaldoFact > 0 Then
                            AuxFila = 0
                            CodComp = DetFactura.Rows(j).Item("CODMONEDA") : CotizacionDebito = DetFactura.Rows(j).Item("COTIZACIONDEBITO")
                            ImporteAfecta2 = DetFactura.Rows(j).Item("Importe")
                            SaldoMonedaPrinc = DetFactura.Rows(j).Item("SALDOMONEDAPRINCIPAL")
                            CodCobroAfecta = DetFactura.Rows(j).Item("CUOTA") : CotiDiaMoneda = DetFactura.Rows(j).Item("CotizacionDia")
                            CantDecimales = DetFactura.Rows(j).Item("CantidadDecimales")

                            If ImporteAfecta2 > 0 Then
                                ImporteAfecta = ImporteAfecta2
                                If ImporteAfecta > SaldoFact Then
                                    ImporteAfecta = SaldoFact : SaldoFact = 0
                                ElseIf Not (ImporteAfecta > SaldoFact) Then
                                    SaldoFact = SaldoFact - ImporteAfecta : CondicionCheque = 1
                                End If
                                CambioL = ImporteAfecta
                                If CondicionCheque = 1 Then
                                    If ImporteAfecta2 < CambioL Then CambioL = ImporteAfecta2 : ImporteAfecta = ImporteAfecta2
                                End If
                                Dim CodigoMoneda As String = DetFactura.Rows(j).Item("CodMoneda")
                                Dim saldoCandado As String = ImporteAfecta
                                Dim saldoCandado2 As String = CambioL
                                Dim cambioG2 As String = ImporteAfecta
                                Dim cambioL2 As String = CambioL
                                cambioG2 = cambioG2.Replace(".", "")
                                cambioG2 = cambioG2.Replace(",", ".")
                                cambioL2 = cambioL2.Replace(".", "")
                                cambioL2 = cambioL2.Replace(",", ".")
                                If DetFactura.Rows(j).Item("CodPagare") = 0 Then
                                    sql = "" : sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM FACTURAAFECTADA"
                                    cmd.CommandText = sql : dr = cmd.ExecuteReader
                                    Try
                                        dr.Read()
                                        CodAfectada = dr("MAXAFECTADA") + 1
                                    Catch ex As Exception
                                    Finally
                                        dr.Close()
                                        If CodAfectada = 0 Then CodAfectada = 1
                                    End Try
                                    sql = "" : sql = "INSERT INTO FACTURAAFECTADA(CODAFECTADA, CODCOBRANZA, CODVENTA, CODNUMEROCUOTA, CODMONEDA, CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) " &
                                      "VALUES(" & CodAfectada & ", " & CodCobranza & ", " & DetFactura.Rows(j).Item("Codventa") & ", " & DetFactura.Rows(j).Item("Cuota") & ", " & CodMonedaPrin & ", " & CodFormCobro & ", " & cambioG2 & ", " &
                                      "" & CodUsuario & ", " & CodEmpresa & ", Getdate())"
                                    cmd.CommandText = sql : cmd.ExecuteNonQuery()
                                    sql = "" : sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA- " & cambioL2 & " WHERE CODVENTA = " & DetFactura.Rows(j).Item("Codventa") & " AND CODNUMEROCUOTA = " & DetFactura.Rows(j).Item("Cuota") & ""
                                    cmd.CommandText = sql : cmd.ExecuteNonQuery()
                                    DetFactura.Rows(j).Item("Importe") = DetFactura.Rows(j).Item("Importe") - CambioL
                                Else
                                    sql = "" : sql = "SELECT MAX(CODAFECTADA2)AS MAXAFECTADA FROM FACTURAAFECTADA2"
                                    cmd.CommandText = sql : dr = cmd.ExecuteReader
                                    Try
                                        dr.Read()
                                        CodAfectada = dr("MAXAFECTADA") + 1
                                    Catch ex As Exception
                                    Finally
                                        dr.Close()
                                        If CodAfectada = 0 Then CodAfectada = 1
                                    End Try
                                    sql = "" : sql = "INSERT INTO FACTURAAFECTADA2(CODAFECTADA2, CODCOBRANZA, CODPAGARE, NUMEROCUOTA, CODMONEDA, CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) " &
                                      "VALUES(" & CodAfectada & ", " & CodCobranza & ", " & DetFactura.Rows(j).Item("CodPagare") & ", " & DetFactura.Rows(j).Item("Cuota") & ", " & CodMonedaPrin & ", " & CodFormCobro & ", " & cambioG2 & ", " &
                                      "" & CodUsuario & ", " & CodEmpresa & ", Getdate())"
                                    cmd.CommandText = sql : cmd.ExecuteNonQuery()
                                    sql = "" : sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO- " & cambioL2 & " WHERE CODPAGARE = " & DetFactura.Rows(j).Item("CodPagare") & " AND NUMEROCUOTA = " & DetFactura.Rows(j).Item("Cuota") & ""
                                    cmd.CommandText = sql : cmd.ExecuteNonQuery()
                                    sql = "" : sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE- " & cambioL2 & " WHERE CODPAGARE = " & DetFactura.Rows(j).Item("CodPagare") & ""
                                    cmd.CommandText = sql : cmd.ExecuteNonQuery()
                                    DetFactura.Rows(j).Item("Importe") = DetFactura.Rows(j).Item("Importe") - CambioL
                                End If

                            End If
                        Else
                            AuxFila = 1
                            Exit For
                        End If
                    Next
                End If
            End If

            If DetCheque.Rows.Count > 0 Then
                Dim EstadoCheque As Long = sentfuncion.Validar_Tabla("CODESTADO", "ESTADOCHEQUE", "NUMESTADO", "1", CodEmpresa)
                For i As Integer = 0 To DetCheque.Rows.Count - 1
                    Dim importeCobrado As String = DetCheque.Rows(i).Item("importe")
                    importeCobrado = importeCobrado.Replace(".", "")
                    importeCobrado = importeCobrado.Replace(",", ".")
                    Dim cotizacion1 As String = DetCheque.Rows(i).Item("cotizacion1")
                    Dim cotizacion2 As String = DetCheque.Rows(i).Item("cotizacion2")
                    If sentfuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", CLng(DetCheque.Rows(i).Item("codTipoFP")), CodEmpresa) = "D" And DetCheque.Rows(i).Item("numerocheque") = "" Then
                        sql = "" : sql = "DECLARE @CODIGO AS NUMERIC(18) ,@CONDICION INTEGER, @NUMEROCOMPROBANTE VARCHAR(20) " &
                              "  SET @CONDICION = 10 " & vbCrLf &
                              " SET @CODIGO = (SELECT ISNULL(MAX(ULTIMO), 0) + 1 FROM DETPC WHERE IP = '999' AND CODEMPRESA = " & CodEmpresa & " " &
                              " AND CODSUCURSAL = (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '001') " &
                              " AND CODCOMPROBANTE =  (SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'CD') )" &
                                     "WHILE @CONDICION = 10 " & vbCrLf &
                                     "	BEGIN " & vbCrLf &
                                     "		IF NOT EXISTS( SELECT 1 FROM CHEQUERECIBIDO c WHERE c.NUMCHEQUE = CONVERT(VARCHAR(10),@CODIGO) AND c.CODBANCO = " & CLng(DetCheque.Rows(i).Item("codbanco")) & " )  " & vbCrLf &
                                     "			BEGIN " & vbCrLf &
                                     "				SET @NUMEROCOMPROBANTE = CONVERT(VARCHAR(10),@CODIGO) " & vbCrLf &
                                     "				SET @CONDICION = 20 " & vbCrLf &
                                     "			END " & vbCrLf &
                                     "		ELSE " & vbCrLf &
                                     "			BEGIN " & vbCrLf &
                                     "				SET @CODIGO = @CODIGO + 1 " & vbCrLf &
                                     "			END " & vbCrLf &
                                     "	END " & vbCrLf &
                              "INSERT INTO CHEQUERECIBIDO(CODCOBRANZA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, COB_CODMONEDA, CODFORCOBRO, NUMCHEQUE, CODMONEDA, CODBANCO, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, LIBRADOR, FECGRA) " &
                                                     "VALUES (" & CodCobranza & "," & CodSucursal & "," & EstadoCheque & ", '" & CodUsuario & "'," & CodEmpresa & ", " & DetCheque.Rows(i).Item("codmoneda") & ", " & DetCheque.Rows(i).Item("codTipoFP") & ", " &
                                                     " @NUMEROCOMPROBANTE, " & DetCheque.Rows(i).Item("codmoneda") & ", " & DetCheque.Rows(i).Item("codbanco") & ", " &
                                                     "@FECHAVCTO, @IMPORTE, " &
                                                     "@COTIZACION1, " &
                                                     "@COTIZACION2, " &
                                                     "@LIBRADOR, " &
                                                     " Getdate() )" & " UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " &
                                     " WHERE IP = '999' AND CODEMPRESA = " & CodEmpresa & " " &
                                     " AND CODSUCURSAL = (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '001') " &
                                     " AND CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'CD') "
                        cmd.Parameters.AddWithValue("@FECHAVCTO", DetCheque.Rows(i).Item("Vencimiento").ToString)
                        cmd.Parameters.AddWithValue("@IMPORTE", importeCobrado)
                        cmd.Parameters.AddWithValue("@COTIZACION1", Cadenas.Reemplazar(cotizacion1, ",", "."))
                        cmd.Parameters.AddWithValue("@COTIZACION2", Cadenas.Reemplazar(cotizacion2, ",", "."))
                        cmd.Parameters.AddWithValue("@LIBRADOR", DetCheque.Rows(i).Item("librador").ToString)
                        cmd.CommandText = sql : cmd.ExecuteNonQuery() : cmd.Parameters.Clear()
                    Else
                        sql = "" : sql = "INSERT INTO CHEQUERECIBIDO(CODCOBRANZA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, COB_CODMONEDA, CODFORCOBRO, NUMCHEQUE, CODMONEDA, CODBANCO, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, LIBRADOR, FECGRA) " &
                                     "VALUES (" & CodCobranza & "," & CodSucursal & "," & EstadoCheque & ", '" & CodUsuario & "'," & CodEmpresa & ", " & DetCheque.Rows(i).Item("codmoneda") & ", " & DetCheque.Rows(i).Item("codTipoFP") & ", " &
                                     "@NUMCHEQUE, " & DetCheque.Rows(i).Item("codmoneda") & ", " & DetCheque.Rows(i).Item("codbanco") & ", " &
                                     "@FECHAVCTO, @IMPORTE, " &
                                     "@COTIZACION1, " &
                                     "@COTIZACION2, " &
                                     "@LIBRADOR, " &
                                     " Getdate() )"
                        cmd.Parameters.AddWithValue("@FECHAVCTO", DetCheque.Rows(i).Item("Vencimiento").ToString)
                        cmd.Parameters.AddWithValue("@IMPORTE", importeCobrado)
                        cmd.Parameters.AddWithValue("@COTIZACION1", Cadenas.Reemplazar(cotizacion1, ",", "."))
                        cmd.Parameters.AddWithValue("@COTIZACION2", Cadenas.Reemplazar(cotizacion2, ",", "."))
                        cmd.Parameters.AddWithValue("@NUMCHEQUE", DetCheque.Rows(i).Item("numerocheque").ToString)
                        cmd.Parameters.AddWithValue("@LIBRADOR", DetCheque.Rows(i).Item("librador").ToString)
                        cmd.CommandText = sql : cmd.ExecuteNonQuery() : cmd.Parameters.Clear()
                    End If
                Next
            End If
            If DetTarjeta.Rows.Count > 0 Then
                Dim CodPedido As Long = 0
                For i As Integer = 0 To DetTarjeta.Rows.Count - 1
                    Dim importeCobrado As String = DetTarjeta.Rows(i).Item("importe")
                    importeCobrado = importeCobrado.Replace(".", "")
                    importeCobrado = importeCobrado.Replace(",", ".")
                    Dim cotizacion1 As String = DetTarjeta.Rows(i).Item("cotizacion1")
                    Dim cotizacion2 As String = DetTarjeta.Rows(i).Item("cotizacion2")
                    sql = "" : sql = "INSERT INTO TARJETA(CODCOBRANZA, ESTADO, CODMONEDA, CODFORCOBRO," &
                                     "CODTARJETA, NUMTARJETA, CODMONEDATAR, IMPORTE, COTIZACION1, COTIZACION2) " &
                                     "VALUES (" & CodCobranza & "," & CodPedido & ", " & DetTarjeta.Rows(i).Item("codmoneda") & ", " & DetTarjeta.Rows(i).Item("codTipoFP") & ", " &
                                     "" & DetTarjeta.Rows(i).Item("codTarjeta") & ", @NUMTARJETA, " & DetTarjeta.Rows(i).Item("codmoneda") & ", @IMPORTE, " &
                                     "@COTIZACION1, " &
                                     "@COTIZACION2)"
                    cmd.Parameters.AddWithValue("@NUMTARJETA", DetTarjeta.Rows(i).Item("numeroTarjeta").ToString)
                    cmd.Parameters.AddWithValue("@IMPORTE", importeCobrado)
                    cmd.Parameters.AddWithValue("@COTIZACION1", Cadenas.Reemplazar(cotizacion1, ",", "."))
                    cmd.Parameters.AddWithValue("@COTIZACION2", Cadenas.Reemplazar(cotizacion2, ",", "."))
                    cmd.CommandText = sql : cmd.ExecuteNonQuery() : cmd.Parameters.Clear()
                Next
            End If
            If DetNCredito.Rows.Count > 0 Then
                Dim CodPedido As Long = 0
                For i As Integer = 0 To DetNCredito.Rows.Count - 1
                    Dim importeCobrado As String = DetNCredito.Rows(i).Item("importe")
                    importeCobrado = importeCobrado.Replace(".", "")
                    importeCobrado = importeCobrado.Replace(",", ".")
                    Dim cotizacion1 As String = DetNCredito.Rows(i).Item("cotizacion1")
                    Dim cotizacion2 As String = DetNCredito.Rows(i).Item("cotizacion2")
                    sql = "" : sql = "INSERT INTO NOTACREDITO(CODCOBRANZA, ESTADO, CODMONEDA, CODFORCOBRO," &
                                     "CODCOMPROBANTE, NUMNOTACREDITO, CODMONEDANC, IMPORTE, COTIZACION1, COTIZACION2) " &
                                     "VALUES (" & CodCobranza & "," & CodPedido & ", " & DetNCredito.Rows(i).Item("codmoneda") & ", " & DetNCredito.Rows(i).Item("codTipoFP") & ", " &
                                     "" & DetNCredito.Rows(i).Item("codTipCom") & ", @NROCREDITO, " & DetNCredito.Rows(i).Item("codmoneda") & ", @IMPORTE, " &
                                     "@COTIZACION1, " &
                                     "@COTIZACION2)"
                    cmd.Parameters.AddWithValue("@NROCREDITO", DetNCredito.Rows(i).Item("NroCredito").ToString)
                    cmd.Parameters.AddWithValue("@IMPORTE", importeCobrado)
                    cmd.Parameters.AddWithValue("@COTIZACION1", Cadenas.Reemplazar(cotizacion1, ",", "."))
                    cmd.Parameters.AddWithValue("@COTIZACION2", Cadenas.Reemplazar(cotizacion2, ",", "."))
                    cmd.CommandText = sql : cmd.ExecuteNonQuery() : cmd.Parameters.Clear()
                Next
            End If
            If DetDefinido.Rows.Count > 0 Then
                For i As Integer = 0 To DetDefinido.Rows.Count - 1
                    Dim importeCobrado As String = DetDefinido.Rows(i).Item("importe")
                    importeCobrado = importeCobrado.Replace(".", "")
                    importeCobrado = importeCobrado.Replace(",", ".")
                    Dim cotizacion1 As String = DetDefinido.Rows(i).Item("cotizacion1")
                    Dim cotizacion2 As String = DetDefinido.Rows(i).Item("cotizacion2")
                    sql = "" : sql = "SELECT MAX(CODDEFINIDO)AS MAXDEFINIDO FROM DEFINIDOS"
                    cmd.CommandText = sql : dr = cmd.ExecuteReader
                    Try
                        dr.Read()
                        CodDefinido = dr("MAXDEFINIDO") + 1
                    Catch ex As Exception
                    Finally
                        dr.Close()
                        If CodDefinido = 0 Then CodDefinido = 1
                    End Try
                    sql = "" : sql = "INSERT INTO DEFINIDOS(CODDEFINIDO , CODCOBRANZA, CODMONEDA, CODFORCOBRO, DESDEFINIDO) " &
                                         "VALUES (" & CodDefinido & ", " & CodCobranza & ", " & DetDefinido.Rows(i).Item("codmoneda") & ", " & DetDefinido.Rows(i).Item("codTipoFP") & ", @DESDEFINIDO)"
                    cmd.Parameters.AddWithValue("@DESDEFINIDO", DetDefinido.Rows(i).Item("DesDefinido").ToString)
                    cmd.CommandText = sql : cmd.ExecuteNonQuery() : cmd.Parameters.Clear()
                Next
            End If
            Dim tCobro As String
            If TipoCobro = 1 Then tCobro = " Afecta a Comprobante" Else tCobro = " Recibos a Cuenta"  '--update de la tabla numero recibos
            sql = "" : sql = "UPDATE NUMERORECIBO SET ULTIMO = @ULTIMO WHERE CODCOBRADOR = " & CodCobrador & " AND CODCOMPROBANTE = " & CodComprobante
            cmd.Parameters.AddWithValue("@ULTIMO", NumComprobante)
            cmd.CommandText = sql : cmd.ExecuteNonQuery() : cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Cobranzas", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, CodEmpresa), _
            sentfuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComprobante, CodEmpresa) & " Cliente = " & _
            sentfuncion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", CodCliente, CodEmpresa) & " Tipo de Cobro = " & tCobro, NumComprobante, _
            sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMonedaCobro, CodEmpresa), Cotizacion1MR, Cotizacion2MR, FechaProceso, FechaProceso, "Vuelto = " & Vuelto, ImporteRecibo, DetFactura.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)
            trn.Commit()
            Insertar_Recibo = CodCobranza
        Catch ex As Exception
            MsgBox(ex.Message)
            Try
                trn.Rollback("GeneraCobro")
            Catch ex2 As SqlClient.SqlException
                If Not trn.Connection Is Nothing Then MsgBox("Error" & vbCrLf & ex2.Message) : Return 0
            End Try
            MsgBox("Error" & vbCrLf & ex.Message) : Return 0
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
