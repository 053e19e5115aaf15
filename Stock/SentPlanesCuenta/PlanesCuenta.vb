Imports System.Data.SqlClient

Namespace SentPlanesCuenta
''' <summary>
''' The chart of accounts (PLANCUENTAS): each account has its number, name, sub-account, level,
''' kind and whether entries may be booked to it (ASENTABLE).
''' </summary>
Public Class PlanesCuenta
    Private ser As New BD.ABD
    Private auditoria As New SentAuditoria.Auditoria
    Private sentfuncion As New Funcion.Funcion

    ''' <summary>
    ''' Adds the account and returns its key, 0 when it was not added. linea is the screen's mark
    ''' for the line it comes from, not kept.
    ''' </summary>
    Public Function Insertar(ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal cuenta As String, ByVal codEmpresa As Long, ByVal descripcion As String, ByVal tipoCuenta As Integer, ByVal asentable As Integer, ByVal nivel As Integer, ByVal subCuenta As String, ByVal linea As String) As Long
        Dim cnn As SqlConnection = ser.Abrir()
        Dim codigo As Long = sentfuncion.MaximoMas1("CODPLANCUENTA", "PLANCUENTAS", cnn)
        ser.Cerrar(cnn)
        If Grabar("INSERT INTO PLANCUENTAS(CODPLANCUENTA, NUMPLANCUENTA, DESPLANCUENTA, SUBCUENTA, TIPOCUENTA, ASENTABLE, NIVELCUENTA, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA) " &
                  "VALUES(@CODIGO, @CUENTA, @DESCRIPCION, @SUBCUENTA, @TIPO, @ASENTABLE, @NIVEL, @SUCURSAL, @USUARIO, @EMPRESA, GETDATE())",
                  codigo, codSucursal, codUsuario, cuenta, codEmpresa, descripcion, tipoCuenta, asentable, nivel, subCuenta, linea, 1, 0, 0) Then Return codigo
        Return 0
    End Function

    Public Function Modificar(ByVal codPlanCuenta As Long, ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal cuenta As String, ByVal codEmpresa As Long, ByVal descripcion As String, ByVal tipoCuenta As Integer, ByVal asentable As Integer, ByVal nivel As Integer, ByVal subCuenta As String, ByVal linea As String) As Boolean
        Return Grabar("UPDATE PLANCUENTAS SET NUMPLANCUENTA = @CUENTA, DESPLANCUENTA = @DESCRIPCION, SUBCUENTA = @SUBCUENTA, TIPOCUENTA = @TIPO, ASENTABLE = @ASENTABLE, " &
                      "NIVELCUENTA = @NIVEL, CODSUCURSAL = @SUCURSAL, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODPLANCUENTA = @CODIGO",
                      codPlanCuenta, codSucursal, codUsuario, cuenta, codEmpresa, descripcion, tipoCuenta, asentable, nivel, subCuenta, linea, 0, 1, 0)
    End Function

    ''' <summary>
    ''' An account with entries booked to it (DETASIENTO) is kept, and the call fails.
    ''' </summary>
    Public Function Eliminar(ByVal codPlanCuenta As Long) As Boolean
        Return Grabar("IF NOT EXISTS(SELECT 1 FROM DETASIENTO WHERE CODPLANCUENTA = @CODIGO) DELETE FROM PLANCUENTAS WHERE CODPLANCUENTA = @CODIGO",
                      codPlanCuenta, 0, 0, "", 0, "", 0, 0, 0, "", "", 0, 0, 1)
    End Function

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT CODPLANCUENTA FROM PLANCUENTAS WHERE CODEMPRESA = @EMPRESA ORDER BY NUMPLANCUENTA", codEmpresa, 0)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codPlanCuenta As Long, ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT CODPLANCUENTA, RTRIM(NUMPLANCUENTA) AS NUMPLANCUENTA, ISNULL(RTRIM(SUBCUENTA), '0') AS SUBCUENTA, RTRIM(DESPLANCUENTA) AS DESPLANCUENTA, " &
                    "ISNULL(ASENTABLE, 0) AS ASENTABLE, ISNULL(NIVELCUENTA, 0) AS NIVELCUENTA FROM PLANCUENTAS WHERE CODPLANCUENTA = @CODIGO AND CODEMPRESA = @EMPRESA", codEmpresa, codPlanCuenta)
    End Function

    ''' <summary>
    ''' The whole chart of the company, by number, for its export. The reader closes its
    ''' connection when it is closed.
    ''' </summary>
    Public Function Completo(ByVal codEmpresa As Long) As SqlDataReader
        Dim cnn As SqlConnection = ser.Abrir()
        Dim cmd As New SqlCommand("SELECT RTRIM(NUMPLANCUENTA) AS NUMPLANCUENTA, RTRIM(DESPLANCUENTA) AS DESPLANCUENTA, ISNULL(TIPOCUENTA, 0) AS TIPOCUENTA, " &
                                  "ISNULL(ASENTABLE, 0) AS ASENTABLE, ISNULL(NIVELCUENTA, 0) AS NIVELCUENTA FROM PLANCUENTAS WHERE CODEMPRESA = @EMPRESA ORDER BY NUMPLANCUENTA", cnn)
        cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Private Function Leer(ByVal consulta As String, ByVal codEmpresa As Long, ByVal codigo As Long) As DataSet
        Dim ds As New DataSet
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter(consulta, cnn)
            da.SelectCommand.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            da.SelectCommand.Parameters.AddWithValue("@CODIGO", codigo)
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' The change and its audit row commit together; a change that touches no row fails.
    ''' </summary>
    Private Function Grabar(ByVal consulta As String, ByVal codigo As Long, ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal cuenta As String, ByVal codEmpresa As Long, ByVal descripcion As String, ByVal tipoCuenta As Integer, ByVal asentable As Integer, ByVal nivel As Integer, ByVal subCuenta As String, ByVal linea As String, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte) As Boolean
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PlanCuenta")
        Try
            Dim cmd As New SqlCommand(consulta, cnn, myTrans)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@CUENTA", If(cuenta, ""))
            cmd.Parameters.AddWithValue("@DESCRIPCION", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@SUBCUENTA", If(subCuenta, ""))
            cmd.Parameters.AddWithValue("@TIPO", tipoCuenta)
            cmd.Parameters.AddWithValue("@ASENTABLE", asentable)
            cmd.Parameters.AddWithValue("@NIVEL", nivel)
            cmd.Parameters.AddWithValue("@SUCURSAL", codSucursal)
            cmd.Parameters.AddWithValue("@USUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            If cmd.ExecuteNonQuery() <= 0 Then Throw New InvalidOperationException("La cuenta no se ha grabado")
            cmd.Parameters.Clear()
            If codUsuario <> 0 Then auditoria.InsertarTabla("Plan de Cuentas", cuenta, descripcion, insertar, modificar, eliminar, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("PlanCuenta")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
