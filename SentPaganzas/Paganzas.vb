Imports System.Data.SqlClient
Public Class Paganzas

    Dim sentfuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim auditoria As New SentAuditoria.Auditoria
    Dim sql As String
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    Dim ser As New BD.ABD
    Dim strFecha As String

    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As DateTime
    Dim b As DateTime
    Dim dtFacAfectadas As New DataTable("DESCRIPCION")
    Dim dtCuotas As New DataTable("CUOTAS")
    Dim dtDatosFacturas As New DataTable("DATOS")

    Public Function Insertar(ByVal CodUsuario As Long, ByVal CodSucursal As Long, ByVal CodEmpresa As Long,
                             ByVal CodComprobante As Long, ByVal NumComprobante As String, ByVal TipoPago As String, ByVal FECHAPAGO As String,
                             ByVal TotalDescuento As String, ByVal CodMoneda As Long, ByVal Cotizacion1MR As String,
                             ByVal Cotizacion2MR As String, ByVal CodProveedor As Long, ByVal detFormaPago As DataTable,
                             ByVal DetFactura As DataTable, ByVal DetCheque As DataTable, ByVal canDecimalRecibo As Integer,
                             ByVal Vuelto As String) As Long
        Dim codigo As Long
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraPago")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Dim maxPaganza As Long
        maxPaganza = sentfuncion.Maximo("CODPAGANZAS", "PAGANZAS") + 1
        If maxPaganza = 0 Then
            maxPaganza = 1
        End If

        Dim p_ImporteMonFC As Decimal
        Dim p_ImporteCobradoMonFC As Decimal
        Dim p_ImporteMonTP As Decimal
        Dim p_CodMonedaTipoPago As Integer
        Dim p_CodMonedaFC As Integer
        Dim p_SaldoMonedaTC As Decimal
        Dim p_SaldoMonedaFC As Decimal
        Dim p_SaldoMonedaFC2 As Decimal
        Dim p_cotizacionDia As Decimal
        Dim p_SaldoMonedaTotalTC As Decimal
        Dim nflag As Integer
        Dim codaplicacion As Long
        Try

            Dim variable As Integer = 0
            Dim contador As Integer
            Dim contador2 As Integer
            Dim contador3 As Integer
            contador = 0
            contador2 = 0
            contador3 = 0
            If detFormaPago.Rows.Count > 0 Then
                For i As Integer = 0 To detFormaPago.Rows.Count - 1
                    Dim p_ImporteMon As String = detFormaPago.Rows(i).Item("importe")
                    sql = "select isnull(CODPAGANZAS,0) as existe from PAGANZAS where CODPAGANZAS = " & maxPaganza & " and MON_CODMONEDA = " & detFormaPago.Rows(i).Item("CodMoneda") & " and CODTIPOPAGO = " & detFormaPago.Rows(i).Item("CodTipoPago") & " AND CODEMPRESA = " & CodEmpresa & ""
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    Dim cantidad As Integer = 0
                    Try
                        dr.Read()
                        If dr("existe") = 0 Then
                            cantidad = 0
                        Else
                            cantidad = 1
                        End If
                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try

                    p_ImporteMon = p_ImporteMon.Replace(".", "")
                    p_ImporteMon = p_ImporteMon.Replace(",", ".")

                    Dim p_cotizacion1 As String = detFormaPago.Rows(i).Item("cotizacion1")
                    Dim p_cotizacion2 As String = detFormaPago.Rows(i).Item("cotizacion2")

                    p_cotizacion1 = p_cotizacion1.Replace(".", "")
                    p_cotizacion1 = p_cotizacion1.Replace(",", ".")
                    p_cotizacion2 = p_cotizacion2.Replace(".", "")
                    p_cotizacion2 = p_cotizacion2.Replace(",", ".")

                    If cantidad = 0 Then
                        sql = ""
                        sql = "INSERT INTO PAGANZAS(CODPAGANZAS, CODUSUARIO, CODEMPRESA, CODTIPOPAGO, CODPROVEEDOR, " &
                                    "MON_CODMONEDA, CODSUCURSAL, CODMONEDA, CODCOMPROBANTE, NUMCOMPROBANTE, " &
                                    " TOTALDESCUENTO, TIPPAGO, IMPORTE, SALDO, FECHAPAGO, COTIZACION1, COTIZACION2, COTIZACION1MR, COTIZACION2MR, " &
                                    " FECGRA, VUELTOMR)" &
                                    "VALUES(" & maxPaganza & ", " & CodUsuario & ", " & CodEmpresa & ", " &
                                    detFormaPago.Rows(i).Item("CodTipoPago") & ", " & CodProveedor & ", " &
                                    detFormaPago.Rows(i).Item("CODMONEDA") & ", " & " " & CodSucursal & ", " & CodMoneda & ", " & CodComprobante & ", " &
                                    "@NUMCOMPROBANTE, @TOTALDESCUENTO, @TIPPAGO, " & p_ImporteMon & ", " & p_ImporteMon _
                                    & ", @FECHAPAGO, " & "  " & p_cotizacion1 & ", " & p_cotizacion2 & ", @COTIZACION1MR, @COTIZACION2MR, " _
                                    & " GETDATE(), @VUELTOMR)"

                        cmd.CommandText = sql
                        cmd.Parameters.AddWithValue("@NUMCOMPROBANTE", If(NumComprobante, ""))
                        cmd.Parameters.AddWithValue("@TOTALDESCUENTO", If(TotalDescuento, ""))
                        cmd.Parameters.AddWithValue("@TIPPAGO", If(TipoPago, ""))
                        cmd.Parameters.AddWithValue("@FECHAPAGO", If(FECHAPAGO, ""))
                        cmd.Parameters.AddWithValue("@COTIZACION1MR", If(Cotizacion1MR, ""))
                        cmd.Parameters.AddWithValue("@COTIZACION2MR", If(Cotizacion2MR, ""))
                        cmd.Parameters.AddWithValue("@VUELTOMR", If(Vuelto, ""))
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()

                    Else
                        sql = ""
                        sql = "UPDATE PAGANZAS SET " &
                              "IMPORTE = IMPORTE + " & p_ImporteMon & ", " &
                              "SALDO = SALDO + " & p_ImporteMon & " " &
                              "WHERE CODPAGANZAS = " & maxPaganza & " and " &
                              "MON_CODMONEDA = " & detFormaPago.Rows(i).Item("CodMoneda") & " and " &
                              "CODTIPOPAGO = " & detFormaPago.Rows(i).Item("CodTipoPago") & " AND CODEMPRESA = " & CodEmpresa & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If

                    If DetFactura.Rows.Count > 0 Then
                        p_SaldoMonedaTC = detFormaPago.Rows(i).Item("importeMonedaPrincipal")
                        p_CodMonedaTipoPago = detFormaPago.Rows(i).Item("DecimalMonedaPrincipal")
                        p_ImporteMonTP = detFormaPago.Rows(i).Item("importe")
                        p_CodMonedaFC = detFormaPago.Rows(i).Item("Codmoneda")

                        If contador2 <> 0 Then
                            If contador > 0 Then
                                contador = contador - 1
                            End If
                        End If
                        For x As Integer = contador To DetFactura.Rows.Count - 1
                            contador = x
                            If p_SaldoMonedaTC > 0 Then
                                contador2 = 0
                                Dim p_CodMonedaFC2 As Long
                                Dim p_Cotizacion1FC2 As Decimal
                                Dim p_ImporteCobradoMonFC2 As Decimal
                                Dim p_Cuota As Long
                                Dim p_cotizacionHoy As Decimal
                                Dim p_CantidadDecimales As Integer

                                p_CodMonedaFC2 = DetFactura.Rows(x).Item("CODMONEDA")
                                p_Cotizacion1FC2 = DetFactura.Rows(x).Item("COTIZACIONDEBITO")
                                p_ImporteCobradoMonFC2 = DetFactura.Rows(x).Item("Importe")
                                p_SaldoMonedaFC = DetFactura.Rows(x).Item("SALDOMONEDAPRINCIPAL")
                                p_Cuota = DetFactura.Rows(x).Item("CUOTA")
                                p_cotizacionHoy = DetFactura.Rows(x).Item("CotizacionDia")
                                p_CantidadDecimales = DetFactura.Rows(x).Item("CantidadDecimales")

                                If p_ImporteCobradoMonFC2 > 0 Then
                                    If p_CodMonedaFC = p_CodMonedaFC2 Then
                                        p_ImporteMonFC = p_ImporteCobradoMonFC2

                                        If p_ImporteMonFC > p_ImporteMonTP Then
                                            p_ImporteMonFC = p_ImporteMonTP
                                            p_ImporteMonTP = 0
                                        ElseIf p_ImporteMonFC <= p_ImporteMonTP Then
                                            p_ImporteMonTP = p_ImporteMonTP - p_ImporteMonFC
                                            '' lo modifico de 0 a 1 para que trunke los regsitros correctamente con el saldo de la cuota
                                            nflag = 1

                                        End If

                                        Dim saldoMonedaFCAux As Decimal
                                        saldoMonedaFCAux = p_ImporteMonFC

                                        p_ImporteMonFC = Math.Round(saldoMonedaFCAux * p_Cotizacion1FC2, p_CantidadDecimales)
                                        If p_ImporteMonFC > p_SaldoMonedaTC Then
                                            p_ImporteMonFC = p_SaldoMonedaTC
                                            p_SaldoMonedaTC = 0
                                        ElseIf p_ImporteMonFC <= p_SaldoMonedaTC Then

                                            p_SaldoMonedaTC = p_SaldoMonedaTC - p_ImporteMonFC
                                            ' lo modifico de 0 a 1 para que trunke los regsitros correctamente con el saldo de la cuota
                                            nflag = 1

                                        End If

                                        p_SaldoMonedaTotalTC = saldoMonedaFCAux
                                        p_ImporteMonFC = saldoMonedaFCAux

                                    Else
                                        p_ImporteMonFC = p_ImporteCobradoMonFC2
                                        p_ImporteMonFC = Math.Round(p_ImporteMonFC * p_Cotizacion1FC2, p_CantidadDecimales)

                                        If p_ImporteMonFC > p_SaldoMonedaTC Then
                                            p_ImporteMonFC = p_SaldoMonedaTC
                                            p_SaldoMonedaTC = 0

                                        ElseIf p_ImporteMonFC <= p_SaldoMonedaTC Then

                                            p_SaldoMonedaTC = p_SaldoMonedaTC - p_ImporteMonFC
                                            ' lo modifico de 0 a 1 para que trunke los regsitros correctamente con el saldo de la cuota
                                            nflag = 1

                                        End If


                                        p_SaldoMonedaTotalTC = Math.Round(p_ImporteMonFC / p_Cotizacion1FC2, p_CantidadDecimales)
                                        p_ImporteMonFC = Math.Round(p_ImporteMonFC / p_Cotizacion1FC2, p_CantidadDecimales)

                                    End If
                                    ' si el pago es mayor al saldo de la cuota, es porque se paga hasta el importe
                                    ' cobrado en la cuota
                                    If nflag = 1 Then
                                        If p_ImporteCobradoMonFC2 < p_SaldoMonedaTotalTC Then
                                            p_SaldoMonedaTotalTC = p_ImporteCobradoMonFC2
                                            p_ImporteMonFC = p_ImporteCobradoMonFC2
                                        End If
                                    End If
                                    '-------------------------------------------------------------------

                                    Dim strCodMonedaTipoPago As String = detFormaPago.Rows(i).Item("CodMoneda")
                                    Dim strCodMonedaTipoPagoFC As String = DetFactura.Rows(x).Item("CodMoneda")
                                    Dim strImporteAfectadoMonFC1 As String = p_ImporteMonFC
                                    Dim strImporteAfectadoMonTC1 As String = p_SaldoMonedaTotalTC

                                    Dim strImporteAfectadoMonFC As String = p_ImporteMonFC
                                    Dim strImporteAfectadoMonTC As String = p_SaldoMonedaTotalTC
                                    strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(".", "")
                                    strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(",", ".")

                                    strImporteAfectadoMonTC = strImporteAfectadoMonTC.Replace(".", "")
                                    strImporteAfectadoMonTC = strImporteAfectadoMonTC.Replace(",", ".")

                                    sql = ""
                                    sql = "SELECT MAX(CODPAGOAFECTADA)AS MAXAFECTADA FROM FACTURAPAGOAFECTADA "
                                    cmd.CommandText = sql
                                    dr = cmd.ExecuteReader
                                    Try
                                        dr.Read()
                                        codaplicacion = dr("MAXAFECTADA") + 1
                                    Catch
                                    Finally
                                        dr.Close()
                                        If codaplicacion = 0 Then
                                            codaplicacion = 1
                                        End If
                                    End Try

                                    sql = ""
                                    sql = "INSERT INTO FACTURAPAGOAFECTADA(CODPAGOAFECTADA, CODUSUARIO, CODEMPRESA, " &
                                    "NUMEROCUOTA, CODCOMPRA, CODPAGANZAS, CODTIPOPAGO, CODMONEDA, IMPORTE, FECGRA) " &
                                    "VALUES(" & codaplicacion & ", " & CodUsuario & ", " & CodEmpresa & ", " &
                                     DetFactura.Rows(x).Item("Cuota") & ", " &
                                    DetFactura.Rows(x).Item("CodCompra") & " , " & maxPaganza & ", " & " " & detFormaPago.Rows(i).Item("CodTipoPago") & ", " &
                                    detFormaPago.Rows(i).Item("CodMoneda") & ", " &
                                    strImporteAfectadoMonFC & ", Getdate())"
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()

                                    'Actualiza Facturapagar
                                    sql = ""
                                    sql = "UPDATE FACTURAPAGAR SET " &
                                    "SALDOCUOTA = SALDOCUOTA- " & strImporteAfectadoMonTC & " WHERE " &
                                     "CODCOMPRA = " & DetFactura.Rows(x).Item("CodCompra") &
                                    " AND NUMEROCUOTA = " & DetFactura.Rows(x).Item("Cuota") & ""
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()
                                    DetFactura.Rows(x).Item("Importe") =
                                                                         DetFactura.Rows(x).Item("Importe") - p_SaldoMonedaTotalTC
                                End If
                            Else
                                contador2 = 1
                                Exit For
                            End If

                        Next
                    End If
                Next


                If DetCheque.Rows.Count > 0 Then
                    Dim codigo2 As Long = 1
                    For x3 As Integer = 0 To DetCheque.Rows.Count - 1

                        Dim p_ImporteMonCheque As String = DetCheque.Rows(x3).Item("importe")
                        p_ImporteMonCheque = p_ImporteMonCheque.Replace(".", "")
                        p_ImporteMonCheque = p_ImporteMonCheque.Replace(",", ".")
                        Dim p_cotizacion1 As String = DetCheque.Rows(x3).Item("cotizacion1")
                        Dim p_cotizacion2 As String = DetCheque.Rows(x3).Item("cotizacion2")

                        sql = ""
                        sql = "INSERT INTO CHEQUEEMITIDO(CODEMPRESA, NUMEROCHEQUE, CODUSUARIO, CODMONEDA, " &
                        " CODSUCURSAL, CODPAGANZAS, PAG_CODMONEDA, CODTIPOPAGO, CODBANCO, " &
                        " FECHAVCTO, IMPORTE, BENEFICIARIO, COTIZACION1, COTIZACION2, " &
                        " FECGRA) " &
                        " VALUES (" & CodEmpresa & ", @NUMEROCHEQUE," &
                        CodUsuario & " , " & " " & CodMoneda & ", " & CodSucursal & ", " & maxPaganza & ", " &
                        DetCheque.Rows(x3).Item("codmoneda") & " ,  " & " " & DetCheque.Rows(x3).Item("codTipoFP") & ",  " &
                        DetCheque.Rows(x3).Item("codbanco") & ", @FECHAVCTO, " & p_ImporteMonCheque & ", @BENEFICIARIO, @COTIZACION1, @COTIZACION2, " & " GETDATE() )"
                        cmd.CommandText = sql
                        cmd.Parameters.AddWithValue("@NUMEROCHEQUE", DetCheque.Rows(x3).Item("numerocheque").ToString())
                        cmd.Parameters.AddWithValue("@FECHAVCTO", DetCheque.Rows(x3).Item("Vencimiento").ToString())
                        cmd.Parameters.AddWithValue("@BENEFICIARIO", DetCheque.Rows(x3).Item("Beneficiario").ToString())
                        cmd.Parameters.AddWithValue("@COTIZACION1", If(sentfuncion2.Reemplazar(p_cotizacion1, ",", "."), ""))
                        cmd.Parameters.AddWithValue("@COTIZACION2", If(sentfuncion2.Reemplazar(p_cotizacion2, ",", "."), ""))
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                    Next
                End If

            End If

            myTrans.Commit()
            Return maxPaganza

        Catch ex As Exception
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("GeneraPago")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String, ByVal DetFactura As DataTable,
                             ByVal codSucursal As Long, ByVal codEmpresa As Long, ByVal codProveedor As Long, ByVal codComprobante As Long,
                             ByVal Num As String, ByVal Moneda As Long, ByVal Cotizacion1 As String,
                             ByVal Cotizacion2 As String, ByVal codUsuario As Long, ByVal fechaMovimiento As String, ByVal Importe As String) As Boolean

        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PAGANZASEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try

            If DetFactura.Rows.Count > 0 Then
                For i As Integer = 0 To DetFactura.Rows.Count - 1

                    Dim p_ImporteMonFC As Decimal = DetFactura.Rows(i).Item("Importe")
                    Dim p_cotizacion1hoy As Decimal = DetFactura.Rows(i).Item("CotizacionDebito")
                    Dim saldoMonedaFCAux As Decimal
                    Dim p_SaldoMonedaTotalTC As Decimal
                    saldoMonedaFCAux = DetFactura.Rows(i).Item("Importe")

                    Dim strImporteAfectadoMonFC As String = p_ImporteMonFC
                    strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(".", "")
                    strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(",", ".")

                    'Actualiza Facturapagar
                    sql = "UPDATE FACTURAPAGAR SET " &
                    "SALDOCUOTA = SALDOCUOTA+ " & strImporteAfectadoMonFC & " WHERE " &
                     "CODCOMPRA = " & DetFactura.Rows(i).Item("CodCompra") &
                    " AND NUMEROCUOTA = " & DetFactura.Rows(i).Item("Cuota") & ""
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()


                Next
            End If

            cmd.Parameters.AddWithValue("@CODPAGANZAS", valor_de_la_clave_primaria.Trim)

            '-------------VACIA EL CHEQUEEMITIDO------------
            sql = ""
            sql = "DELETE FROM CHEQUEEMITIDO WHERE CODPAGANZAS = @CODPAGANZAS"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '----------------------------------------------
            sql = ""
            sql = "DELETE FROM FACTURAPAGOAFECTADA WHERE CODPAGANZAS = @CODPAGANZAS"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '----------------------------------------------

            sql = ""
            sql = "DELETE FROM ORDENPAGOAFECTADAS WHERE CODPAGANZAS = @CODPAGANZAS"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '----------------------------------------
            sql = ""
            sql = "DELETE FROM PAGANZAS WHERE CODPAGANZAS = @CODPAGANZAS"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarMovimiento("Pagos a Proveedores",
                sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
                sentfuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                codComprobante, codEmpresa) & " Cliente = " &
                sentfuncion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR",
                codProveedor, codEmpresa),
                Num,
                sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
                Moneda, codEmpresa),
                Cotizacion1, Cotizacion2, fechaMovimiento, fechaMovimiento,
                "", Importe, CStr(DetFactura.Rows.Count), 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("PAGANZASEliminar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function
    Public Function Modificar(ByVal CodCobranza As Long, ByVal CodUsuario As Long,
                              ByVal CodSucursal As Long, ByVal CodEmpresa As Long,
                              ByVal CodComprobante As Long, ByVal NumComprobante As String,
                              ByVal TipoCobro As String, ByVal FechaCobro As String, ByVal TotalDescuento As Decimal,
                              ByVal CodMonedaCobro As Long, ByVal Cotizacion1MR As String,
                              ByVal Cotizacion2MR As String, ByVal CodCliente As Long, ByVal detFormaCobro As DataTable,
                              ByVal DetFactura As DataTable, ByVal DetCheque As DataTable, ByVal DetTarjeta As DataTable, ByVal DetNCredito As DataTable, ByVal DetDefinido As DataTable, ByVal canDecimalRecibo As Integer, ByVal Vuelto As Decimal) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraCobro")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Dim maxAplicacion As Long
        maxAplicacion = sentfuncion.Maximo("CODAPLICACION", "APLICACIONRECIBOPAGO") + 1
        If maxAplicacion = 0 Then
            maxAplicacion = 1
        End If
        Dim saldoFC As Decimal
        Dim p_ImporteMonFC As Decimal
        Dim p_CodMonedaTipoPago As Integer
        Dim p_CodMonedaFC As Integer
        Dim p_SaldoMonedaTC As Decimal
        Dim p_SaldoMonedaFC As Decimal
        Dim p_SaldoMonedaFC2 As Decimal
        Dim nflag As Integer
        Dim codaplicacion As Long

        Dim codmonpago As Long
        Dim contador As Integer
        Dim contador2 As Integer
        Dim contador3 As Integer
        Dim variable As Integer
        Try

            contador = 0
            contador2 = 0
            contador3 = 0
            variable = 0

            If detFormaCobro.Rows.Count > 0 Then
                For i As Integer = 0 To detFormaCobro.Rows.Count - 1
                    Dim p_ImporteMon As String = detFormaCobro.Rows(i).Item("importe")

                    '-----------VARIABLE QUE VA PARA EL PAGO--------------
                    p_ImporteMon = p_ImporteMon.Replace(".", "")
                    p_ImporteMon = p_ImporteMon.Replace(",", ".")

                    Dim p_cotizacion1 As Decimal = detFormaCobro.Rows(i).Item("cotizacion1")
                    Dim p_cotizacion2 As Decimal = detFormaCobro.Rows(i).Item("cotizacion2")

                    Dim p_cotizacion1hoy As String = detFormaCobro.Rows(i).Item("cotizacion1hoy")
                    Dim p_cotizacion2hoy As String = detFormaCobro.Rows(i).Item("cotizacion2hoy")
                    Dim p_cotizacion1recibohoy As String = detFormaCobro.Rows(i).Item("cotizacion1recibohoy")
                    Dim p_cotizacion2recibohoy As String = detFormaCobro.Rows(i).Item("cotizacion2recibohoy")
                    Dim p_CantidadDecimales As Integer = detFormaCobro.Rows(i).Item("CantidadDecimales")

                    p_cotizacion1hoy = p_cotizacion1hoy.Replace(".", "")
                    p_cotizacion1hoy = p_cotizacion1hoy.Replace(",", ".")
                    p_cotizacion2hoy = p_cotizacion2hoy.Replace(".", "")
                    p_cotizacion2hoy = p_cotizacion2hoy.Replace(",", ".")

                    p_cotizacion1recibohoy = p_cotizacion1recibohoy.Replace(".", "")
                    p_cotizacion1recibohoy = p_cotizacion1recibohoy.Replace(",", ".")
                    p_cotizacion2recibohoy = p_cotizacion2recibohoy.Replace(".", "")
                    p_cotizacion2recibohoy = p_cotizacion2recibohoy.Replace(",", ".")

                    sql = ""

                    If DetFactura.Rows.Count > 0 Then

                        ''---------------------DISMINUYE EL SALDO--------------------------
                        p_SaldoMonedaTC = detFormaCobro.Rows(i).Item("SaldoFC")

                        p_CodMonedaTipoPago = detFormaCobro.Rows(i).Item("DecimalMonedaPrincipal")

                        If contador2 <> 0 Then
                            If contador > 0 Then
                                contador = contador - 1
                            End If

                        End If

                        If contador = DetFactura.Rows.Count Then
                            Exit For
                        End If
                        For x As Integer = contador To DetFactura.Rows.Count - 1
                            contador = x ''CantidadCobrada

                            ''------------------DISMINUYE LA CUOTA----------------------------

                            If p_SaldoMonedaTC > 0 Then

                                contador2 = 0
                                Dim p_CodMonedaFC2 As Long
                                Dim p_Cotizacion1FC2 As Decimal
                                Dim p_ImporteCobradoMonFC2 As Decimal
                                Dim p_Cuota As Long
                                Dim p_cotizacionHoy As Decimal
                                Dim p_CantidadDecimalesFC As Integer
                                Dim saldoMonedaFCAux As Decimal
                                Dim p_SaldoMonedaTotalTC As Decimal

                                p_CodMonedaFC2 = DetFactura.Rows(x).Item("CODMONEDA")
                                p_Cotizacion1FC2 = DetFactura.Rows(x).Item("COTIZACIONDEBITO")
                                p_ImporteCobradoMonFC2 = DetFactura.Rows(x).Item("Importe")
                                p_SaldoMonedaFC = DetFactura.Rows(x).Item("SALDOMONEDAPRINCIPAL")
                                p_Cuota = DetFactura.Rows(x).Item("CUOTA")
                                p_cotizacionHoy = DetFactura.Rows(x).Item("CotizacionDia")
                                p_CantidadDecimalesFC = DetFactura.Rows(x).Item("CantidadDecimales")


                                If p_ImporteCobradoMonFC2 > 0 Then

                                    p_ImporteMonFC = p_ImporteCobradoMonFC2
                                    p_ImporteMonFC = Math.Round(p_ImporteMonFC * p_Cotizacion1FC2, p_CantidadDecimalesFC)

                                    If p_ImporteMonFC > p_SaldoMonedaTC Then
                                        p_ImporteMonFC = p_SaldoMonedaTC
                                        p_SaldoMonedaTC = 0

                                    ElseIf p_ImporteMonFC <= p_SaldoMonedaTC Then


                                        p_SaldoMonedaTC = p_SaldoMonedaTC - p_ImporteMonFC
                                        ' lo modifico de 0 a 1 para que trunke los regsitros correctamente con el saldo de la cuota
                                        nflag = 1


                                    End If


                                    saldoMonedaFCAux = p_ImporteMonFC
                                    p_SaldoMonedaTotalTC = Math.Round(p_ImporteMonFC / p_cotizacion1, p_CantidadDecimales)
                                    p_SaldoMonedaFC2 = Math.Round(p_ImporteMonFC / p_Cotizacion1FC2, p_CantidadDecimalesFC)
                                    p_ImporteMonFC = Math.Round(p_ImporteMonFC / p_Cotizacion1FC2, p_CantidadDecimalesFC)

                                    If nflag = 1 Then
                                        If p_ImporteCobradoMonFC2 < p_SaldoMonedaFC2 Then
                                            p_SaldoMonedaFC2 = p_ImporteCobradoMonFC2
                                            p_ImporteMonFC = p_ImporteCobradoMonFC2
                                        End If
                                    End If

                                    '----------------------------------------------------------------
                                    Dim strImporteAfectadoMonFC As String = p_ImporteMonFC
                                    Dim strImporteAfectadoMonTC As String = p_SaldoMonedaFC2
                                    Dim strImporteAfectadoMonFC1 As String = p_SaldoMonedaTotalTC

                                    strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(".", "")
                                    strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(",", ".")

                                    strImporteAfectadoMonTC = strImporteAfectadoMonTC.Replace(".", "")
                                    strImporteAfectadoMonTC = strImporteAfectadoMonTC.Replace(",", ".")

                                    strImporteAfectadoMonFC1 = strImporteAfectadoMonFC1.Replace(".", "")
                                    strImporteAfectadoMonFC1 = strImporteAfectadoMonFC1.Replace(",", ".")

                                    sql = ""
                                    sql = "UPDATE PAGANZAS SET " &
                                        "SALDO = SALDO - " & strImporteAfectadoMonFC1 & " WHERE " &
                                         "CODPAGANZAS = " & CodCobranza & " and " &
                                        "MON_CODMONEDA = " & detFormaCobro.Rows(i).Item("CodMoneda") & " and " &
                                        "CODTIPOPAGO = " & detFormaCobro.Rows(i).Item("CodTipoCobro") & " AND CODEMPRESA = " & CodEmpresa & ""
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()

                                    sql = ""
                                    sql = "SELECT MAX(CODPAGOAFECTADA)AS MAXAFECTADA FROM FACTURAPAGOAFECTADA"
                                    cmd.CommandText = sql
                                    dr = cmd.ExecuteReader
                                    Try
                                        dr.Read()
                                        codaplicacion = dr("MAXAFECTADA") + 1
                                    Catch
                                    Finally
                                        dr.Close()
                                        If codaplicacion = 0 Then
                                            codaplicacion = 1
                                        End If
                                    End Try

                                    sql = ""
                                    sql = "INSERT INTO FACTURAPAGOAFECTADA(CODPAGOAFECTADA, CODPAGANZAS, " &
                                    "CODCOMPRA, NUMEROCUOTA, CODMONEDA, CODTIPOPAGO, " &
                                    "IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) " &
                                    "VALUES(" & codaplicacion & ", " & CodCobranza & ", " &
                                    DetFactura.Rows(x).Item("Codventa") & ", " &
                                    DetFactura.Rows(x).Item("Cuota") & ", " & detFormaCobro.Rows(i).Item("CodMoneda") & ", " _
                                     & "" & detFormaCobro.Rows(i).Item("CodTipoCobro") & ", " & strImporteAfectadoMonFC & ", " &
                                    CodUsuario & ", " & CodEmpresa & ", Getdate())"
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()

                                    sql = ""
                                    'Actualiza Facturapagar

                                    sql = "UPDATE FACTURAPAGAR SET " &
                                    "SALDOCUOTA = SALDOCUOTA- " & strImporteAfectadoMonTC & " WHERE " &
                                     "CODCOMPRA = " & DetFactura.Rows(x).Item("Codventa") &
                                    " AND NUMEROCUOTA = " & DetFactura.Rows(x).Item("Cuota") & ""
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()

                                    '---------------------##################----------------------------------------------------
                                    '--------------------- Inserta los datos en la aplicacionrecibopago------------------------

                                    sql = ""
                                    sql = "INSERT INTO APLICACIONRECIBOPAGO(CODAPLICACION, " &
                                    "CODPAGOAFECTADA, CODPAGANZAS, " &
                                    "CODMONEDA, CODTIPOPAGO, FECHAAPLICACION, TIPOAFECTADO, " &
                                    "COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, " &
                                    "COTIZACION1REC, COTIZACION2REC, CODCOMPRA, NUMEROCUOTA, IMPMONPAGO) " &
                                    "VALUES(" & maxAplicacion & ", " & codaplicacion & "," & CodCobranza & ", " &
                                    detFormaCobro.Rows(i).Item("CodMoneda") & ", " &
                                    detFormaCobro.Rows(i).Item("CodTipoCobro") & ", @FECHAAPLICACION, " _
                                     & DetFactura.Rows(x).Item("CodPagare") & ", " & "" & p_cotizacion1hoy _
                                     & ", " & p_cotizacion2hoy & ", " & CodUsuario & ", " & CodEmpresa & ",  " & p_cotizacion1recibohoy _
                                     & ", " & p_cotizacion2recibohoy & ", " & DetFactura.Rows(x).Item("Codventa") _
                                     & ", " & DetFactura.Rows(x).Item("Cuota") & ", " & strImporteAfectadoMonFC1 _
                                     & ")"
                                    cmd.CommandText = sql
                                    cmd.Parameters.AddWithValue("@FECHAAPLICACION", If(FechaCobro, ""))
                                    cmd.ExecuteNonQuery()
                                    cmd.Parameters.Clear()
                                    DetFactura.Rows(x).Item("Importe") = DetFactura.Rows(x).Item("Importe") - p_SaldoMonedaFC2

                                    '---------------------##################----------------------------------------------------


                                End If
                            Else
                                contador2 = 1
                                Exit For
                            End If

                        Next
                    End If


                Next


            End If


            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("GeneraCobro")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    '-----------------------------------------------------------------------------------------

    Public Function EliminarAplicacionRecibo(ByVal valor_de_la_clave_primaria As String, ByVal DetFactura As DataTable,
                              ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal CodSucursal As Long, ByVal CodComprobante As Long, ByVal NumComprobante As String,
                              ByVal TipoCobro As String, ByVal FechaCobro As String, ByVal TotalDescuento As Decimal,
                              ByVal CodMonedaCobro As Long, ByVal Cotizacion1MR As String,
                              ByVal Cotizacion2MR As String, ByVal CodCliente As Long, ByVal detFormaCobro As DataTable,
                              ByVal DetCheque As DataTable, ByVal DetTarjeta As DataTable, ByVal DetNCredito As DataTable, ByVal DetDefinido As DataTable, ByVal canDecimalRecibo As Integer, ByVal vuelto As String) As Boolean

        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PaganzasEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            Dim codcobro As Long

            'toma el codaplicacion que esta viniendo del detaplicar, para realizar la obsercaxion con la aplicacion
            codcobro = DetFactura.Rows(0).Item("CodAplicada")

            ''Haciendo un traslado de valores desde ApliacionReciboPago hacia la tabla detaplicada
            sql = ""
            sql = "select * from APLICACIONRECIBOPAGO where CODAPLICACION = " & codcobro & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim dtDetAplicada As New DataTable("DetAplicada")

            Dim dcCodAplicacion As New DataColumn("CodAplicacion", GetType(Long))
            Dim dcCodAfectada As New DataColumn("CodAfectada", GetType(Long))
            Dim dcCodcobranza As New DataColumn("Codcobranza", GetType(Long))
            Dim dcCodMoneda As New DataColumn("CodMoneda", GetType(Long))
            Dim dcCodForcobro As New DataColumn("CodForcobro", GetType(Long))
            Dim dcTipoAfectado As New DataColumn("TipoAfectado", GetType(Long))
            Dim dcCodVenta As New DataColumn("Codventa", GetType(Long))
            Dim dcNumCuota As New DataColumn("Numcuota", GetType(Long))
            Dim dcImporteMonedaCobro As New DataColumn("ImporteMonedaCobro", GetType(Decimal))

            dtDetAplicada.Columns.Add(dcCodAplicacion)
            dtDetAplicada.Columns.Add(dcCodAfectada)
            dtDetAplicada.Columns.Add(dcCodcobranza)
            dtDetAplicada.Columns.Add(dcCodMoneda)
            dtDetAplicada.Columns.Add(dcCodForcobro)
            dtDetAplicada.Columns.Add(dcTipoAfectado)
            dtDetAplicada.Columns.Add(dcCodVenta)
            dtDetAplicada.Columns.Add(dcNumCuota)
            dtDetAplicada.Columns.Add(dcImporteMonedaCobro)


            Dim A As Integer
            While dr.Read
                A = dtDetAplicada.Rows.Count + 1
                Dim drDetAplicada As DataRow = dtDetAplicada.NewRow
                dtDetAplicada.Rows.Add(drDetAplicada)

                dtDetAplicada.Rows(A - 1).Item("CodAPLICACION") = dr.Item("CODAPLICACION")
                dtDetAplicada.Rows(A - 1).Item("CodAfectada") = dr.Item("Codpagoafectada")
                dtDetAplicada.Rows(A - 1).Item("Codcobranza") = dr.Item("Codpaganzas")
                dtDetAplicada.Rows(A - 1).Item("CodMoneda") = dr.Item("CodMoneda")
                dtDetAplicada.Rows(A - 1).Item("CodforCobro") = dr.Item("Codtipopago")
                dtDetAplicada.Rows(A - 1).Item("TipoAfectado") = dr.Item("TipoAfectado")
                dtDetAplicada.Rows(A - 1).Item("Codventa") = dr.Item("Codcompra")
                dtDetAplicada.Rows(A - 1).Item("Numcuota") = dr.Item("Numerocuota")
                dtDetAplicada.Rows(A - 1).Item("ImporteMonedaCobro") = dr.Item("ImpMonPago")
            End While
            dr.Close()


            '---------------------------------------------------------------------

            ' modifica el facturapagar !!!! SALDOCUOTA
            If DetFactura.Rows.Count > 0 Then

                For i As Integer = 0 To DetFactura.Rows.Count - 1

                    Dim codAplica As Integer = DetFactura.Rows(i).Item("Codaplica")
                    Dim p_ImporteMonFC As Decimal = DetFactura.Rows(i).Item("Importe")
                    Dim p_ImporteMonFCString As String = p_ImporteMonFC

                    p_ImporteMonFCString = p_ImporteMonFCString.Replace(".", "")
                    p_ImporteMonFCString = p_ImporteMonFCString.Replace(",", ".")

                    If codAplica = codcobro Then

                        sql = "UPDATE FACTURAPAGAR SET " &
                              "SALDOCUOTA = SALDOCUOTA+ " & p_ImporteMonFCString & " WHERE " &
                               "CODCOMPRA = " & DetFactura.Rows(i).Item("Codventa") &
                              " AND NUMEROCUOTA = " & DetFactura.Rows(i).Item("Cuota") & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Next
            End If

            '--------------------------------------------------------------------------

            ' Elimina los datos de la aplicacionrecibopago------------------------

            sql = ""
            sql = "DELETE FROM APLICACIONRECIBOPAGO WHERE CODAPLICACION = " & codcobro & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            '---------------------##################----------------------------------------------------

            '---------------------Elimina Los Datos en la FacturaPagoAfectada
            If dtDetAplicada.Rows.Count > 0 Then
                Dim codafectada As Long
                Dim codTipoAfectado As Long
                Dim importeMonedaCobro As Decimal

                For I As Integer = 0 To dtDetAplicada.Rows.Count - 1

                    codafectada = dtDetAplicada.Rows(I).Item("Codafectada")
                    codTipoAfectado = dtDetAplicada.Rows(I).Item("TipoAfectado")

                    Dim strimporteMonedaCobro As String = dtDetAplicada.Rows(I).Item("ImporteMonedaCobro")
                    strimporteMonedaCobro = strimporteMonedaCobro.Replace(".", "")
                    strimporteMonedaCobro = strimporteMonedaCobro.Replace(",", ".")

                    sql = ""
                    sql = "DELETE FROM FACTURAPAGOAFECTADA WHERE CODPAGOAFECTADA = " & codafectada & ""
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    sql = ""
                    sql = "UPDATE PAGANZAS SET " &
                        "SALDORECIBO = SALDORECIBO + " & strimporteMonedaCobro & " WHERE " &
                        "CODPAGANZAS = " & dtDetAplicada.Rows(I).Item("CodCobranza") &
                        " and " & " CODEMPRESA = " & CodEmpresa & ""

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()


                Next

            End If


            '------------------------------------------------------------------------------
            auditoria.InsertarMovimiento("Aplicación de Pago Avance",
            sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, CodEmpresa),
            sentfuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
            CodComprobante, CodEmpresa) & " Proveedor = " & sentfuncion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR",
            CodCliente, CodEmpresa),
            NumComprobante,
            sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
            CodMonedaCobro, CodEmpresa),
            Cotizacion1MR, Cotizacion2MR, FechaCobro, FechaCobro,
            "", "", CStr(DetFactura.Rows.Count), 0, 0, 1, CodUsuario, CodEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("PaganzasEliminar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function
    '----------------------------------------------------------------------------------------------------------------------------------

    Public Function DsRecorrerCodigo(ByVal empcodigo As Long, ByVal TIPOPAGO1 As String, ByVal TIPOPAGO2 As String) As DataSet
        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODPAGANZAS FROM PAGANZAS WHERE CODEMPRESA = " & empcodigo & " AND TIPPAGO BETWEEN @TIPOPAGO1 AND @TIPOPAGO2 GROUP BY CODPAGANZAS"
        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@TIPOPAGO1", If(TIPOPAGO1, ""))
        da.SelectCommand.Parameters.AddWithValue("@TIPOPAGO2", If(TIPOPAGO2, ""))
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds
    End Function
    '----------------------------------------------------------------------------------------------------
    Public Function DsRecorrerDescripcion(ByVal Codigo_de_Busqueda As Long, ByVal EmpCodigo As Long) As DataSet

        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        sql = " "

        sql = "DECLARE @EMPRE NUMERIC(9) SET @EMPRE = " & EmpCodigo & "    " &
 "SELECT max(CO.CODPAGANZAS) as CODPAGANZAS, MAX(CO.NUMCOMPROBANTE) AS NUMCOMPROBANTE, SUM(CO.IMPORTE*CO.COTIZACION1) AS IMPORTEMONEDAPRINCIPAL,   " &
 "MAX(CO.TOTALDESCUENTO) AS TOTALDESCUENTO,  MAX(CONVERT(VARCHAR(10),CO.FECHAPAGO,103)) AS FECHAPAGO, MAX(CO.CODSUCURSAL) AS CODSUCURSAL,  MAX(CO.CODMONEDA) AS CODMONEDA, " &
 "MAX(CO.CODPROVEEDOR) AS CODPROVEEDOR,  ISNULL(MAX(CO.IMPORTERECIBO),0) AS IMPORTEMONEDARECIBO," &
 "ISNULL(MAX(CO.IMPORTERECIBO),0) AS IMPORTERECIBONETO, ISNULL(MAX(CO.SALDORECIBO),0) AS SALDOMONEDARECIBO,  " &
 "MAX(CO.CODCOMPROBANTE) AS CODCOMPROBANTE, MAX(CO.CODTIPOPAGO) AS CODTIPOPAGO,   " &
 "MAX(CO.CODUSUARIO)AS CODUSUARIO, MAX(CO.CODEMPRESA) AS CODEMPRESA, SUM(CO.SALDO) AS SALDO,  " &
 "MAX(CO.TIPPAGO) AS TIPPAGO, MAX(CO.COTIZACION1) AS COTIZACION1, MAX(CO.COTIZACION2) AS COTIZACION2, " &
 "MAX(CO.COTIZACION1MR) AS COTIZACION1MR, MAX(CO.COTIZACION2MR) AS COTIZACION2MR,  " &
 "MAX(CO.CODMONEDA) AS MONEDARECIBO, SUM(CO.SALDO*CO.COTIZACION1) AS SALDOMONEDAPRINCIPAL,  " &
 "ISNULL(SUM(CO.SALDO*CO.COTIZACION1/CO.COTIZACION1MR),0) AS SALDORECIBOMR1,  " &
 "ISNULL(SUM(CO.SALDO*CO.COTIZACION1/CO.COTIZACION1MR),0) AS SALDORECIBOMR,  " &
 "ISNULL(SUM(CO.IMPORTE*CO.COTIZACION1/CO.COTIZACION1MR),0) AS IMPORTEMONEDARECIBO1,  " &
 "ISNULL(MAX(CO.VUELTOMR),0) AS VUELTOMONEDARECIBO,   " &
 "(ISNULL(SUM(CO.IMPORTE*CO.COTIZACION1/CO.COTIZACION1MR),0)- ISNULL(MAX(CO.VUELTOMR),0)) AS IMPORTERECIBONETO1,   " &
 "(ISNULL(SUM(CO.SALDO*CO.COTIZACION1/CO.COTIZACION1MR),0)-ISNULL(MAX(CO.VUELTOMR),0)) AS SALDOMONEDARECIBO1,   " &
 "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE MAX(CO.CODMONEDA) = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDARECIBO,   " &
 "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE MAX(CO.CODMONEDA) = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDARECIBO,   " &
 "isnull(rtrim(cast((SELECT RTRIM(C.NUMPROVEEDOR) AS NUMPROVEEDOR FROM PROVEEDOR C WHERE MAX(CO.CODPROVEEDOR) = C.CODPROVEEDOR AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMPROVEEDOR,   " &
 "isnull(rtrim(cast((SELECT RTRIM(RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE)) AS NOMBREPROVEEDOR FROM PROVEEDOR C WHERE MAX(CO.CODPROVEEDOR) = C.CODPROVEEDOR AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NOMBREPROVEEDOR,  " &
 "isnull(rtrim(cast((SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL FROM SUCURSAL S WHERE MAX(CO.CODSUCURSAL) = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMSUCURSAL,   " &
 "isnull(rtrim(cast((SELECT RTRIM(S.DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL S WHERE MAX(CO.CODSUCURSAL) = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESSUCURSAL,   " &
 "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE MAX(CO.CODCOMPROBANTE) = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO,   " &
 "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE MAX(CO.CODCOMPROBANTE) = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE   " &
 "FROM PAGANZAS CO   " &
 "WHERE CO.CODPAGANZAS = " & Codigo_de_Busqueda & " AND CO.CODEMPRESA = @EMPRE   " &
 "GROUP BY CO.CODPAGANZAS "
        da = New SqlDataAdapter
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)

        cnn.Close()
        ser.Cerrar(cnn)

        Return ds

    End Function


    '----------------------------------------------------------

    Public Function Paganzas_FormaPago(ByVal CODPAGANZAS As Long, ByVal CodEmpresa As Long) As SqlDataReader
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "
        sql = " DECLARE @EMPRE NUMERIC(9)  SET @EMPRE =  " & CodEmpresa & "     " &
 "SELECT CO.CODPAGANZAS,  RTRIM(CO.NUMCOMPROBANTE) AS NUMCOMPROBANTE, (CO.IMPORTE*CO.COTIZACION1) AS IMPORTEMONEDAPRINCIPAL,   ISNULL(CO.TOTALDESCUENTO,0) AS TOTALDESCUENTO, CONVERT(VARCHAR(10),CO.FECHAPAGO,103) AS FECHAPAGO, CO.CODSUCURSAL,  " &
 "ISNULL(CO.MON_CODMONEDA,0) AS CODMONEDA, ISNULL(CO.CODPROVEEDOR,0) AS CODPROVEEDOR,  " &
 "ISNULL(IMPORTE,0) AS IMPORTE,   ISNULL(CO.CODCOMPROBANTE,0) AS CODCOMPROBANTE, ISNULL(CO.CODTIPOPAGO,0) AS CODTIPOPAGO,   " &
 "ISNULL(CO.CODUSUARIO,0)AS CODUSUARIO, ISNULL(CO.CODEMPRESA,0) AS CODEMPRESA, ISNULL(CO.SALDO,0) AS SALDO,  " &
 "ISNULL(CO.TIPPAGO,0) AS TIPPAGO, ISNULL(CO.COTIZACION1,0) AS COTIZACION1, ISNULL(CO.COTIZACION2,0) AS COTIZACION2, ISNULL(CO.COTIZACION1MR,0) AS COTIZACION1MR, ISNULL(CO.COTIZACION2MR,0) AS COTIZACION2MR,  " &
 "ISNULL(CO.CODMONEDA,0) AS MONEDARECIBO, ISNULL(CO.SALDO*CO.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL,  ISNULL(CO.SALDO*CO.COTIZACION1/CO.COTIZACION1MR,0) AS SALDOMONEDARECIBO,  " &
 "ISNULL(CO.IMPORTE*CO.COTIZACION1/CO.COTIZACION1MR,0) AS IMPORTEMONEDARECIBO,  " &
 "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE CO.MON_CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA,   " &
 "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE CO.MON_CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA,   " &
 "isnull(rtrim(cast((SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL FROM SUCURSAL S WHERE CO.CODSUCURSAL = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMSUCURSAL,   " &
 "isnull(rtrim(cast((SELECT RTRIM(S.DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL S WHERE CO.CODSUCURSAL = S.CODSUCURSAL AND S.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESSUCURSAL,   " &
 "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE CO.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO,   " &
 "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE CO.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE,   " &
 "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDAREC FROM MONEDA M WHERE CO.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDAREC,   " &
 "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDAREC FROM MONEDA M WHERE CO.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDAREC,    " &
 "isnull(rtrim(cast((SELECT RTRIM(TF.NUMTIPOPAGO) AS NUMFORCOBRO FROM TIPOPAGO TF WHERE CO.CODTIPOPAGO = TF.CODTIPOPAGO AND TF.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOPAGO,   " &
 "isnull(rtrim(cast((SELECT RTRIM(TF.DESTIPOPAGO) AS DESFORCOBRO FROM TIPOPAGO TF WHERE CO.CODTIPOPAGO = TF.CODTIPOPAGO AND TF.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESTIPOPAGO    " &
 "FROM PAGANZAS CO   " &
 "WHERE CO.CODPAGANZAS =  " & CODPAGANZAS & "  AND CO.CODEMPRESA = @EMPRE  "
        cmd = New SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Return dr

    End Function


    '-----------------------------------------------------------------------------------------------------------------
    Public Function Paganzas_FacturaAfectada(ByVal CODPAGANZAS As Long, ByVal CodEmpresa As Long) As SqlDataReader
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "

        sql = " DECLARE @EMPRE NUMERIC(9), @CODPAGANZAS  NUMERIC(18)  SET @EMPRE =  " & CodEmpresa & "   SET @CODPAGANZAS =  " & CODPAGANZAS & "     " &
 "SELECT ISNULL(MAX(FA.CODPAGOAFECTADA),0) AS CODAFECTADA, ISNULL(MAX(FA.CODPAGANZAS),0) AS CODPAGANZAS,  ISNULL(MAX(FA.CODMONEDA),0) AS CODMONEDA, ISNULL(MAX(FA.CODTIPOPAGO),0) AS CODTIPOPAGO,   " &
 "ISNULL(MAX(FA.NUMEROCUOTA),0) AS NUMEROCUOTA, ISNULL(MAX(FA.CODCOMPRA),0) AS CODCOMPRA,   " &
 "ISNULL(SUM(FA.IMPORTE),0) AS IMPORTEDEBITO,   " &
 "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T, COMPRAS C WHERE C.CODCOMPROBANTE = T.CODCOMPROBANTE AND C.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= C.CODCOMPRA) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO,    " &
 "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T, COMPRAS C WHERE C.CODCOMPROBANTE = T.CODCOMPROBANTE AND C.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= C.CODCOMPRA) AS VARCHAR(40))),'') AS DESCOMPROBANTE,   " &
 "isnull(rtrim(cast((SELECT C.NUMCOMPRA  FROM COMPRAS C WHERE C.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= C.CODCOMPRA) AS VARCHAR(40))),'') AS NUMCOMPRA,    " &
 "isnull(rtrim(cast((SELECT C.COTIZACION1  FROM COMPRAS C WHERE C.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= C.CODCOMPRA) AS VARCHAR(40))),'') AS COTIZACION1DEBITO,  " &
 "isnull(rtrim(cast((SELECT C.COTIZACION2  FROM COMPRAS C WHERE C.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= C.CODCOMPRA) AS VARCHAR(40))),'') AS COTIZACION2DEBITO, " &
 "isnull(rtrim(cast((SELECT C.CODMONEDA  FROM COMPRAS C WHERE C.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= C.CODCOMPRA) AS VARCHAR(40))),'') AS CODMONEDADEBITO,   " &
 "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M, COMPRAS C WHERE C.CODMONEDA = M.CODMONEDA AND C.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= C.CODCOMPRA) AS VARCHAR(40))),'') AS NUMMONEDADEB,    " &
 "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M, COMPRAS C WHERE C.CODMONEDA = M.CODMONEDA AND C.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= C.CODCOMPRA) AS VARCHAR(40))),'') AS DESMONEDADEB,    " &
 "isnull(rtrim(cast((SELECT MAX(CO.CODMONEDA) AS MONEDARECIBO FROM PAGANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODPAGANZAS)= CO.CODPAGANZAS GROUP BY CODPAGANZAS) AS VARCHAR(40))),'') AS CODMONEDARECIBO,   " &
 "isnull(rtrim(cast((SELECT MAX(CO.COTIZACION1MR) AS COTIZACIONRECIBO FROM PAGANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODPAGANZAS)= CO.CODPAGANZAS GROUP BY CODPAGANZAS) AS VARCHAR(40))),'') AS COTIZACIONRECIBO    " &
 "FROM FACTURAPAGOAFECTADA FA    " &
 "WHERE FA.CODPAGANZAS  = @CODPAGANZAS    " &
 "GROUP BY CODPAGANZAS, CODCOMPRA, NUMEROCUOTA "

        cmd = New SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Return dr

    End Function
    '----------------------------------------------------------------------------------------------------
    Public Function DsRecorrerCodigoReten(ByVal CODPAGANZAS As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CRT.CODCOMPRARETEN, CRT.FECHA, CRT.CONCEPTO, CRT.VALORRENTA, CRT.VALORRENTA2, CRT.VALORIVA, CRT.MONTO, " &
              "CRT.BASE, CRT.IMPORTE, CRT.RESPONSABLE, CRT.RUCCI, CRT.NUMCOMPRARETEN, CR.CODMONEDA, CR.CODTIPOPAGO " &
              "FROM COBRORETENCION CRT, COBRORETEN CR WHERE CRT.CODCOMPRARETEN = CR.CODCOMPRARETEN " &
              "AND CR.CODPAGANZAS = " & CODPAGANZAS & " AND CRT.CODEMPRESA = " & empcodigo & " "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        ser.Cerrar(cnn)
        Return ds
    End Function
    '----------------------------------------------------------------------------

    Public Function DsRecorrerRetencion(ByVal codcomprareten As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CTR.CODCOMPRARETEN, CTR.CODTIPORETEN, RTRIM(TR.NUMTIPORETEN) AS NUMTIPORETEN, " &
         "RTRIM(TR.DESTIPORETEN) AS DESTIPORETEN, CTR.IMPORTE, CTR.PORCENTAJE " &
         "FROM COBROTIPORETEN CTR, TIPORETENCION TR WHERE CTR.CODEMPRESA = " & empcodigo & " " &
         "AND CTR.CODCOMPRARETEN = " & codcomprareten & " AND CTR.CODTIPORETEN = TR.CODTIPORETEN ", cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        ser.Cerrar(cnn)
        Return ds
    End Function
    '----------------------------------------------------------------------------------------------------
    Public Function DsCargarCheque(ByVal CODPAGANZAS As Long, ByVal codmoneda As Long, ByVal CODTIPOPAGO As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CH.NUMCHEQUE, CH.CODBANCO, RTRIM(BA.NUMBANCO) AS NUMBANCO, " &
            "RTRIM(BA.DESBANCO) AS DESBANCO, CH.CODMONEDA, RTRIM(MO.NUMMONEDA) AS NUMMONEDA, " &
            "RTRIM(MO.DESMONEDA) AS DESMONEDA, CH.FECHAVCTO, CH.IMPORTE, CH.COTIZACION1, CH.COTIZACION2, " &
            "CH.BENEFICIARIO, CH.CODTIPOPAGO FROM CHEQUEEMITIDO CH, BANCO BA, MONEDA MO " &
            "WHERE CH.CODEMPRESA = " & empcodigo & " AND CH.CODPAGANZAS = " & CODPAGANZAS & " " &
            "AND CH.CODBANCO = BA.CODBANCO AND CH.CODMONEDA = MO.CODMONEDA ", cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        ser.Cerrar(cnn)
        Return ds
    End Function
    '----------------------------------------------------------------------------------------------------

    Public Function Ventas_Debitos(ByVal CODCOMPRA As Long, ByVal CodigoEmpresa As Integer, Optional ByVal Cuota As String = "") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""


        sql = " Declare @empre numeric(5), @CODCOMPRA numeric(18)  " _
   & "Set @empre    =   " & CodigoEmpresa & "  set @CODCOMPRA =  " & CODCOMPRA & "  " _
   & "select  C.CODCOMPRA, C.CODPROVEEDOR, C.codmoneda, C.cotizacion1, C.cotizacion2,C.CODCOMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMCOMPRA,   " _
   & "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE C.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA,    " _
   & "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE C.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA,    " _
   & "isnull(rtrim(cast((SELECT RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR FROM PROVEEDOR P WHERE P.CODPROVEEDOR = C.CODPROVEEDOR AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMPROVEEDOR,    " _
   & "isnull(rtrim(cast((SELECT RTRIM(RTRIM(P.APELLIDO)+', '+ RTRIM(P.NOMBRE)) AS NOMBREPROVEEDOR FROM PROVEEDOR P WHERE P.CODPROVEEDOR = C.CODPROVEEDOR AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NOMBREPROVEEDOR,    " _
   & "FC.CODCOMPRA AS CODDEBITO,   FC.SALDOCUOTA AS SALDO,   FC.IMPORTECUOTA AS IMPORTE,   FC.NUMEROCUOTA AS CUOTACONSALDO,    " _
   & "isnull((SELECT MAX(FC.NUMEROCUOTA) AS CANTIDADCUOTA FROM FACTURAPAGAR FC WHERE C.CODCOMPRA = FC.CODCOMPRA AND FC.CODEMPRESA = @EMPRE),0) AS CANTIDADCUOTA     " _
   & "FROM COMPRAS C, FACTURAPAGAR FC   " _
   & "WHERE C.CODCOMPRA = @CODCOMPRA AND C.CODEMPRESA = @EMPRE AND FC.CODCOMPRA = C.CODCOMPRA " & Cuota & "  AND FC.SALDOCUOTA > 0 "

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        ser.Cerrar(cnn)
        Return ds
    End Function
    '------------------------------------------------------------------------------------
    Public Function Ventas_Debitos_Cuotas(ByVal CODCOMPRA As String, ByVal CodigoEmpresa As Integer) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        sql = " Declare @empre numeric(5)  " _
    & "Set @empre    =  " & CodigoEmpresa & "    " _
    & "select FC.CODCOMPRA, FC.NUMEROCUOTA, FC.IMPORTECUOTA, FC.SALDOCUOTA, CONVERT(VARCHAR(10),FC.FECHAVCTO,103) AS FECHAVCTO,   " _
    & "ISNULL((SELECT (V.NUMCOMPRA) AS NUMCOMPRA FROM COMPRAS V WHERE V.CODCOMPRA = FC.CODCOMPRA AND V.CODEMPRESA = @EMPRE),0)AS NUMCOMPRA,  " _
    & "ISNULL((SELECT (V.FECHACOMPRA) AS FECHACOMPRA FROM COMPRAS V WHERE V.CODCOMPRA = FC.CODCOMPRA AND V.CODEMPRESA = @EMPRE),'')AS FECHAMOV,  " _
    & "ISNULL((SELECT (V.COTIZACION1) AS COTIZACION1 FROM COMPRAS V WHERE V.CODCOMPRA = FC.CODCOMPRA AND V.CODEMPRESA = @EMPRE),1)AS COTIZACION1,  " _
    & "ISNULL((SELECT (V.COTIZACION2) AS COTIZACION1 FROM COMPRAS V WHERE V.CODCOMPRA = FC.CODCOMPRA AND V.CODEMPRESA = @EMPRE),1)AS COTIZACION2,  " _
    & "ISNULL((SELECT (V.CODMONEDA) AS CODMONEDA FROM COMPRAS V WHERE V.CODCOMPRA = FC.CODCOMPRA AND V.CODEMPRESA = @EMPRE),0)AS CODMONEDA,  " _
    & "ISNULL((SELECT (V.COTIZACION1*FC.SALDOCUOTA) AS SALDOCUOTAMONEDAPRIN FROM COMPRAS V WHERE V.CODCOMPRA = FC.CODCOMPRA AND V.CODEMPRESA = @EMPRE),1) AS  " _
    & "SALDOMONEDAPRINCIPAL   " _
    & "from FACTURAPAGAR FC   " _
    & "WHERE FC.CODEMPRESA = @EMPRE  AND ( " & CODCOMPRA & ") ORDER BY FC.CODCOMPRA "


        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        ser.Cerrar(cnn)
        Return ds
    End Function
    '----------------------------------------------------------------------------------------------------------------------


    Public Function Debitos_Proveedor(ByVal CodProveedor As Long, ByVal CodEmpresa As Long,
                                      ByVal MonedaRecibo As Long) As SqlDataReader
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "


        sql = "DECLARE @EMPRE NUMERIC(9), @CODPROVEEDOR  NUMERIC(18)  " &
            "SET @EMPRE =  " & CodEmpresa & "  " &
            "SET @CODPROVEEDOR =  " & CodProveedor & "  " _
            & "select 'D' as DEBITO, FA.CODCOMPRA, FA.IMPORTECUOTA, FA.SALDOCUOTA, C.CODMONEDA, " _
            & " C.COTIZACION1, C.COTIZACION2, C.CODPROVEEDOR, " _
            & "CONVERT(VARCHAR(10),C.FECHACOMPRA,103) AS FECHACOMPRA, CONVERT(VARCHAR(10),FA.FECHAVCTO,103) AS FECHAVCTO, CONVERT(DATETIME, FA.FECHAVCTO, 103) AS FECHA, " _
            & "FA.NUMEROCUOTA, C.NUMCOMPRA, C.CODCOMPROBANTE," _
            & "CONVERT(VARCHAR(10),C.FECHACOMPRA,103) AS FECHAEMISION, " _
            & "CONVERT(VARCHAR(10),FA.FECHAVCTO,103) AS FECHAVENCIMIENTO, " _
            & "ISNULL(FA.SALDOCUOTA*C.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL, " _
            & "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE C.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " _
            & "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE C.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " _
            & "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE C.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " _
            & "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE C.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE " _
            & " FROM FACTURAPAGAR FA, COMPRAS C " _
            & " WHERE FA.CODCOMPRA = C.CODCOMPRA " _
            & " AND FA.SALDOCUOTA <> 0 " _
            & " AND C.CODMONEDA = " & MonedaRecibo & " " _
            & " AND C.CODPROVEEDOR = @CODPROVEEDOR AND C.CODEMPRESA = @EMPRE " _
            & " ORDER BY FECHA "

        cmd = New SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Return dr

    End Function
    '------------------------------------------------------------------------------------------------------------

    Public Function ReciboAplicado_Facturas(ByVal CodPaganza As Long, ByVal CodEmpresa As Long) As SqlDataReader
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCOBRANZA  NUMERIC(18) " _
     & "SET @EMPRE = " & CodEmpresa & " " _
     & "SET @CODCOBRANZA = " & CodPaganza & "  " _
     & "SELECT ISNULL(MAX(FA.CODPAGOAFECTADA),0) AS CODAFECTADA, ISNULL(MAX(FA.CODPAGANZAS),0) AS CODCOBRANZA,ISNULL(MAX(FA.CODMONEDA),0) AS CODMONEDA, " _
     & "ISNULL(MAX(FA.CODTIPOPAGO),0) AS CODFORCOBRO, ISNULL(MAX(FA.NUMEROCUOTA),0) AS CODNUMEROCUOTA, " _
     & "ISNULL(MAX(FA.CODCOMPRA),0) AS CODVENTA, " _
     & "ISNULL(SUM(FA.IMPORTE),0) AS IMPORTEDEBITO, " _
     & "ISNULL(MAX(AP.CODAPLICACION),0) AS CODAPLICADA," _
     & "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T, COMPRAS V WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= V.CODCOMPRA) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " _
     & "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T, COMPRAS V WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= V.CODCOMPRA) AS VARCHAR(40))),'') AS DESCOMPROBANTE," _
     & "isnull(rtrim(cast((SELECT V.NUMCOMPRA  FROM COMPRAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= V.CODCOMPRA) AS VARCHAR(40))),'') AS NUMVENTA, " _
     & "isnull(rtrim(cast((SELECT V.COTIZACION1  FROM COMPRAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= V.CODCOMPRA) AS VARCHAR(40))),'') AS COTIZACION1DEBITO, " _
     & "isnull(rtrim(cast((SELECT V.COTIZACION2  FROM COMPRAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= V.CODCOMPRA) AS VARCHAR(40))),'') AS COTIZACION2DEBITO, " _
     & "isnull(rtrim(cast((SELECT V.CODMONEDA  FROM COMPRAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= V.CODCOMPRA) AS VARCHAR(40))),'') AS CODMONEDA," _
     & "isnull(rtrim(cast((SELECT V.CODMONEDA  FROM COMPRAS V WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= V.CODCOMPRA) AS VARCHAR(40))),'') AS CODMONEDADEBITO," _
     & "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M, COMPRAS V WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= V.CODCOMPRA) AS VARCHAR(40))),'') AS NUMMONEDADEB, " _
     & "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M, COMPRAS V WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE AND MAX(FA.CODCOMPRA)= V.CODCOMPRA) AS VARCHAR(40))),'') AS DESMONEDADEB, " _
     & "isnull(rtrim(cast((SELECT MAX(CO.CODMONEDA) AS MONEDARECIBO FROM PAGANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODPAGANZAS)= CO.CODPAGANZAS GROUP BY CODPAGANZAS) AS VARCHAR(40))),'') AS CODMONEDARECIBO," _
     & "isnull(rtrim(cast((SELECT MAX(CO.COTIZACION1MR) AS COTIZACIONRECIBO FROM PAGANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODPAGANZAS)= CO.CODPAGANZAS GROUP BY CODPAGANZAS) AS VARCHAR(40))),'') AS COTIZACIONRECIBO, " _
     & "isnull(rtrim(cast((SELECT MAX(AP.CODAPLICACION) AS CODAPLICACION FROM APLICACIONRECIBOPAGO AP WHERE AP.CODEMPRESA = @EMPRE AND MAX(FA.CODPAGANZAS)= AP.CODPAGANZAS GROUP BY CODPAGANZAS) AS NUMERIC(9))),0) AS CODAPLICACION" _
     & " FROM FACTURAPAGOAFECTADA FA, APLICACIONRECIBOPAGO AP WHERE FA.CODPAGOAFECTADA = AP.CODPAGOAFECTADA" _
     & " AND FA.CODPAGANZAS  = @CODCOBRANZA AND FA.CODEMPRESA = @EMPRE" _
     & " GROUP BY AP.CODAPLICACION, FA.CODCOMPRA, FA.NUMEROCUOTA "

        cmd = New SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Return dr

    End Function

    '-------------------------------------------------------------------------------------------------------------------------
    Public Function Insertar_Recibo(ByVal CodUsuario As Long, ByVal CodSucursal As Long, ByVal CodEmpresa As Long,
                                    ByVal CodComprobante As Long, ByVal NumComprobante As String, ByVal TipoPago As String, ByVal FECHAPAGO As String,
                                    ByVal TotalDescuento As String, ByVal CodMoneda As Long, ByVal Cotizacion1MR As String,
                                    ByVal Cotizacion2MR As String, ByVal CodProveedor As Long, ByVal detFormaPago As DataTable,
                                    ByVal DetFactura As DataTable, ByVal DetCheque As DataTable,
                                    ByVal canDecimalRecibo As Integer, ByVal Vuelto As String, ByVal ImporteRecibo As String) As Long

        Dim codigo As Long
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraPago")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Dim maxPaganza As Long
        maxPaganza = sentfuncion.Maximo("CODPAGANZAS", "PAGANZAS") + 1
        If maxPaganza = 0 Then
            maxPaganza = 1
        End If

        Dim p_ImporteMonFC As Decimal
        Dim p_ImporteCobradoMonFC As Decimal
        Dim p_ImporteMonTP As Decimal
        Dim p_CodMonedaTipoPago As Integer
        Dim p_SaldoMonedaFC As Decimal
        Dim p_SaldoMonedaFC2 As Decimal
        Dim p_cotizacionDia As Decimal
        Dim p_SaldoMonedaTotalTC As Decimal
        Dim nflag As Integer
        Dim codaplicacion As Long
        Dim codmon As Integer
        Dim codtipopago As Long
        Dim cantideci As Integer
        Dim ImpRecibo As Decimal
        Dim tippago As String

        Dim SaldoRForFC As Decimal
        Dim codmonFC As Long

        Try
            ImpRecibo = CDec(ImporteRecibo)

            Dim variable As Integer = 0
            Dim contador As Integer
            Dim contador2 As Integer
            Dim contador3 As Integer
            contador = 0
            contador2 = 0
            contador3 = 0

            If TipoPago = 0 Then
                tippago = ImporteRecibo
            Else
                tippago = 0
            End If

            ''----------------------------------------------------------------------------------------------------------------------------------
            If detFormaPago.Rows.Count > 0 Then

                For i As Integer = 0 To detFormaPago.Rows.Count - 1
                    Dim p_ImporteMon As String = detFormaPago.Rows(i).Item("importe")
                    codmon = detFormaPago.Rows(i).Item("CodMoneda")

                    sql = "select isnull(CODPAGANZAS,0) as existe from PAGANZAS where CODPAGANZAS = " & maxPaganza & " and MON_CODMONEDA = " & detFormaPago.Rows(i).Item("CodMoneda") & " and CODTIPOPAGO = " & detFormaPago.Rows(i).Item("CodTipoPago") & " AND CODEMPRESA = " & CodEmpresa & ""
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    Dim cantidad As Integer = 0
                    Try
                        dr.Read()
                        If dr("existe") = 0 Then
                            cantidad = 0
                        Else
                            cantidad = 1
                        End If
                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try


                    codtipopago = detFormaPago.Rows(i).Item("CodTipoPago")
                    p_ImporteMon = p_ImporteMon.Replace(".", "")
                    p_ImporteMon = p_ImporteMon.Replace(",", ".")

                    Dim p_cotizacion1 As String = detFormaPago.Rows(i).Item("cotizacion1")
                    Dim p_cotizacion2 As String = detFormaPago.Rows(i).Item("cotizacion2")

                    p_cotizacion1 = p_cotizacion1.Replace(".", "")
                    p_cotizacion1 = p_cotizacion1.Replace(",", ".")
                    p_cotizacion2 = p_cotizacion2.Replace(".", "")
                    p_cotizacion2 = p_cotizacion2.Replace(",", ".")

                    If cantidad = 0 Then
                        sql = ""
                        sql = "INSERT INTO PAGANZAS(CODPAGANZAS, CODUSUARIO, CODEMPRESA, CODTIPOPAGO, CODPROVEEDOR, " &
                            "MON_CODMONEDA, CODSUCURSAL, CODMONEDA, CODCOMPROBANTE, NUMCOMPROBANTE, " &
                            " TOTALDESCUENTO, TIPPAGO, IMPORTE, SALDO, FECHAPAGO, COTIZACION1, COTIZACION2, COTIZACION1MR, COTIZACION2MR, " &
                            " FECGRA, VUELTOMR,IMPORTERECIBO, SALDORECIBO, FECHAPROCESO)" &
                            "VALUES(" & maxPaganza & ", " & CodUsuario & ", " & CodEmpresa & ", " &
                            detFormaPago.Rows(i).Item("CodTipoPago") & ", " & CodProveedor & ", " &
                            detFormaPago.Rows(i).Item("CODMONEDA") & ", " & " " & CodSucursal & ", " & CodMoneda & ", " & CodComprobante & ", " &
                            "@NUMCOMPROBANTE, @TOTALDESCUENTO, @TIPPAGO, " & p_ImporteMon & ", " & p_ImporteMon & ", " _
                            & "@FECHAPAGO, " & "  " & p_cotizacion1 & ", " & p_cotizacion2 & ", @COTIZACION1MR, @COTIZACION2MR, " _
                            & " GETDATE(), @VUELTOMR, @IMPORTERECIBO, @SALDORECIBO, @FECHAPAGO)"
                        cmd.CommandText = sql
                        cmd.Parameters.AddWithValue("@NUMCOMPROBANTE", If(NumComprobante, ""))
                        cmd.Parameters.AddWithValue("@TOTALDESCUENTO", If(TotalDescuento, ""))
                        cmd.Parameters.AddWithValue("@TIPPAGO", If(TipoPago, ""))
                        cmd.Parameters.AddWithValue("@FECHAPAGO", If(FECHAPAGO, ""))
                        cmd.Parameters.AddWithValue("@COTIZACION1MR", If(Cotizacion1MR, ""))
                        cmd.Parameters.AddWithValue("@COTIZACION2MR", If(Cotizacion2MR, ""))
                        cmd.Parameters.AddWithValue("@VUELTOMR", If(Vuelto, ""))
                        cmd.Parameters.AddWithValue("@IMPORTERECIBO", If(ImporteRecibo, ""))
                        cmd.Parameters.AddWithValue("@SALDORECIBO", If(tippago, ""))
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                    Else
                        sql = ""
                        sql = "UPDATE PAGANZAS SET " &
                            "IMPORTE = IMPORTE + " & p_ImporteMon & ", " &
                            "SALDO = SALDO + " & p_ImporteMon & " " &
                            "WHERE CODPAGANZAS = " & maxPaganza & " and " &
                            "MON_CODMONEDA = " & detFormaPago.Rows(i).Item("CodMoneda") & " and " &
                            "CODTIPOPAGO = " & detFormaPago.Rows(i).Item("CodTipoPago") & " AND CODEMPRESA = " & CodEmpresa & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If

                    cantideci = detFormaPago.Rows(i).Item("DecimalMonedaPrincipal")

                Next

                If DetFactura.Rows.Count > 0 Then


                    If contador2 <> 0 Then
                        If contador > 0 Then
                            contador = contador - 1
                        End If

                    End If
                    For x As Integer = 0 To DetFactura.Rows.Count - 1

                        ''------------------DISMINUYE EL IMPORTERECIBO DE LA FACTURA----------------------------

                        SaldoRForFC = DetFactura.Rows(x).Item("impRecibo")
                        contador = x

                        If SaldoRForFC > 0 Then

                            contador2 = 0


                            Dim CodMonedaFC2 As Long
                            Dim Cotizacion1FC2 As Decimal
                            Dim ImporteCobradoMonFC2 As Decimal
                            Dim cuota1 As Long
                            Dim cantidadDecimales As Integer

                            CodMonedaFC2 = DetFactura.Rows(x).Item("CODMONEDA")
                            Cotizacion1FC2 = DetFactura.Rows(x).Item("COTIZACIONDEBITO")

                            ImporteCobradoMonFC2 = DetFactura.Rows(x).Item("Importe") ''Saldo que debe la FC en moneda de la columna 2
                            p_SaldoMonedaFC = DetFactura.Rows(x).Item("SALDOMONEDAPRINCIPAL") ''Saldo que debe la FC en moneda de la columna 1
                            cuota1 = DetFactura.Rows(x).Item("CUOTA")
                            p_cotizacionDia = DetFactura.Rows(x).Item("CotizacionDia")
                            cantidadDecimales = DetFactura.Rows(x).Item("CantidadDecimales")

                            If ImporteCobradoMonFC2 > 0 Then

                                p_ImporteMonFC = ImporteCobradoMonFC2

                                If p_ImporteMonFC > SaldoRForFC Then
                                    p_ImporteMonFC = SaldoRForFC
                                    SaldoRForFC = 0
                                ElseIf p_ImporteMonFC <= SaldoRForFC Then


                                    SaldoRForFC = SaldoRForFC - p_ImporteMonFC
                                    ' lo modifico de 0 a 1 para que trunke los regsitros correctamente con el saldo de la cuota
                                    nflag = 1


                                End If

                                p_SaldoMonedaTotalTC = p_ImporteMonFC

                                ' si el pago es mayor al saldo de la cuota, es porque se paga hasta el importe
                                ' cobrado en la cuota
                                If nflag = 1 Then
                                    If ImporteCobradoMonFC2 < p_SaldoMonedaTotalTC Then

                                        p_SaldoMonedaTotalTC = ImporteCobradoMonFC2
                                        p_ImporteMonFC = ImporteCobradoMonFC2
                                    End If
                                End If

                                '-------------------------------------------------------------------

                                Dim strCodMonedaTipoPagoFC As String = DetFactura.Rows(x).Item("CodMoneda")
                                Dim strImporteAfectadoMonFC1 As String = p_ImporteMonFC
                                Dim strImporteAfectadoMonTC1 As String = p_SaldoMonedaTotalTC

                                Dim strImporteAfectadoMonFC As String = p_ImporteMonFC
                                Dim strImporteAfectadoMonTC As String = p_SaldoMonedaTotalTC
                                strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(".", "")
                                strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(",", ".")

                                strImporteAfectadoMonTC = strImporteAfectadoMonTC.Replace(".", "")
                                strImporteAfectadoMonTC = strImporteAfectadoMonTC.Replace(",", ".")

                                sql = ""
                                sql = "SELECT MAX(CODPAGOAFECTADA)AS MAXAFECTADA FROM FACTURAPAGOAFECTADA "
                                cmd.CommandText = sql
                                dr = cmd.ExecuteReader
                                Try
                                    dr.Read()
                                    codaplicacion = dr("MAXAFECTADA") + 1
                                Catch
                                Finally
                                    dr.Close()
                                    If codaplicacion = 0 Then
                                        codaplicacion = 1
                                    End If
                                End Try

                                sql = ""
                                sql = "INSERT INTO FACTURAPAGOAFECTADA(CODPAGOAFECTADA, CODUSUARIO, CODEMPRESA, " &
                                "NUMEROCUOTA, CODCOMPRA, CODPAGANZAS, CODTIPOPAGO, CODMONEDA, IMPORTE, FECGRA) " &
                                "VALUES(" & codaplicacion & ", " & CodUsuario & ", " & CodEmpresa & ", " &
                                DetFactura.Rows(x).Item("Cuota") & ", " &
                                DetFactura.Rows(x).Item("CodCompra") & " , " & maxPaganza & ", " & " " & codtipopago & ", " &
                                codmon & ", " &
                                strImporteAfectadoMonFC & ", Getdate())"
                                cmd.CommandText = sql
                                cmd.ExecuteNonQuery()

                                'Actualiza Facturapagar
                                sql = ""
                                sql = "UPDATE FACTURAPAGAR SET " &
                                "SALDOCUOTA = SALDOCUOTA- " & strImporteAfectadoMonTC & " WHERE " &
                                 "CODCOMPRA = " & DetFactura.Rows(x).Item("CodCompra") &
                                " AND NUMEROCUOTA = " & DetFactura.Rows(x).Item("Cuota") & ""
                                cmd.CommandText = sql
                                cmd.ExecuteNonQuery()
                                DetFactura.Rows(x).Item("Importe") =
                                                                     DetFactura.Rows(x).Item("Importe") - p_SaldoMonedaTotalTC
                            End If


                        Else
                            contador2 = 1
                            Exit For
                        End If

                    Next

                End If

                '------------------------------------------------------------------------------------

                If DetCheque.Rows.Count > 0 Then
                    Dim codigo2 As Long = 1
                    For x3 As Integer = 0 To DetCheque.Rows.Count - 1

                        Dim p_ImporteMonCheque As String = DetCheque.Rows(x3).Item("importe")
                        p_ImporteMonCheque = p_ImporteMonCheque.Replace(".", "")
                        p_ImporteMonCheque = p_ImporteMonCheque.Replace(",", ".")
                        Dim p_cotizacion1 As String = DetCheque.Rows(x3).Item("cotizacion1")
                        Dim p_cotizacion2 As String = DetCheque.Rows(x3).Item("cotizacion2")

                        sql = ""
                        sql = "INSERT INTO CHEQUEEMITIDO(CODEMPRESA, NUMEROCHEQUE, CODUSUARIO, CODMONEDA, " &
                        " CODSUCURSAL, CODPAGANZAS, PAG_CODMONEDA, CODTIPOPAGO, CODBANCO, " &
                        " FECHAVCTO, IMPORTE, BENEFICIARIO, COTIZACION1, COTIZACION2, " &
                        " FECGRA) " &
                        " VALUES (" & CodEmpresa & ", @NUMEROCHEQUE," &
                        CodUsuario & " , " & " " & CodMoneda & ", " & CodSucursal & ", " & maxPaganza & ", " &
                        DetCheque.Rows(x3).Item("codmoneda") & " ,  " & " " & DetCheque.Rows(x3).Item("codTipoFP") & ",  " &
                        DetCheque.Rows(x3).Item("codbanco") & ", @FECHAVCTO, " & p_ImporteMonCheque & ", @BENEFICIARIO, @COTIZACION1, @COTIZACION2, " & " GETDATE() )"
                        cmd.CommandText = sql
                        cmd.Parameters.AddWithValue("@NUMEROCHEQUE", DetCheque.Rows(x3).Item("numerocheque").ToString())
                        cmd.Parameters.AddWithValue("@FECHAVCTO", DetCheque.Rows(x3).Item("Vencimiento").ToString())
                        cmd.Parameters.AddWithValue("@BENEFICIARIO", DetCheque.Rows(x3).Item("Beneficiario").ToString())
                        cmd.Parameters.AddWithValue("@COTIZACION1", If(sentfuncion2.Reemplazar(p_cotizacion1, ",", "."), ""))
                        cmd.Parameters.AddWithValue("@COTIZACION2", If(sentfuncion2.Reemplazar(p_cotizacion2, ",", "."), ""))
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                    Next
                End If

            End If

            auditoria.InsertarMovimiento("Pagos a Proveedores",
            sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, CodEmpresa),
             sentfuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
            CodComprobante, CodEmpresa) & " Proveedor = " & sentfuncion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR",
            CodProveedor, CodEmpresa) & " Tipo Recibo = " & TipoPago,
            NumComprobante,
            sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
            CodMoneda, CodEmpresa),
             Cotizacion1MR, Cotizacion2MR, FECHAPAGO, FECHAPAGO,
            "", ImporteRecibo, CStr(DetFactura.Rows.Count), 1, 0, 0, CodUsuario, CodEmpresa, cmd)

            myTrans.Commit()
            Return maxPaganza

        Catch ex As Exception
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("GeneraPago")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------

    Public Function Modificar_Recibo(ByVal CodCobranza As Long, ByVal CodUsuario As Long,
                          ByVal CodSucursal As Long, ByVal CodEmpresa As Long,
                          ByVal CodComprobante As Long, ByVal NumComprobante As String,
                          ByVal TipoCobro As String, ByVal FechaCobro As String, ByVal TotalDescuento As Decimal,
                          ByVal CodMonedaCobro As Long, ByVal Cotizacion1MR As String,
                          ByVal Cotizacion2MR As String, ByVal CodCliente As Long, ByVal detFormaCobro As DataTable,
                          ByVal DetFactura As DataTable, ByVal DetCheque As DataTable, ByVal DetTarjeta As DataTable,
                          ByVal DetNCredito As DataTable, ByVal DetDefinido As DataTable, ByVal canDecimalRecibo As Integer, ByVal vuelto As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraCobro")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Dim maxAplicacion As Long
        maxAplicacion = sentfuncion.Maximo("CODAPLICACION", "APLICACIONRECIBOPAGO") + 1
        If maxAplicacion = 0 Then
            maxAplicacion = 1
        End If
        Dim saldoFC As Decimal
        Dim p_ImporteMonFC As Decimal
        Dim p_CodMonedaTipoPago As Integer
        Dim p_CodMonedaFC As Integer
        Dim p_SaldoMonedaTC As Decimal
        Dim p_SaldoMonedaFC As Decimal
        Dim nflag As Integer
        Dim comp As Integer
        Dim codaplicacion As Long

        Dim codmonpago As Integer
        Dim tippago As Long
        Dim contadorAux As Integer
        Dim contador As Integer
        Dim contador2 As Integer
        Dim contador3 As Integer

        Dim saldofcAux As Decimal
        Dim codMonImpRecibo As Long
        Dim codMonCobro As Long
        Dim cantideci As Integer
        Dim p_cotizacion1hoy As String
        Dim p_cotizacion2hoy As String
        Dim p_cotizacion1recibohoy As String
        Dim p_cotizacion2recibohoy As String
        Dim p_CantidadDecimales As Integer


        Try

            contador = 0
            contador2 = 0
            contador3 = 0
            contadorAux = 0

            If detFormaCobro.Rows.Count > 0 Then

                For i As Integer = 0 To detFormaCobro.Rows.Count - 1
                    Dim p_ImporteMon As String = detFormaCobro.Rows(i).Item("importe")
                    codmonpago = detFormaCobro.Rows(i).Item("CodMoneda")

                    '-----------VARIABLE QUE VA PARA EL PAGO--------------
                    p_ImporteMon = p_ImporteMon.Replace(".", "")
                    p_ImporteMon = p_ImporteMon.Replace(",", ".")

                    tippago = detFormaCobro.Rows(i).Item("CodTipoCobro")

                    Dim p_cotizacion1 As Decimal = detFormaCobro.Rows(i).Item("cotizacion1")
                    Dim p_cotizacion2 As Decimal = detFormaCobro.Rows(i).Item("cotizacion2")

                    p_cotizacion1hoy = detFormaCobro.Rows(i).Item("cotizacion1hoy")
                    p_cotizacion2hoy = detFormaCobro.Rows(i).Item("cotizacion2hoy")
                    p_cotizacion1recibohoy = detFormaCobro.Rows(i).Item("cotizacion1recibohoy")
                    p_cotizacion2recibohoy = detFormaCobro.Rows(i).Item("cotizacion2recibohoy")
                    p_CantidadDecimales = detFormaCobro.Rows(i).Item("CantidadDecimales")

                    p_cotizacion1hoy = p_cotizacion1hoy.Replace(".", "")
                    p_cotizacion1hoy = p_cotizacion1hoy.Replace(",", ".")
                    p_cotizacion2hoy = p_cotizacion2hoy.Replace(".", "")
                    p_cotizacion2hoy = p_cotizacion2hoy.Replace(",", ".")

                    p_cotizacion1recibohoy = p_cotizacion1recibohoy.Replace(".", "")
                    p_cotizacion1recibohoy = p_cotizacion1recibohoy.Replace(",", ".")
                    p_cotizacion2recibohoy = p_cotizacion2recibohoy.Replace(".", "")
                    p_cotizacion2recibohoy = p_cotizacion2recibohoy.Replace(",", ".")

                    sql = ""

                    If DetFactura.Rows.Count > 0 Then

                        ''---------------------DISMINUYE EL SALDO--------------------------
                        p_SaldoMonedaTC = detFormaCobro.Rows(i).Item("SaldoFC")

                        p_CodMonedaTipoPago = detFormaCobro.Rows(i).Item("DecimalMonedaPrincipal")

                        If contador2 <> 0 Then
                            If contador > 0 Then
                                contador = contador - 1
                            End If
                        End If
                        If contador = DetFactura.Rows.Count Then
                            Exit For
                        End If

                        For x As Integer = contador To DetFactura.Rows.Count - 1
                            contador = x  ''CantidadCobrada

                            ''------------------DISMINUYE LA CUOTA----------------------------

                            If p_SaldoMonedaTC > 0 Then
                                contador2 = 0
                                Dim p_CodMonedaFC2 As Long
                                Dim p_Cotizacion1FC2 As Decimal
                                Dim p_ImporteCobradoMonFC2 As Decimal
                                Dim p_Cuota As Long
                                Dim p_cotizacionHoy As Decimal
                                Dim p_CantidadDecimalesFC As Integer
                                Dim saldoMonedaFCAux As Decimal
                                Dim p_SaldoMonedaTotalTC As Decimal


                                p_CodMonedaFC2 = DetFactura.Rows(x).Item("CODMONEDA")
                                p_Cotizacion1FC2 = DetFactura.Rows(x).Item("COTIZACIONDEBITO")
                                p_ImporteCobradoMonFC2 = DetFactura.Rows(x).Item("Importe1")
                                p_SaldoMonedaFC = DetFactura.Rows(x).Item("SALDOMONEDAPRINCIPAL")
                                p_Cuota = DetFactura.Rows(x).Item("CUOTA")
                                p_cotizacionHoy = DetFactura.Rows(x).Item("CotizacionDia")
                                p_CantidadDecimalesFC = DetFactura.Rows(x).Item("CantidadDecimales")


                                If p_ImporteCobradoMonFC2 > 0 Then

                                    p_ImporteMonFC = p_ImporteCobradoMonFC2
                                    p_ImporteMonFC = Math.Round(p_ImporteMonFC * p_Cotizacion1FC2, p_CantidadDecimalesFC)

                                    If p_ImporteMonFC > p_SaldoMonedaTC Then
                                        p_ImporteMonFC = p_SaldoMonedaTC
                                        p_SaldoMonedaTC = 0

                                    ElseIf p_ImporteMonFC <= p_SaldoMonedaTC Then


                                        p_SaldoMonedaTC = p_SaldoMonedaTC - p_ImporteMonFC
                                        ' lo modifico de 0 a 1 para que trunke los regsitros correctamente con el saldo de la cuota
                                        comp = 1

                                    End If

                                    saldoMonedaFCAux = p_ImporteMonFC
                                    p_SaldoMonedaTotalTC = Math.Round(p_ImporteMonFC / p_cotizacion1, p_CantidadDecimales)
                                    saldofcAux = Math.Round(p_ImporteMonFC / p_Cotizacion1FC2, p_CantidadDecimalesFC)
                                    p_ImporteMonFC = Math.Round(p_ImporteMonFC / p_Cotizacion1FC2, p_CantidadDecimalesFC)

                                    If comp = 1 Then
                                        If p_ImporteCobradoMonFC2 < saldofcAux Then
                                            saldofcAux = p_ImporteCobradoMonFC2
                                            p_ImporteMonFC = p_ImporteCobradoMonFC2
                                        End If
                                    End If

                                    '----------------------------------------------------------------
                                    Dim strImporteAfectadoMonFC As String = p_ImporteMonFC
                                    Dim strImporteAfectadoMonTC As String = saldofcAux
                                    Dim strImporteAfectadoMonFC1 As String = p_SaldoMonedaTotalTC

                                    strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(".", "")
                                    strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(",", ".")

                                    strImporteAfectadoMonTC = strImporteAfectadoMonTC.Replace(".", "")
                                    strImporteAfectadoMonTC = strImporteAfectadoMonTC.Replace(",", ".")

                                    strImporteAfectadoMonFC1 = strImporteAfectadoMonFC1.Replace(".", "")
                                    strImporteAfectadoMonFC1 = strImporteAfectadoMonFC1.Replace(",", ".")

                                    sql = ""
                                    sql = "UPDATE PAGANZAS SET " &
                                        "SALDO = SALDO - " & strImporteAfectadoMonFC1 & " WHERE " &
                                         "CODPAGANZAS = " & CodCobranza & " and " &
                                        "MON_CODMONEDA = " & detFormaCobro.Rows(i).Item("CodMoneda") & " and " &
                                        "CODTIPOPAGO = " & detFormaCobro.Rows(i).Item("CodTipoCobro") & " AND CODEMPRESA = " & CodEmpresa & ""
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()

                                    DetFactura.Rows(x).Item("Importe1") = DetFactura.Rows(x).Item("Importe1") - saldofcAux

                                End If
                            Else
                                contador2 = 1
                                Exit For
                            End If
                        Next
                    End If


                Next


            End If

            ' ------------------------DISMINUYE EL SCLDORECIBO Y SALDOFACTURA--------------------
            If DetFactura.Rows.Count > 0 Then

                If contador2 <> 0 Then
                    If contador > 0 Then

                        contador = contador - 1
                    End If

                End If

                For x As Integer = 0 To DetFactura.Rows.Count - 1

                    ''------------------DISMINUYE EL IMPORTERECIBO DE LA FACTURA----------------------------
                    p_SaldoMonedaTC = DetFactura.Rows(x).Item("impRecibo")
                    contador = x

                    If p_SaldoMonedaTC > 0 Then

                        contador2 = 0
                        Dim p_CodMonedaFC2 As Long
                        Dim p_Cotizacion1FC2 As Decimal
                        Dim p_ImporteCobradoMonFC2 As Decimal
                        Dim p_Cuota As Long
                        Dim p_cotizacionHoy As Decimal
                        Dim p_CantidadDecimalesFC As Integer

                        p_CodMonedaFC2 = DetFactura.Rows(x).Item("CODMONEDA")
                        p_Cotizacion1FC2 = DetFactura.Rows(x).Item("COTIZACIONDEBITO")
                        p_ImporteCobradoMonFC2 = DetFactura.Rows(x).Item("Importe")
                        p_SaldoMonedaFC = DetFactura.Rows(x).Item("SALDOMONEDAPRINCIPAL")
                        p_Cuota = DetFactura.Rows(x).Item("CUOTA")
                        p_cotizacionHoy = DetFactura.Rows(x).Item("CotizacionDia")
                        p_CantidadDecimalesFC = DetFactura.Rows(x).Item("CantidadDecimales")

                        If p_ImporteCobradoMonFC2 > 0 Then
                            p_ImporteMonFC = p_ImporteCobradoMonFC2

                            If p_ImporteMonFC > p_SaldoMonedaTC Then
                                p_ImporteMonFC = p_SaldoMonedaTC
                                p_SaldoMonedaTC = 0
                            ElseIf p_ImporteMonFC <= p_SaldoMonedaTC Then
                                p_SaldoMonedaTC = p_SaldoMonedaTC - p_ImporteMonFC
                                '' lo modifico de 0 a 1 para que trunke los regsitros correctamente con el saldo de la cuota
                                nflag = 1

                            End If

                            saldofcAux = p_ImporteMonFC

                            If nflag = 1 Then
                                If p_ImporteCobradoMonFC2 < saldofcAux Then
                                    saldofcAux = p_ImporteCobradoMonFC2
                                    p_ImporteMonFC = p_ImporteCobradoMonFC2
                                End If
                            End If

                            Dim strCodMonedaTipoPagoFC As String = DetFactura.Rows(x).Item("CodMoneda")
                            Dim strImporteAfectadoMonFC1 As String = p_ImporteMonFC
                            Dim strImporteAfectadoMonTC1 As String = saldofcAux
                            Dim strImporteAfectadoMonFC As String = p_ImporteMonFC
                            Dim strImporteAfectadoMonTC As String = saldofcAux

                            strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(".", "")
                            strImporteAfectadoMonFC = strImporteAfectadoMonFC.Replace(",", ".")

                            strImporteAfectadoMonTC = strImporteAfectadoMonTC.Replace(".", "")
                            strImporteAfectadoMonTC = strImporteAfectadoMonTC.Replace(",", ".")

                            sql = ""
                            sql = "UPDATE PAGANZAS SET " &
                            "SALDORECIBO = SALDORECIBO - " & strImporteAfectadoMonTC & " WHERE " &
                            "CODPAGANZAS = " & CodCobranza & "" _
                            & " AND CODEMPRESA = " & CodEmpresa & ""
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                            sql = ""
                            sql = "SELECT MAX(CODPAGOAFECTADA)AS MAXAFECTADA FROM FACTURAPAGOAFECTADA"
                            cmd.CommandText = sql
                            dr = cmd.ExecuteReader
                            Try
                                dr.Read()
                                codaplicacion = dr("MAXAFECTADA") + 1
                            Catch
                            Finally
                                dr.Close()
                                If codaplicacion = 0 Then
                                    codaplicacion = 1
                                End If
                            End Try

                            sql = ""
                            sql = "INSERT INTO FACTURAPAGOAFECTADA(CODPAGOAFECTADA, CODPAGANZAS, " &
                            "CODCOMPRA, NUMEROCUOTA, CODMONEDA, CODTIPOPAGO, " &
                            "IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) " &
                            "VALUES(" & codaplicacion & ", " & CodCobranza & ", " &
                            DetFactura.Rows(x).Item("Codventa") & ", " &
                            DetFactura.Rows(x).Item("Cuota") & ", " & codmonpago & ", " _
                             & "" & tippago & ", " & strImporteAfectadoMonFC & ", " &
                            CodUsuario & ", " & CodEmpresa & ", Getdate())"
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                            sql = ""
                            'Actualiza Facturapagar
                            sql = "UPDATE FACTURAPAGAR SET " &
                            "SALDOCUOTA = SALDOCUOTA- " & strImporteAfectadoMonTC & " WHERE " &
                            "CODCOMPRA = " & DetFactura.Rows(x).Item("Codventa") &
                            " AND NUMEROCUOTA = " & DetFactura.Rows(x).Item("Cuota") & ""
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                            '--------------------- Inserta los datos en la aplicacionrecibopago------------------------

                            sql = ""
                            sql = "INSERT INTO APLICACIONRECIBOPAGO(CODAPLICACION, " &
                            "CODPAGOAFECTADA, CODPAGANZAS, " &
                            "CODMONEDA, CODTIPOPAGO, FECHAAPLICACION, TIPOAFECTADO, " &
                            "COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, " &
                            "COTIZACION1REC, COTIZACION2REC, CODCOMPRA, NUMEROCUOTA, IMPMONPAGO) " &
                            "VALUES(" & maxAplicacion & ", " & codaplicacion & "," & CodCobranza & ", " &
                            codmonpago & ", " &
                            tippago & ", @FECHAAPLICACION, " _
                             & DetFactura.Rows(x).Item("CodPagare") & ", " & "" & p_cotizacion1hoy _
                             & ", " & p_cotizacion2hoy & ", " & CodUsuario & ", " & CodEmpresa & ",  " & p_cotizacion1recibohoy _
                             & ", " & p_cotizacion2recibohoy & ", " & DetFactura.Rows(x).Item("Codventa") _
                             & ", " & DetFactura.Rows(x).Item("Cuota") & ", " & strImporteAfectadoMonFC _
                             & ")"
                            cmd.CommandText = sql
                            cmd.Parameters.AddWithValue("@FECHAAPLICACION", If(FechaCobro, ""))
                            cmd.ExecuteNonQuery()
                            cmd.Parameters.Clear()

                            DetFactura.Rows(x).Item("Importe") = DetFactura.Rows(x).Item("Importe") - saldofcAux

                        End If
                    Else
                        contador2 = 1
                        Exit For
                    End If

                Next
            End If


            'FIN DISMINUYE EL SALDORECIBO Y SALDOFACTURA--------------
            auditoria.InsertarMovimiento("Aplicación de Pago Avance",
            sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, CodEmpresa),
             sentfuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
            CodComprobante, CodEmpresa) & " Proveedor = " & sentfuncion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR",
            CodCliente, CodEmpresa),
            NumComprobante,
            sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
            CodMonedaCobro, CodEmpresa),
             Cotizacion1MR, Cotizacion2MR, FechaCobro, FechaCobro,
            "", "", CStr(DetFactura.Rows.Count), 1, 0, 0, CodUsuario, CodEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("GeneraCobro")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function DsRecorrerFacturasAfectadasDeOP(ByVal codBanco As Long, ByVal numBoleta As String,
                                                    ByVal codEmpresa As Long) As DataTable

        dtFacAfectadas.Rows.Clear()
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        sql = " SELECT MAX(OPC.NROORDEN) AS NROORDEN, " &
            " ISNULL(MAX(OPC.IMPORTEPAGO),  MAX(OPC.IMPORTE)) AS IMPORTEPAGO, " &
            " ISNULL((SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = MAX(FP.CODCOMPRA) AND SALDOCUOTA > 0  AND NUMEROCUOTA = ((SELECT MIN(NUMEROCUOTA) FROM FACTURAPAGAR WHERE CODCOMPRA = MAX(FP.CODCOMPRA) AND SALDOCUOTA > 0))),0) AS SALDOCUOTA, " &
            " ISNULL(MAX(OPC.IMPORTEPAGO), MAX(OPC.IMPORTE)) - " &
            " ISNULL((SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = MAX(FP.CODCOMPRA) AND SALDOCUOTA > 0  " &
            " AND NUMEROCUOTA = ((SELECT MIN(NUMEROCUOTA) FROM FACTURAPAGAR WHERE CODCOMPRA = MAX(FP.CODCOMPRA) AND SALDOCUOTA > 0))),0) AS DIFPAGOCUOTA, " &
            " MAX(OPC.IMPORTE) AS IMPORTE, " &
            " MAX(C.CODCOMPROBANTE) AS CODCOMPROBANTE, " &
            " MAX(RTRIM(TC.NUMTIPOCOMPRO)) AS NUMCOMPROBANTE, " &
            " MAX(RTRIM(TC.DESCOMPROBANTE)) AS DESCOMPROBANTE, " &
            " MAX(OP.CODCOMPRA) AS CODCOMPRA, " &
            " MAX(RTRIM(C.NUMCOMPRA)) AS NUMCOMPRA, " &
            " MAX(C.COTIZACION1) AS COTIZACION1, " &
            " MAX(C.COTIZACION2) AS COTIZACION2, " &
            " MAX(FP.NUMEROCUOTA) AS NUMEROCUOTA, " &
            " (SELECT MIN(NUMEROCUOTA) FROM FACTURAPAGAR WHERE CODCOMPRA = MAX(FP.CODCOMPRA) " &
            "AND SALDOCUOTA > 0) AS CUOTACONSALDO, " &
            " (SELECT CONVERT(VARCHAR(10),MIN(FECHAVCTO),103) FROM FACTURAPAGAR WHERE CODCOMPRA = MAX(FP.CODCOMPRA) " &
            "AND SALDOCUOTA > 0) AS VENCIMIENTO, " &
            " MAX(C.CODMONEDA) AS CODMONEDA, " &
            " (SELECT MAX(NUMMONEDA) FROM MONEDA WHERE CODMONEDA = MAX(C.CODMONEDA)) AS NUMMONEDA, " &
            " (SELECT MAX(DESMONEDA) FROM MONEDA WHERE CODMONEDA = MAX(C.CODMONEDA)) AS DESMONEDA " &
            " FROM ORDENPAGOCHEQUE OPC " &
            " INNER JOIN DEBITOS D ON OPC.CODDEBITO = D.CODDEBITO " &
            " INNER JOIN ORDENPAGO OP ON OPC.NROORDEN = OP.NROORDEN " &
            " INNER JOIN COMPRAS C ON OP.CODCOMPRA = C.CODCOMPRA " &
            " INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
            " INNER JOIN FACTURAPAGAR FP ON FP.CODCOMPRA = C.CODCOMPRA " &
            " WHERE D.CODEMPRESA = " & codEmpresa & " " &
            " AND D.CODBANCO = " & codBanco & " AND D.NUMBOLETA = @NUMBOLETA " &
            " GROUP BY OPC.NROORDEN " &
            " ORDER BY NROORDEN "

        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@NUMBOLETA", If(numBoleta, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dtFacAfectadas)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)


        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtFacAfectadas

    End Function

    Public Function DsRecorrerCuotasDeFP(ByVal codcompra As Long, ByVal codEmpresa As Long) As DataTable

        dtCuotas.Rows.Clear()
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        sql = " SELECT FP.CODCOMPRA AS CODCOMPRA, " & _
            " FP.NUMEROCUOTA AS NUMEROCUOTA, " & _
            " CONVERT(VARCHAR(10),FP.FECHAVCTO,103) AS VENCIMIENTO, " & _
            " FP.SALDOCUOTA AS  SALDOCUOTA, " & _
            " FP.IMPORTECUOTA AS IMPORTECUOTA " & _
            " FROM FACTURAPAGAR FP " & _
            " WHERE FP.CODCOMPRA  =  " & codcompra & " " & _
            " AND FP.SALDOCUOTA > 0 " & _
            " ORDER BY FP.CODCOMPRA, FP.NUMEROCUOTA "

        Try
            cmd = New SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCuotas)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)


        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtCuotas

    End Function

    Public Function DatosFacturas(ByVal codDebito As Long, ByVal codEmpresa As Long) As DataTable
        dtDatosFacturas.Rows.Clear()
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        sql = " SELECT C.CODCOMPRA AS CODCOMPRA, C.CODCOMPROBANTE AS CODCOMPROBANTE, " & _
            " RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, C.COTIZACION1 AS COTIZACION1, C.COTIZACION2 AS COTIZACION2, " & _
            " C.CODMONEDA AS CODMONEDA, " & _
            " ISNULL((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE C.CODMONEDA = M.CODMONEDA ),'') AS NUMMONEDA, " & _
            " ISNULL((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE C.CODMONEDA = M.CODMONEDA ),'') AS DESMONEDA, " & _
            " ISNULL((SELECT RTRIM(TC.NUMTIPOCOMPRO) FROM TIPOCOMPROBANTE TC WHERE C.CODCOMPROBANTE = TC.CODCOMPROBANTE ),'') AS NUMCOMPROBANTE, " & _
            " ISNULL((SELECT RTRIM(TC.DESCOMPROBANTE) FROM TIPOCOMPROBANTE TC WHERE C.CODCOMPROBANTE = TC.CODCOMPROBANTE ),'') AS DESCOMPROBANTE, " & _
            " C.CODPROVEEDOR AS CODPROVEEDOR, " & _
            " ISNULL((SELECT RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR FROM PROVEEDOR P WHERE P.CODPROVEEDOR = C.CODPROVEEDOR),'') AS NUMPROVEEDOR, " & _
            " ISNULL((SELECT RTRIM(RTRIM(P.APELLIDO)+', '+ RTRIM(P.NOMBRE)) AS NOMBREPROVEEDOR FROM PROVEEDOR P WHERE P.CODPROVEEDOR = C.CODPROVEEDOR ),'') AS NOMBREPROVEEDOR, " & _
            " OPC.IMPORTE, " & _
            " (SELECT MIN(NUMEROCUOTA) FROM FACTURAPAGAR WHERE SALDOCUOTA > 0 AND CODCOMPRA = C.CODCOMPRA) AS NUMEROCUOTA, " & _
            " (SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE SALDOCUOTA > 0 AND CODCOMPRA  = C.CODCOMPRA " & _
            "AND NUMEROCUOTA = (SELECT MIN(NUMEROCUOTA) FROM FACTURAPAGAR WHERE SALDOCUOTA > 0 AND" & _
            " CODCOMPRA = C.CODCOMPRA)) AS SALDOCUOTA, " & _
            " (SELECT CONVERT(VARCHAR(10),FECHAVCTO,103) FROM FACTURAPAGAR WHERE SALDOCUOTA > 0 AND CODCOMPRA  = C.CODCOMPRA " & _
            "AND NUMEROCUOTA = (SELECT MIN(NUMEROCUOTA) FROM FACTURAPAGAR " & _
            "WHERE SALDOCUOTA > 0 AND CODCOMPRA = C.CODCOMPRA)) AS FECHAVENCIMIENTO, " & _
            " (SELECT DECIMALES FROM MONEDA WHERE CODMONEDA = C.CODMONEDA) AS DECIMALES " & _
            " FROM ORDENPAGOCHEQUE OPC " & _
            " INNER JOIN ORDENPAGO OP ON OPC.NROORDEN = OP.NROORDEN " & _
            " INNER JOIN COMPRAS C ON OP.CODCOMPRA = C.CODCOMPRA " & _
            " WHERE OPC.CODEMPRESA = " & codEmpresa & " " & _
            " AND OPC.CODDEBITO = " & codDebito & " "

        Try
            cmd = New SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDatosFacturas)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)


        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtDatosFacturas

    End Function

    Public Function Debitos_ProveedorFactura(ByVal codcompra As Long, ByVal CodEmpresa As Long) As SqlDataReader
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "

        sql = "DECLARE @EMPRE NUMERIC(9), @CODCOMPRA  NUMERIC(18) " &
            "SET @EMPRE = " & CodEmpresa & " " &
            "SET @CODCOMPRA = " & codcompra & "  " _
            & "SELECT " &
            "'D' AS DEBITO, FP.CODCOMPRA, FP.IMPORTECUOTA, FP.SALDOCUOTA, C.CODMONEDA, C.COTIZACION1, " &
            "C.COTIZACION2, C.CODPROVEEDOR, C.FECHACOMPRA, FP.FECHAVCTO,CONVERT(DATETIME, FP.FECHAVCTO, 103) AS FECHA," &
            "FP.NUMEROCUOTA, C.NUMCOMPRA, C.CODCOMPROBANTE," &
            "CONVERT(VARCHAR(10),C.FECHACOMPRA,103) AS FECHAEMISION," &
            "CONVERT(VARCHAR(10),FP.FECHAVCTO,103) AS FECHAVENCIMIENTO," &
            "ISNULL(FP.SALDOCUOTA*C.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL," &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) " &
            "AS NUMMONEDA FROM MONEDA M WHERE C.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) " &
            "AS VARCHAR(40))),'') AS NUMMONEDA," &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) " &
            "AS DESMONEDA FROM MONEDA M WHERE C.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) " &
            "AS VARCHAR(40))),'') AS DESMONEDA," &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(T.NUMTIPOCOMPRO) " &
            "AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE C.CODCOMPROBANTE = T.CODCOMPROBANTE " &
            "AND T.CODEMPRESA = @EMPRE) " &
            "AS VARCHAR(40))),'') AS NUMTIPOCOMPRO," &
            "ISNULL(RTRIM(CAST((SELECT RTRIM(T.DESCOMPROBANTE) " &
            "AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T " &
            "WHERE C.CODCOMPROBANTE = T.CODCOMPROBANTE " &
            "AND T.CODEMPRESA = @EMPRE) " &
            "AS VARCHAR(40))),'') AS DESCOMPROBANTE " &
            "FROM FACTURAPAGAR FP, COMPRAS C WHERE FP.CODCOMPRA = C.CODCOMPRA " &
            "AND FP.SALDOCUOTA <> 0 AND FP.CODCOMPRA = @CODCOMPRA " &
            "AND C.CODEMPRESA = @EMPRE " &
            "ORDER BY FECHA"
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
            Throw
        End Try
        Return dr

    End Function

End Class
