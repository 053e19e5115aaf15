Imports System.Data.SqlClient
Imports System.Globalization

Namespace SentEgresos
''' <summary>
''' The outflows of a register during its opening (CAJAEGRESOS). An outflow may pay an instalment
''' of a purchase (FACTURAPAGAR): its amount, in the purchase's currency, comes off the instalment's
''' balance and goes back when the outflow is deleted. Each change is audited as a movement in the
''' same transaction.
''' </summary>
Public Class Egresos
    Private ser As New BD.ABD
    Private sentfuncion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private sql As String

    ''' <summary>
    ''' The part of the outflow that pays its instalment: amount times the outflow's rate over the
    ''' purchase's rate, added back (+1) or taken off (-1) the instalment's balance.
    ''' </summary>
    Private Const SaldoCuota As String =
        "UPDATE FACTURAPAGAR SET SALDOCUOTA = SALDOCUOTA + @SIGNO * (SELECT E.IMPORTE * E.COTIZACION1 / ISNULL(NULLIF(C.COTIZACION1, 0), 1) " &
        "FROM CAJAEGRESOS E INNER JOIN COMPRAS C ON C.CODCOMPRA = E.CODCOMPRA WHERE E.CODEGRESO = @CODEGRESO) " &
        "WHERE CODCOMPRA = (SELECT CODCOMPRA FROM CAJAEGRESOS WHERE CODEGRESO = @CODEGRESO) AND NUMEROCUOTA = (SELECT NUMEROCUOTA FROM CAJAEGRESOS WHERE CODEGRESO = @CODEGRESO)"

    Public Function Insertar(ByVal tipoEgreso As Long, ByVal numeroCuota As Long, ByVal codCompra As Object, ByVal numCaja As Long, ByVal importe As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaMovimiento As String, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codForCobro As Long, ByVal codApertura As Long) As Boolean
        Return Agregar(tipoEgreso, numeroCuota, codCompra, numCaja, importe, codMoneda, cotizacion1, cotizacion2, fechaMovimiento, observacion, codUsuario, codEmpresa, codForCobro, "", codApertura)
    End Function

    ''' <summary>
    ''' An outflow that cashes a received cheque: the same as Insertar, with the cheque's number.
    ''' </summary>
    Public Function Insertarcopia(ByVal tipoEgreso As Long, ByVal numeroCuota As Long, ByVal codCompra As Object, ByVal numCaja As Long, ByVal importe As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaMovimiento As String, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codForCobro As Long, ByVal numCheque As String, ByVal codApertura As Long) As Boolean
        Return Agregar(tipoEgreso, numeroCuota, codCompra, numCaja, importe, codMoneda, cotizacion1, cotizacion2, fechaMovimiento, observacion, codUsuario, codEmpresa, codForCobro, numCheque, codApertura)
    End Function

    Public Function Modificar(ByVal codEgreso As Long, ByVal tipoEgreso As Long, ByVal numCaja As Long, ByVal importe As String, ByVal fechaMovimiento As String, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codForCobro As Long, ByVal codApertura As Long) As Boolean
        sql = SaldoCuota & " UPDATE CAJAEGRESOS SET CODTIPOEGRESO = @TIPOEGRESO, IMPORTE = @IMPORTE, FECHAMOVIMIENTO = @FECHA, OBSERVACION = @OBSERVACION, " &
              "CODUSUARIO = @USUARIO, CODMONEDA = @MONEDA, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, CODFORCOBRO = @FORCOBRO, FECGRA = GETDATE() " &
              "WHERE CODEGRESO = @CODEGRESO " & Replace(SaldoCuota, "@SIGNO", "-@SIGNO")
        Return Grabar(sql, codEgreso, tipoEgreso, 0, Nothing, numCaja, importe, codMoneda, cotizacion1, cotizacion2, fechaMovimiento, observacion, codUsuario, codEmpresa, codForCobro, "", codApertura, 0, 1, 0)
    End Function

    Public Function Eliminar(ByVal codEgreso As Long, ByVal numCaja As Long, ByVal tipoEgreso As Long, ByVal importe As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaMovimiento As String, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        sql = SaldoCuota & " DELETE FROM CAJAEGRESOS WHERE CODEGRESO = @CODEGRESO"
        Return Grabar(sql, codEgreso, tipoEgreso, 0, Nothing, numCaja, importe, codMoneda, cotizacion1, cotizacion2, fechaMovimiento, observacion, codUsuario, codEmpresa, 0, "", 0, 0, 0, 1)
    End Function

    Public Function DsRecorrerCodigo(ByVal numCaja As Long, ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT CODEGRESO FROM CAJAEGRESOS WHERE CODEMPRESA = @EMPRESA AND NUMCAJA = @CODIGO ORDER BY CODEGRESO", numCaja, codEmpresa)
    End Function

    ''' <summary>
    ''' The outflow with its concept, payment method, currency and, when it pays an instalment, the
    ''' purchase and its voucher type. The date comes as dd/mm/yyyy.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codEgreso As Long, ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT E.CODEGRESO, E.CODTIPOEGRESO, RTRIM(TE.NUMTIPOEGRESO) AS NUMTIPOEGRESO, RTRIM(TE.DESTIPOEGRESO) AS DESTIPOEGRESO, " &
                    "E.CODFORCOBRO, RTRIM(F.NUMFORCOBRO) AS NUMFORCOBRO, RTRIM(F.DESFORCOBRO) AS DESFORCOBRO, " &
                    "C.CODCOMPROBANTE, ISNULL(RTRIM(TC.NUMTIPOCOMPRO), '') AS NUMTIPOCOMPRO, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS DESCOMPROBANTE, " &
                    "E.CODCOMPRA, ISNULL(RTRIM(C.NUMCOMPRA), '') AS NUMCOMPRA, ISNULL(CAST(E.NUMEROCUOTA AS VARCHAR(10)), '') AS NUMEROCUOTA, " &
                    "CONVERT(VARCHAR(10), E.FECHAMOVIMIENTO, 103) AS FECHAMOVIMIENTO, E.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
                    "ISNULL(E.COTIZACION1, 0) AS COTIZACION1, ISNULL(E.COTIZACION2, 0) AS COTIZACION2, ISNULL(E.IMPORTE, 0) AS IMPORTE, ISNULL(RTRIM(E.OBSERVACION), '') AS OBSERVACION " &
                    "FROM CAJAEGRESOS E INNER JOIN TIPOEGRESO TE ON TE.CODTIPOEGRESO = E.CODTIPOEGRESO INNER JOIN MONEDA M ON M.CODMONEDA = E.CODMONEDA " &
                    "INNER JOIN TIPOFORMACOBRO F ON F.CODFORCOBRO = E.CODFORCOBRO LEFT OUTER JOIN COMPRAS C ON C.CODCOMPRA = E.CODCOMPRA " &
                    "LEFT OUTER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE WHERE E.CODEGRESO = @CODIGO AND E.CODEMPRESA = @EMPRESA", codEgreso, codEmpresa)
    End Function

    ''' <summary>
    ''' The latest rate of each currency of the company: DESMONEDA, FACTORCOBRO, FACTORVENTA and
    ''' FECHA (dd/mm/yyyy). The reader closes its connection when it is closed.
    ''' </summary>
    Public Function RecorrerCotizacion(ByVal codEmpresa As Long) As SqlDataReader
        Dim cnn As SqlConnection = ser.Abrir()
        Dim cmd As New SqlCommand("SELECT RTRIM(M.DESMONEDA) AS DESMONEDA, ISNULL(C.FACTORCOBRO, 0) AS FACTORCOBRO, ISNULL(C.FACTORVENTA, 0) AS FACTORVENTA, " &
                                  "ISNULL(CONVERT(VARCHAR(10), C.FECHAMOVIMIENTO, 103), '') AS FECHA FROM MONEDA M INNER JOIN COTIZACION C ON C.CODMONEDA = M.CODMONEDA " &
                                  "WHERE M.CODEMPRESA = @EMPRESA AND C.FECHAMOVIMIENTO = (SELECT MAX(CO.FECHAMOVIMIENTO) FROM COTIZACION CO WHERE CO.CODMONEDA = M.CODMONEDA)", cnn)
        cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Private Function Agregar(ByVal tipoEgreso As Long, ByVal numeroCuota As Long, ByVal codCompra As Object, ByVal numCaja As Long, ByVal importe As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaMovimiento As String, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codForCobro As Long, ByVal numCheque As String, ByVal codApertura As Long) As Boolean
        sql = "INSERT INTO CAJAEGRESOS(CODEGRESO, CODTIPOEGRESO, NUMCAJA, CODAPERTURA, CODCOMPRA, NUMEROCUOTA, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2, " &
              "FECHAMOVIMIENTO, OBSERVACION, CODFORCOBRO, NUMCHEQUE, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CODEGRESO, @TIPOEGRESO, @NUMCAJA, @APERTURA, @CODCOMPRA, " &
              "@CUOTA, @IMPORTE, @MONEDA, @COTIZACION1, @COTIZACION2, @FECHA, @OBSERVACION, @FORCOBRO, @NUMCHEQUE, @USUARIO, @EMPRESA, GETDATE()) " &
              Replace(SaldoCuota, "@SIGNO", "-@SIGNO")
        Return Grabar(sql, 0, tipoEgreso, numeroCuota, codCompra, numCaja, importe, codMoneda, cotizacion1, cotizacion2, fechaMovimiento, observacion, codUsuario, codEmpresa, codForCobro, numCheque, codApertura, 1, 0, 0)
    End Function

    Private Function Grabar(ByVal consulta As String, ByVal codEgreso As Long, ByVal tipoEgreso As Long, ByVal numeroCuota As Long, ByVal codCompra As Object, ByVal numCaja As Long, ByVal importe As String, ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaMovimiento As String, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codForCobro As Long, ByVal numCheque As String, ByVal codApertura As Long, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte) As Boolean
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = Nothing
        Try
            If insertar = 1 Then codEgreso = sentfuncion.MaximoMas1("CODEGRESO", "CAJAEGRESOS", cnn)
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GrabarEgreso")
            Dim cmd As New SqlCommand(consulta, cnn, myTrans)
            cmd.Parameters.AddWithValue("@CODEGRESO", codEgreso)
            cmd.Parameters.AddWithValue("@TIPOEGRESO", tipoEgreso)
            cmd.Parameters.AddWithValue("@NUMCAJA", numCaja)
            cmd.Parameters.AddWithValue("@APERTURA", If(codApertura = 0, DBNull.Value, CObj(codApertura)))
            cmd.Parameters.AddWithValue("@CODCOMPRA", If(Val(codCompra) = 0, DBNull.Value, CObj(CLng(Val(codCompra)))))
            cmd.Parameters.AddWithValue("@CUOTA", If(numeroCuota = 0, DBNull.Value, CObj(numeroCuota)))
            cmd.Parameters.AddWithValue("@IMPORTE", Numero(importe))
            cmd.Parameters.AddWithValue("@MONEDA", codMoneda)
            cmd.Parameters.AddWithValue("@COTIZACION1", Numero(cotizacion1))
            cmd.Parameters.AddWithValue("@COTIZACION2", Numero(cotizacion2))
            cmd.Parameters.AddWithValue("@FECHA", CDate(fechaMovimiento).Date)
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@FORCOBRO", codForCobro)
            cmd.Parameters.AddWithValue("@NUMCHEQUE", If(numCheque = "", DBNull.Value, CObj(numCheque)))
            cmd.Parameters.AddWithValue("@USUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@SIGNO", 1)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarMovimiento("Caja - Egreso", "CAJA Nro.: " & sentfuncion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", CStr(numCaja), CStr(codEmpresa)), "Concepto: " & sentfuncion.Descripcion_Tabla("DESTIPOEGRESO", "TIPOEGRESO", "CODTIPOEGRESO", CStr(tipoEgreso), CStr(codEmpresa)), CStr(codEgreso), sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), CStr(codEmpresa)), cotizacion1, cotizacion2, fechaMovimiento, fechaMovimiento, observacion, importe, "", insertar, modificar, eliminar, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("GrabarEgreso")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' The amounts come as the screens' base values, written with a point for decimals.
    ''' </summary>
    Private Shared Function Numero(ByVal valor As String) As Decimal
        Dim resultado As Decimal
        Decimal.TryParse(valor, NumberStyles.Number, CultureInfo.InvariantCulture, resultado)
        Return resultado
    End Function

    Private Function Leer(ByVal consulta As String, ByVal codigo As Long, ByVal codEmpresa As Long) As DataSet
        Dim ds As New DataSet
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter(consulta, cnn)
            da.SelectCommand.Parameters.AddWithValue("@CODIGO", codigo)
            da.SelectCommand.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
End Class
End Namespace
