Imports System.Data.SqlClient
Imports System.Globalization

Namespace sentIngresoCheques
''' <summary>
''' A cheque that comes into a register outside a collection (CHEQUERECIBIDO without CODCOBRANZA),
''' as when the register cashes a cheque: the cheque enters in the state numbered 0 of
''' ESTADOCHEQUE and goes out again when the cashing is called off.
''' </summary>
Public Class IngresoCheque
    Private ser As New BD.ABD
    Private auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' The rates are the currency's latest (COTIZACION), 1 when it has none.
    ''' </summary>
    Public Function Insertar(ByVal codBanco As Long, ByVal numCheque As String, ByVal codMoneda As Long, ByVal codForCobro As Long, ByVal importe As String, ByVal fechaVcto As String, ByVal librador As String, ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim cotizacion As String = "ISNULL((SELECT TOP 1 {0} FROM COTIZACION WHERE CODMONEDA = @MONEDA ORDER BY FECHAMOVIMIENTO DESC), 1)"
        Dim sql As String = "INSERT INTO CHEQUERECIBIDO(CODCOBRANZA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, COB_CODMONEDA, CODFORCOBRO, NUMCHEQUE, CODMONEDA, " &
                            "CODBANCO, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, LIBRADOR, FECGRA) VALUES(NULL, @SUCURSAL, " &
                            "(SELECT MAX(CODESTADO) FROM ESTADOCHEQUE WHERE NUMESTADO = '0' AND CODEMPRESA = @EMPRESA), @USUARIO, @EMPRESA, @MONEDA, @FORCOBRO, @NUMCHEQUE, @MONEDA, " &
                            "@BANCO, @VENCIMIENTO, @IMPORTE, " & String.Format(cotizacion, "FACTORCOBRO") & ", " & String.Format(cotizacion, "FACTORVENTA") & ", @LIBRADOR, GETDATE())"
        Dim monto As Decimal
        Decimal.TryParse(importe, NumberStyles.Number, CultureInfo.InvariantCulture, monto)
        Return Grabar(sql, "Ingreso de Cheque", codBanco, numCheque, codMoneda, codForCobro, 0, codUsuario, codEmpresa, 1, 0,
                      "@SUCURSAL", codSucursal, "@USUARIO", codUsuario, "@VENCIMIENTO", CDate(fechaVcto).Date, "@IMPORTE", monto, "@LIBRADOR", If(librador, ""))
    End Function

    ''' <summary>
    ''' Removes the cheque of the bank, number, currency and payment method; codCobranza is the
    ''' collection it came with, 0 for none.
    ''' </summary>
    Public Function Eliminar(ByVal codBanco As Long, ByVal numCheque As String, ByVal codCobranza As Long, ByVal codMoneda As Long, ByVal codForCobro As Long) As Boolean
        Dim sql As String = "DELETE FROM CHEQUERECIBIDO WHERE CODBANCO = @BANCO AND NUMCHEQUE = @NUMCHEQUE AND ISNULL(CODCOBRANZA, 0) = @COBRANZA " &
                            "AND CODMONEDA = @MONEDA AND CODFORCOBRO = @FORCOBRO"
        Return Grabar(sql, "Ingreso de Cheque", codBanco, numCheque, codMoneda, codForCobro, codCobranza, 0, 0, 0, 1)
    End Function

    Private Function Grabar(ByVal consulta As String, ByVal tabla As String, ByVal codBanco As Long, ByVal numCheque As String, ByVal codMoneda As Long, ByVal codForCobro As Long, ByVal codCobranza As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal insertar As Byte, ByVal eliminar As Byte, ByVal ParamArray otros() As Object) As Boolean
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Cheque")
        Try
            Dim cmd As New SqlCommand(consulta, cnn, myTrans)
            cmd.Parameters.AddWithValue("@BANCO", codBanco)
            cmd.Parameters.AddWithValue("@NUMCHEQUE", If(numCheque, ""))
            cmd.Parameters.AddWithValue("@MONEDA", codMoneda)
            cmd.Parameters.AddWithValue("@FORCOBRO", codForCobro)
            cmd.Parameters.AddWithValue("@COBRANZA", codCobranza)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            For i As Integer = 0 To otros.Length - 1 Step 2
                If Not cmd.Parameters.Contains(CStr(otros(i))) Then cmd.Parameters.AddWithValue(CStr(otros(i)), otros(i + 1))
            Next
            ' Nothing is removed when no cheque matches, and the call fails.
            If cmd.ExecuteNonQuery() = 0 Then Throw New InvalidOperationException("No existe el cheque " & numCheque)
            cmd.Parameters.Clear()
            ' Only the cheque's entry is audited: the removal runs without a user.
            If insertar = 1 Then auditoria.InsertarTabla(tabla, numCheque, "Banco: " & codBanco, insertar, 0, eliminar, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Cheque")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
