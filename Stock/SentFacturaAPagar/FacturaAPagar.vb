Imports System.Data.SqlClient
Imports System.Globalization

Namespace SentFacturaAPagar
''' <summary>
''' The suppliers' debit vouchers: purchases in state 5 (COMPRAS) that owe no goods, with their
''' instalments to pay (FACTURAPAGAR), their VAT lines (MAGICIVA), the ledger accounts they are
''' booked to and, when paid at once, their payment lines (COMPRASFORMAPAGO, with the register
''' outflow of a cash line, and the cards, credit notes and issued cheques of the others).
''' </summary>
Public Class FacturaAPagar
    Private ser As New BD.ABD
    Private sentfuncion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT CODCOMPRA FROM COMPRAS WHERE CODEMPRESA = @EMPRESA AND ESTADO = 5 ORDER BY CODCOMPRA", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The voucher with its supplier, type, currency, branch, cost centre, expense type, accounts
    ''' (debit and credit) and the payment order it was paid with. Dates come as dd/mm/yyyy.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codCompra As Long, ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT C.CODCOMPRA, C.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, LTRIM(RTRIM(ISNULL(P.APELLIDO, '')) + ', ' + RTRIM(ISNULL(P.NOMBRE, ''))) AS NOMBREPROVEEDOR, " &
                    "C.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, C.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
                    "RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, ISNULL(CONVERT(VARCHAR(10), C.FECHAPROCESO, 103), '') AS FECHAPROCESO, " &
                    "ISNULL(RTRIM(C.NUMRESPONSABLE), '') AS NUMRESPONSABLE, ISNULL(RTRIM(R.DESRESPONSABLE), '') AS DESRESPONSABLE, C.ESTADO, " &
                    "C.CODCENTRO, ISNULL(RTRIM(CC.NUMCENTRO), '') AS NUMCENTRO, ISNULL(RTRIM(CC.DESCENTRO), '') AS DESCENTRO, " &
                    "C.CODTIPOGASTODET, ISNULL(RTRIM(TG.NUMTIPOGASTODET), '') AS NUMTIPOGASTODET, ISNULL(RTRIM(TG.DESTIPOGASTODET), '') AS DESTIPOGASTODET, " &
                    "ISNULL(C.COTIZACION1, 0) AS COTIZACION1, ISNULL(C.COTIZACION2, 0) AS COTIZACION2, ISNULL(C.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, ISNULL(C.TOTALEXENTA, 0) AS TOTALEXENTA, " &
                    "ISNULL(C.TOTALIVA, 0) AS TOTALIVA, ISNULL(C.TOTALGRAVADA, 0) AS TOTALGRAVADA, ISNULL(C.TOTALCOMPRA, 0) AS TOTALCOMPRA, C.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
                    "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(C.MODALIDADPAGO, 0) AS MODALIDADPAGO, ISNULL(CAST(OP.NROORDEN AS VARCHAR(20)), '') AS NUMORDENPAGO, ISNULL(OP.IMPORTE, 0) AS IMPORTEORDENPAGO, " &
                    "ISNULL(C.CUENTADEBE, 0) AS CODDEBE, ISNULL(RTRIM(PD.NUMPLANCUENTA), '') AS NUMDEBE, ISNULL(RTRIM(PD.DESPLANCUENTA), '') AS DESDEBE, " &
                    "ISNULL(C.CUENTAHABER, 0) AS CODHABER, ISNULL(RTRIM(PH.NUMPLANCUENTA), '') AS NUMHABER, ISNULL(RTRIM(PH.DESPLANCUENTA), '') AS DESHABER " &
                    "FROM COMPRAS C INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " &
                    "INNER JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
                    "LEFT OUTER JOIN RESPONSABLE R ON R.NUMRESPONSABLE = C.NUMRESPONSABLE AND R.CODEMPRESA = C.CODEMPRESA LEFT OUTER JOIN CENTROCOSTO CC ON CC.CODCENTRO = C.CODCENTRO " &
                    "LEFT OUTER JOIN TIPOGASTODET TG ON TG.CODTIPOGASTODET = C.CODTIPOGASTODET LEFT OUTER JOIN PLANCUENTAS PD ON PD.CODPLANCUENTA = C.CUENTADEBE " &
                    "LEFT OUTER JOIN PLANCUENTAS PH ON PH.CODPLANCUENTA = C.CUENTAHABER LEFT OUTER JOIN ORDENPAGO OP ON OP.CODCOMPRA = C.CODCOMPRA AND OP.CODEMPRESA = C.CODEMPRESA " &
                    "WHERE C.CODCOMPRA = @CODCOMPRA AND C.CODEMPRESA = @EMPRESA", "@CODCOMPRA", codCompra, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The voucher's VAT lines: codiva, NumIVA, DesIVA, Importe and Impuesto. Only the third code,
    ''' the voucher's, is read.
    ''' </summary>
    Public Function DsRecorrerDescripcionMIVA(Optional ByVal codigoConCompras As String = "", Optional ByVal codigoConVentas As String = "", Optional ByVal codigoCompra As String = "") As DataSet
        Return Leer("SELECT MI.CODIVA AS codiva, RTRIM(I.NUMIVA) AS NumIVA, RTRIM(I.DESIVA) AS DesIVA, MI.IMPORTE AS Importe, MI.IMPUESTO AS Impuesto " &
                    "FROM MAGICIVA MI INNER JOIN IVA I ON I.CODIVA = MI.CODIVA WHERE MI.CODCOMPRA = @CODCOMPRA", "@CODCOMPRA", Val(codigoCompra))
    End Function

    ''' <summary>
    ''' True when the company's main currency shows decimals.
    ''' </summary>
    Public Function DecimalPredeterminada(ByVal codEmpresa As Long) As Boolean
        Return sentfuncion.DecimalPrincipal(codEmpresa)
    End Function

    ''' <summary>
    ''' True while nothing of the voucher is paid: the balance of its instalments still equals the
    ''' total. A voucher without instalments gives False.
    ''' </summary>
    Public Function ComparaSaldo(ByVal codCompra As Long, ByVal total As Decimal, ByVal codEmpresa As Long) As Boolean
        Dim saldo As Object = Leer("SELECT SUM(SALDOCUOTA) AS SALDO FROM FACTURAPAGAR WHERE CODCOMPRA = @CODCOMPRA AND CODEMPRESA = @EMPRESA",
                                   "@CODCOMPRA", codCompra, "@EMPRESA", codEmpresa).Tables(0).Rows(0)("SALDO")
        Return Not IsDBNull(saldo) AndAlso CDec(saldo) = total
    End Function

    ''' <summary>
    ''' Records the voucher in one transaction and returns its code, 0 when it was not recorded.
    ''' The amounts of the header are the screens' base values; those of the tables are shown
    ''' text. A payment order given takes the voucher as the one it paid. The screen passes 1 as the
    ''' voucher's kind; a debit is always that kind, so it is not stored.
    ''' </summary>
    Public Function insertar3(ByVal codCentro As Long, ByVal tipo As Integer, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long,
                              ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal numCompra As String, ByVal fechaCompra As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                              ByVal totalExenta As String, ByVal totalGravada As String, ByVal totalIva As String, ByVal totalCompra As String, ByVal totalDescuento As String,
                              ByVal numResponsable As String, ByVal estado As String, ByVal detCobranza As DataTable, ByVal codTipoGastoDet As Long, ByVal modalidadPago As String,
                              ByVal mIVA As DataTable, ByVal desTipoGastoDet As String, ByVal cuentaDebe As Long, ByVal cuentaHaber As Long, ByVal nroOrdenPago As String,
                              ByVal detFormaPago As DataTable, ByVal dtTarjeta As DataTable, ByVal dtCheque As DataTable, ByVal dtNotaCredito As DataTable, ByVal fechaProceso As String) As Long
        Dim cnn As SqlConnection = ser.Abrir()
        Dim codCompra As Long = sentfuncion.MaximoMas1("CODCOMPRA", "COMPRAS", cnn)
        Dim tipoEfectivo As Long = sentfuncion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "EFE", CStr(codEmpresa))
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDebito")
        Dim cmd As New SqlCommand With {.Connection = cnn, .Transaction = myTrans}
        Try
            Ejecutar(cmd, "INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, NUMCOMPRA, FECHACOMPRA, FECHAPROCESO, " &
                          "NUMRESPONSABLE, RES_CODEMPRESA, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA, TOTALDESCUENTO, CODTIPOGASTODET, CODCENTRO, " &
                          "MODALIDADPAGO, ESTADO, CUENTADEBE, CUENTAHABER, FECGRA) VALUES(@CODCOMPRA, @MONEDA, @USUARIO, @EMPRESA, @SUCURSAL, @PROVEEDOR, @COMPROBANTE, @NUMCOMPRA, " &
                          "@FECHACOMPRA, @FECHAPROCESO, @RESPONSABLE, @EMPRESA, @COTIZACION1, @COTIZACION2, @EXENTA, @GRAVADA, @IVA, @TOTAL, @DESCUENTO, @TIPOGASTODET, @CENTRO, " &
                          "@MODALIDAD, @ESTADO, @DEBE, @HABER, GETDATE())",
                     "@CODCOMPRA", codCompra, "@MONEDA", codMoneda, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal, "@PROVEEDOR", codProveedor,
                     "@COMPROBANTE", codComprobante, "@NUMCOMPRA", If(numCompra, ""), "@FECHACOMPRA", fechaCompra.Date, "@FECHAPROCESO", If(IsDate(fechaProceso), CObj(CDate(fechaProceso).Date), DBNull.Value),
                     "@RESPONSABLE", If(numResponsable, ""), "@COTIZACION1", Base(cotizacion1), "@COTIZACION2", Base(cotizacion2), "@EXENTA", Base(totalExenta), "@GRAVADA", Base(totalGravada),
                     "@IVA", Base(totalIva), "@TOTAL", Base(totalCompra), "@DESCUENTO", Base(totalDescuento), "@TIPOGASTODET", Nulo(codTipoGastoDet), "@CENTRO", Nulo(codCentro),
                     "@MODALIDAD", CInt(Val(modalidadPago)), "@ESTADO", CInt(Val(estado)), "@DEBE", Nulo(cuentaDebe), "@HABER", Nulo(cuentaHaber))

            For Each cuota As DataRow In Filas(detCobranza)
                Ejecutar(cmd, "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " &
                              "VALUES(@CODCOMPRA, @CUOTA, @USUARIO, @EMPRESA, @VENCIMIENTO, @IMPORTE, @IMPORTE, GETDATE())",
                         "@CODCOMPRA", codCompra, "@CUOTA", cuota("Cuota"), "@USUARIO", codUsuario, "@EMPRESA", codEmpresa,
                         "@VENCIMIENTO", CDate(cuota("Vencimiento")).Date, "@IMPORTE", Texto(cuota("Importe")))
            Next

            For Each iva As DataRow In Filas(mIVA)
                Ejecutar(cmd, "INSERT INTO MAGICIVA(CODIVA, IMPORTE, IMPUESTO, CODCOMPRA) VALUES(@CODIVA, @IMPORTE, @IMPUESTO, @CODCOMPRA)",
                         "@CODIVA", iva("Codigo"), "@IMPORTE", Texto(iva("Importe")), "@IMPUESTO", Texto(iva("Impuesto")), "@CODCOMPRA", codCompra)
            Next

            If Val(nroOrdenPago) <> 0 Then
                Ejecutar(cmd, "UPDATE ORDENPAGO SET CODCOMPRA = @CODCOMPRA WHERE NROORDEN = @NROORDEN AND CODEMPRESA = @EMPRESA",
                         "@CODCOMPRA", codCompra, "@NROORDEN", CLng(Val(nroOrdenPago)), "@EMPRESA", codEmpresa)
            End If

            For Each pago As DataRow In Filas(detFormaPago)
                Dim codEgreso As Object = DBNull.Value
                ' A cash line leaves the register it names.
                If CStr(pago("NUMTIPOPAGO")).Trim = "EFE" Then
                    cmd.CommandText = "SELECT ISNULL(MAX(CODEGRESO), 0) + 1 FROM CAJAEGRESOS"
                    codEgreso = CLng(cmd.ExecuteScalar())
                    Ejecutar(cmd, "INSERT INTO CAJAEGRESOS(CODEGRESO, CODTIPOEGRESO, NUMCAJA, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHAMOVIMIENTO, OBSERVACION, " &
                                  "CODFORCOBRO, FECGRA, CODUSUARIO, CODEMPRESA) VALUES(@CODEGRESO, @CONCEPTO, @NUMCAJA, @IMPORTE, @MONEDA, @COTIZACION1, @COTIZACION2, @FECHA, " &
                                  "@OBSERVACION, @FORCOBRO, GETDATE(), @USUARIO, @EMPRESA)",
                             "@CODEGRESO", codEgreso, "@CONCEPTO", pago("CODCONCEPTO"), "@NUMCAJA", CLng(Val(pago("NUMCAJA"))), "@IMPORTE", Texto(pago("IMPORTE")), "@MONEDA", pago("CODMONEDA"),
                             "@COTIZACION1", Texto(pago("COTIZACION1")), "@COTIZACION2", Texto(pago("COTIZACION2")), "@FECHA", If(IsDate(fechaProceso), CDate(fechaProceso).Date, fechaCompra.Date),
                             "@OBSERVACION", "PAGO DE FACTURA Nº: " & numCompra, "@FORCOBRO", tipoEfectivo, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
                End If
                Ejecutar(cmd, "INSERT INTO COMPRASFORMAPAGO(CODPAGO, CODCOMPRA, CODTIPOPAGO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, CODEGRESO) " &
                              "VALUES(@LIN, @CODCOMPRA, @TIPOPAGO, @MONEDA, @COTIZACION1, @COTIZACION2, @IMPORTE, @CODEGRESO)",
                         "@LIN", pago("LIN"), "@CODCOMPRA", codCompra, "@TIPOPAGO", pago("CODTIPOPAGO"), "@MONEDA", pago("CODMONEDA"), "@COTIZACION1", Texto(pago("COTIZACION1")),
                         "@COTIZACION2", Texto(pago("COTIZACION2")), "@IMPORTE", Texto(pago("IMPORTE")), "@CODEGRESO", codEgreso)
            Next

            ' The details of a payment line take its currency, rates and amount.
            Dim detalles As New List(Of Tuple(Of DataTable, String))
            detalles.Add(Tuple.Create(dtTarjeta, "INSERT INTO COMPRASTARJETAS(CODPAGO, CODCOMPRA, CODTARJETA, NUMTARJETA, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) " &
                                                 "VALUES(@LIN, @CODCOMPRA, @CODIGO, @NUMERO, @IMPORTE, @MONEDA, @COTIZACION1, @COTIZACION2)"))
            detalles.Add(Tuple.Create(dtNotaCredito, "INSERT INTO COMPRASNOTACREDITO(CODPAGO, CODCOMPRA, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) " &
                                                     "VALUES(@LIN, @CODCOMPRA, (SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NCREDITO = 1 AND CODEMPRESA = @EMPRESA), @NUMERO, @IMPORTE, @MONEDA, @COTIZACION1, @COTIZACION2)"))
            detalles.Add(Tuple.Create(dtCheque, "INSERT INTO COMPRASCHEQUESEMITIDOS(CODPAGO, CODCOMPRA, CODDEBITO, CODMONEDA, IMPORTE, COTIZACION1, COTIZACION2) " &
                                                "VALUES(@LIN, @CODCOMPRA, @CODIGO, @MONEDA, @IMPORTE, @COTIZACION1, @COTIZACION2)"))
            For Each detalle As Tuple(Of DataTable, String) In detalles
                For Each fila As DataRow In Filas(detalle.Item1)
                    Dim pago() As DataRow = detFormaPago.Select("LIN = " & CLng(fila("LINEA")))
                    If pago.Length = 0 Then Continue For
                    Ejecutar(cmd, detalle.Item2, "@LIN", fila("LINEA"), "@CODCOMPRA", codCompra, "@EMPRESA", codEmpresa,
                             "@CODIGO", If(fila.Table.Columns.Contains("CODTARJETA"), fila("CODTARJETA"), If(fila.Table.Columns.Contains("CODDEBITO"), fila("CODDEBITO"), DBNull.Value)),
                             "@NUMERO", If(fila.Table.Columns.Contains("NUMERO"), fila("NUMERO"), DBNull.Value), "@IMPORTE", Texto(pago(0)("IMPORTE")), "@MONEDA", pago(0)("CODMONEDA"),
                             "@COTIZACION1", Texto(pago(0)("COTIZACION1")), "@COTIZACION2", Texto(pago(0)("COTIZACION2")))
                Next
            Next

            auditoria.InsertarMovimiento("Débito de Proveedor", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), CStr(codEmpresa)),
                                         sentfuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante), CStr(codEmpresa)), numCompra,
                                         sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), CStr(codEmpresa)), cotizacion1, cotizacion2,
                                         fechaCompra.ToShortDateString, fechaProceso, desTipoGastoDet, totalCompra, "", 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return codCompra
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarDebito")
            Catch
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Private Shared Function Filas(ByVal tabla As DataTable) As DataRow()
        If tabla Is Nothing Then Return New DataRow() {}
        Return tabla.Select()
    End Function

    ''' <summary>A base value, written with a point for decimals.</summary>
    Private Shared Function Base(ByVal valor As String) As Decimal
        Dim numero As Decimal
        Decimal.TryParse(valor, NumberStyles.Number, CultureInfo.InvariantCulture, numero)
        Return numero
    End Function

    ''' <summary>An amount as the screens show it, in the current culture; empty is 0.</summary>
    Private Shared Function Texto(ByVal valor As Object) As Decimal
        Dim numero As Decimal
        If valor IsNot Nothing AndAlso Not IsDBNull(valor) Then Decimal.TryParse(CStr(valor), NumberStyles.Number, CultureInfo.CurrentCulture, numero)
        Return numero
    End Function

    Private Shared Function Nulo(ByVal codigo As Long) As Object
        If codigo = 0 Then Return DBNull.Value
        Return codigo
    End Function

    Private Shared Sub Ejecutar(ByVal cmd As SqlCommand, ByVal consulta As String, ByVal ParamArray valores() As Object)
        cmd.CommandText = consulta
        cmd.Parameters.Clear()
        For i As Integer = 0 To valores.Length - 1 Step 2
            cmd.Parameters.AddWithValue(CStr(valores(i)), If(valores(i + 1), DBNull.Value))
        Next
        cmd.ExecuteNonQuery()
        cmd.Parameters.Clear()
    End Sub

    Private Function Leer(ByVal consulta As String, ByVal ParamArray valores() As Object) As DataSet
        Dim ds As New DataSet
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter(consulta, cnn)
            For i As Integer = 0 To valores.Length - 1 Step 2
                da.SelectCommand.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
            Next
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
End Class
End Namespace
