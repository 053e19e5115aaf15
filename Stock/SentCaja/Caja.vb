Imports System.Data.SqlClient

Namespace SentCaja
''' <summary>
''' The cash registers (CAJA): each has its number, branch, ledger account and collector. Changes
''' are audited in AUDITORIATABLAS in the same transaction.
''' </summary>
Public Class Caja
    Private ser As New BD.ABD
    Private auditoria As New SentAuditoria.Auditoria
    Private sql As String

    Public Function Insertar(ByVal numeroCaja As String, ByVal codSucursal As Long, ByVal codPlanCuenta As Long, ByVal codCobrador As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(NUMCAJA), 0) + 1 FROM CAJA) " &
              "INSERT INTO CAJA(NUMCAJA, NUMEROCAJA, CODSUCURSAL, CODPLANCUENTA, CODCOBRADOR, CODEMPRESA, CODUSUARIO, FECGRA) " &
              "VALUES(@CODIGO, @NUMEROCAJA, @CODSUCURSAL, @CODPLANCUENTA, @CODCOBRADOR, @EMPRESA, @USUARIO, GETDATE())"
        Return Grabar(sql, numeroCaja, codSucursal, codPlanCuenta, codCobrador, codUsuario, codEmpresa, 0, 1, 0, 0)
    End Function

    ''' <summary>
    ''' The register's number is kept; its branch, account and collector change.
    ''' </summary>
    Public Function Modificar(ByVal numCaja As Long, ByVal codSucursal As Long, ByVal codPlanCuenta As Long, ByVal codCobrador As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        sql = "UPDATE CAJA SET CODSUCURSAL = @CODSUCURSAL, CODPLANCUENTA = @CODPLANCUENTA, CODCOBRADOR = @CODCOBRADOR, " &
              "CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE NUMCAJA = @NUMCAJA"
        Return Grabar(sql, "", codSucursal, codPlanCuenta, codCobrador, codUsuario, codEmpresa, numCaja, 0, 1, 0)
    End Function

    Public Function Eliminar(ByVal numCaja As Long, ByVal codSucursal As Long, ByVal codEmpresa As Long, ByVal codCobrador As Long, ByVal codUsuario As Long) As Boolean
        sql = "DELETE FROM CAJA WHERE NUMCAJA = @NUMCAJA"
        Return Grabar(sql, "", codSucursal, 0, codCobrador, codUsuario, codEmpresa, numCaja, 0, 0, 1)
    End Function

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT NUMCAJA FROM CAJA WHERE CODEMPRESA = @EMPRESA ORDER BY NUMCAJA", codEmpresa, 0)
    End Function

    Public Function DsRecorrerDescripcion(ByVal numCaja As Long, ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT C.NUMCAJA, RTRIM(C.NUMEROCAJA) AS NUMEROCAJA, C.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
                    "ISNULL(C.CODPLANCUENTA, 0) AS CODPLANCUENTA, ISNULL(RTRIM(P.NUMPLANCUENTA), '') AS NUMPLANCUENTA, ISNULL(RTRIM(P.DESPLANCUENTA), '') AS DESPLANCUENTA, " &
                    "C.CODCOBRADOR, ISNULL(RTRIM(CO.NUMCOBRADOR), '') AS NUMCOBRADOR, ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR FROM CAJA C " &
                    "LEFT OUTER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL LEFT OUTER JOIN PLANCUENTAS P ON P.CODPLANCUENTA = C.CODPLANCUENTA " &
                    "LEFT OUTER JOIN COBRADOR CO ON CO.CODCOBRADOR = C.CODCOBRADOR WHERE C.NUMCAJA = @NUMCAJA AND C.CODEMPRESA = @EMPRESA", codEmpresa, numCaja)
    End Function

    ''' <summary>
    ''' True when the register was already closed on or after the movement's date, so the movement
    ''' can no longer change. Users of level 1 may still change it.
    ''' </summary>
    Public Function ExisteCierre(ByVal numCaja As Long, ByVal codEmpresa As Long, ByVal fecha As String, ByVal usuNivel As Integer) As Boolean
        If usuNivel = 1 OrElse Not IsDate(fecha) Then Return False
        Return New SentCierreCaja.CierreCaja().VerificarCierre(numCaja, codEmpresa, fecha, "<=")
    End Function

    Private Function Leer(ByVal consulta As String, ByVal codEmpresa As Long, ByVal numCaja As Long) As DataSet
        Dim ds As New DataSet
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter(consulta, cnn)
            da.SelectCommand.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            da.SelectCommand.Parameters.AddWithValue("@NUMCAJA", numCaja)
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Private Function Grabar(ByVal consulta As String, ByVal numeroCaja As String, ByVal codSucursal As Long, ByVal codPlanCuenta As Long, ByVal codCobrador As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal numCaja As Long, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte) As Boolean
        ' The audit names the register by its number, read before the change.
        If numeroCaja = "" Then numeroCaja = New Funcion.Funcion().Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", CStr(numCaja), CStr(codEmpresa))
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GrabarCaja")
        Dim cmd As New SqlCommand(consulta, cnn, myTrans)
        Try
            ' An empty account (0) is stored as none.
            cmd.Parameters.AddWithValue("@NUMEROCAJA", numeroCaja)
            cmd.Parameters.AddWithValue("@CODSUCURSAL", codSucursal)
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", If(codPlanCuenta = 0, DBNull.Value, CObj(codPlanCuenta)))
            cmd.Parameters.AddWithValue("@CODCOBRADOR", codCobrador)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@USUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@NUMCAJA", numCaja)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Caja", numeroCaja, "Sucursal: " & codSucursal & " Cobrador: " & codCobrador, insertar, modificar, eliminar, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("GrabarCaja")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
