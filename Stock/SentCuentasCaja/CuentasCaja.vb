Imports System.Data.SqlClient

Namespace SentCuentasCaja
''' <summary>
''' The accounts of the registers (CUENTACAJA): an account number, with its concept, maps each
''' branch and payment method to a ledger account, in the order given. CODCUENTA keys each mapping.
''' </summary>
Public Class CuentasCaja
    Private ser As New BD.ABD
    Private auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' One row per account number and branch.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT DISTINCT NUMCUENTA, CODSUCURSAL FROM CUENTACAJA WHERE CODEMPRESA = @EMPRESA ORDER BY NUMCUENTA, CODSUCURSAL", "", codEmpresa, 0, 0)
    End Function

    ''' <summary>
    ''' The first mapping (by order) of the account number in the branch.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal numCuenta As String, ByVal codEmpresa As Long, ByVal codSucursal As Long) As DataSet
        Return Leer("SELECT TOP 1 " & Columnas & " AND CJ.CODSUCURSAL = @SUCURSAL ORDER BY CJ.ORDEN", numCuenta, codEmpresa, codSucursal, 0)
    End Function

    ''' <summary>
    ''' All the mappings of the account number in the branch, by order. The amount is not used.
    ''' </summary>
    Public Function CargarCuenta(ByVal numCuenta As String, ByVal importe As Double, ByVal codEmpresa As Long, ByVal codSucursal As Long) As DataTable
        Return Leer("SELECT " & Columnas & " AND CJ.CODSUCURSAL = @SUCURSAL ORDER BY CJ.ORDEN", numCuenta, codEmpresa, codSucursal, 0).Tables(0)
    End Function

    ''' <summary>
    ''' True when the account number already maps the payment method in the branch.
    ''' </summary>
    Public Function ExisteDetalleCUENTACAJA(ByVal codCuenta As Long, ByVal numCuenta As String, ByVal codSucursal As Long, ByVal codForCobro As Long, ByVal codEmpresa As Long) As Boolean
        Return Leer("SELECT CODCUENTA FROM CUENTACAJA WHERE NUMCUENTA = @NUMCUENTA AND CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL AND CODFORCOBRO = @FORCOBRO",
                    numCuenta, codEmpresa, codSucursal, codForCobro).Tables(0).Rows.Count > 0
    End Function

    ''' <summary>
    ''' Adds a mapping; the ledger account is given by its number. The same-reference option of the
    ''' screen (mismasCuentas) has nothing to copy to among accounts and takes no part.
    ''' </summary>
    Public Function Insertar(ByVal codEmpresa As Long, ByVal numCuenta As String, ByVal codSucursal As Long, ByVal numPlanCuenta As String, ByVal orden As String, ByVal codForCobro As Long, ByVal codUsuario As Long, ByVal mismasCuentas As Object, ByVal desConcepto As String, ByVal desCuenta As String, ByVal enOferta As Byte) As Boolean
        Dim sql As String = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCUENTA), 0) + 1 FROM CUENTACAJA) " &
                            "INSERT INTO CUENTACAJA(CODCUENTA, NUMCUENTA, DESCONCEPTO, DESCUENTA, CODSUCURSAL, CODFORCOBRO, ORDEN, CODPLANCUENTA, OFERTA, CODUSUARIO, CODEMPRESA, FECGRA) " &
                            "VALUES(@CODIGO, @NUMCUENTA, @DESCONCEPTO, @DESCUENTA, @SUCURSAL, @FORCOBRO, @ORDEN, " &
                            "(SELECT MAX(CODPLANCUENTA) FROM PLANCUENTAS WHERE NUMPLANCUENTA = @NUMPLANCUENTA AND CODEMPRESA = @EMPRESA), @OFERTA, @USUARIO, @EMPRESA, GETDATE())"
        Return Grabar(sql, numCuenta, desConcepto, codUsuario, codEmpresa, 1, 0, 0, "@NUMCUENTA", If(numCuenta, ""), "@DESCONCEPTO", If(desConcepto, ""), "@DESCUENTA", If(desCuenta, ""),
                      "@SUCURSAL", codSucursal, "@FORCOBRO", codForCobro, "@ORDEN", CInt(Val(orden)), "@NUMPLANCUENTA", If(numPlanCuenta, ""), "@OFERTA", enOferta, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' Removes every mapping of the account number in the branch.
    ''' </summary>
    Public Function EliminarTodo(ByVal numCuenta As String, ByVal codSucursal As Long, ByVal codEmpresa As Long) As Boolean
        Return Grabar("DELETE FROM CUENTACAJA WHERE NUMCUENTA = @NUMCUENTA AND CODSUCURSAL = @SUCURSAL AND CODEMPRESA = @EMPRESA", numCuenta, "Sucursal: " & codSucursal, 0, codEmpresa, 0, 0, 1,
                      "@NUMCUENTA", If(numCuenta, ""), "@SUCURSAL", codSucursal, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' Removes the one mapping keyed by codCuenta.
    ''' </summary>
    Public Function EliminarCUENTASUCURSAL(ByVal codSucursal As Long, ByVal codCuenta As Long, ByVal codEmpresa As Long, ByVal numCuenta As String, ByVal codForCobro As Long) As Boolean
        Return Grabar("DELETE FROM CUENTACAJA WHERE CODCUENTA = @CODCUENTA AND CODSUCURSAL = @SUCURSAL AND CODEMPRESA = @EMPRESA", numCuenta, "Sucursal: " & codSucursal, 0, codEmpresa, 0, 0, 1,
                      "@CODCUENTA", codCuenta, "@SUCURSAL", codSucursal, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' Sets the offer flag of the mapping.
    ''' </summary>
    Public Function MODIFICAR_PRODUCTO(ByVal codCuenta As Long, ByVal oferta As Long) As Boolean
        Return Grabar("UPDATE CUENTACAJA SET OFERTA = @OFERTA WHERE CODCUENTA = @CODCUENTA", "", "", 0, 0, 0, 0, 0, "@OFERTA", oferta, "@CODCUENTA", codCuenta)
    End Function

    Private Const Columnas As String =
        "CJ.CODCUENTA, RTRIM(CJ.NUMCUENTA) AS NUMCUENTA, ISNULL(RTRIM(CJ.DESCONCEPTO), '') AS DESCONCEPTO, ISNULL(RTRIM(CJ.DESCUENTA), '') AS DESCUENTA, CJ.ORDEN, " &
        "CJ.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, CJ.CODFORCOBRO, ISNULL(RTRIM(F.NUMFORCOBRO), '') AS NUMFORCOBRO, " &
        "ISNULL(RTRIM(F.DESFORCOBRO), '') AS DESFORCOBRO, ISNULL(RTRIM(P.NUMPLANCUENTA), '') AS NUMPLANCUENTA, ISNULL(CJ.OFERTA, 0) AS OFERTA FROM CUENTACAJA CJ " &
        "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = CJ.CODSUCURSAL LEFT OUTER JOIN TIPOFORMACOBRO F ON F.CODFORCOBRO = CJ.CODFORCOBRO " &
        "LEFT OUTER JOIN PLANCUENTAS P ON P.CODPLANCUENTA = CJ.CODPLANCUENTA WHERE CJ.NUMCUENTA = @NUMCUENTA AND CJ.CODEMPRESA = @EMPRESA"

    Private Function Leer(ByVal consulta As String, ByVal numCuenta As String, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codForCobro As Long) As DataSet
        Dim ds As New DataSet
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter(consulta, cnn)
            da.SelectCommand.Parameters.AddWithValue("@NUMCUENTA", If(numCuenta, "").Trim)
            da.SelectCommand.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            da.SelectCommand.Parameters.AddWithValue("@SUCURSAL", codSucursal)
            da.SelectCommand.Parameters.AddWithValue("@FORCOBRO", codForCobro)
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Runs the change and its audit row in one transaction; valores holds the parameters as name,
    ''' value pairs. A change by no user (codUsuario 0) is not audited.
    ''' </summary>
    Private Function Grabar(ByVal consulta As String, ByVal numCuenta As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte, ByVal ParamArray valores() As Object) As Boolean
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CuentaCaja")
        Try
            Dim cmd As New SqlCommand(consulta, cnn, myTrans)
            For i As Integer = 0 To valores.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
            Next
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            If codUsuario <> 0 Then auditoria.InsertarTabla("Cuenta Caja", numCuenta, descripcion, insertar, modificar, eliminar, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("CuentaCaja")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
