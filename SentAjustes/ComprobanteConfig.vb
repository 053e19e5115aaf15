Imports System.Data.SqlClient

''' <summary>
''' The earlier form of the process accounts (CONFIGURARCTAPROCESO), as the first Configurar Cuentas
''' de Proceso screen keeps it: one row per configuration with ten vouchers (COMPROBANTE1 to 10) and
''' ten accounts (CUENTA1 to 10). ComprobantesConfig changes such a row (Modificar) and lists the
''' configurations; this class adds the row and reads it back with the voucher and account numbers
''' and descriptions. A voucher or account of 0, Nothing or "" is stored as NULL.
''' </summary>
Public Class ComprobanteConfig
    Inherits ComprobantesConfig

    Public Overloads Function Insertar(ByVal comprobante1 As String, ByVal comprobante2 As String, ByVal comprobante3 As String, ByVal comprobante4 As String, ByVal comprobante5 As String,
                                       ByVal comprobante6 As String, ByVal comprobante7 As String, ByVal comprobante8 As String, ByVal comprobante9 As String, ByVal comprobante10 As String,
                                       ByVal cuenta1 As String, ByVal cuenta2 As String, ByVal cuenta3 As String, ByVal cuenta4 As String, ByVal cuenta5 As String,
                                       ByVal cuenta6 As String, ByVal cuenta7 As String, ByVal cuenta8 As String, ByVal cuenta9 As String, ByVal cuenta10 As String,
                                       ByVal codEmpresa As Long, ByVal codUsuario As Long) As Boolean
        Dim comprobantes() As String = {comprobante1, comprobante2, comprobante3, comprobante4, comprobante5, comprobante6, comprobante7, comprobante8, comprobante9, comprobante10}
        Dim cuentas() As String = {cuenta1, cuenta2, cuenta3, cuenta4, cuenta5, cuenta6, cuenta7, cuenta8, cuenta9, cuenta10}
        Dim columnas, valores As String
        columnas = "" : valores = ""
        Dim ser As New BD.ABD
        Dim cnn As SqlConnection = ser.Abrir()
        Dim tran As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted)
        Try
            Dim cmd As New SqlCommand("", cnn, tran)
            For i As Integer = 1 To 10
                columnas &= ", COMPROBANTE" & i & ", CUENTA" & i
                valores &= ", @COMPROBANTE" & i & ", @CUENTA" & i
                cmd.Parameters.AddWithValue("@COMPROBANTE" & i, Codigo(comprobantes(i - 1)))
                cmd.Parameters.AddWithValue("@CUENTA" & i, Codigo(cuentas(i - 1)))
            Next
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@USUARIO", codUsuario)
            cmd.CommandText = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCONFIG), 0) + 1 FROM CONFIGURARCTAPROCESO) " &
                              "INSERT INTO CONFIGURARCTAPROCESO (CODCONFIG, LINEANUMERO, CODEMPRESA, CODUSUARIO, FECGRA" & columnas & ") " &
                              "VALUES (@CODIGO, @CODIGO, @EMPRESA, @USUARIO, GETDATE()" & valores & ")"
            cmd.ExecuteNonQuery()
            tran.Commit()
            Return True
        Catch ex As Exception
            tran.Rollback()
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' The row with, for each of the ten places, CODCOMPROBANTEn, COMPROBANTEn (number) and
    ''' DESCOMPROBANTEn, and CODCUENTAn, CUENTAn (number) and DESCUENTAn; 0 and "" where none is set.
    ''' </summary>
    Public Shadows Function DsRecorrerDescripcion(ByVal codigo As Long, ByVal codEmpresa As Long) As DataTable
        Dim campos, uniones As String
        campos = "" : uniones = ""
        For i As Integer = 1 To 10
            campos &= ", ISNULL(CP.COMPROBANTE" & i & ", 0) AS CODCOMPROBANTE" & i & ", ISNULL(RTRIM(TC" & i & ".NUMTIPOCOMPRO), '') AS COMPROBANTE" & i &
                      ", ISNULL(RTRIM(TC" & i & ".DESCOMPROBANTE), '') AS DESCOMPROBANTE" & i &
                      ", ISNULL(CP.CUENTA" & i & ", 0) AS CODCUENTA" & i & ", ISNULL(RTRIM(PC" & i & ".NUMPLANCUENTA), '') AS CUENTA" & i &
                      ", ISNULL(RTRIM(PC" & i & ".DESPLANCUENTA), '') AS DESCUENTA" & i
            uniones &= " LEFT JOIN TIPOCOMPROBANTE TC" & i & " ON TC" & i & ".CODCOMPROBANTE = CP.COMPROBANTE" & i &
                       " LEFT JOIN PLANCUENTAS PC" & i & " ON PC" & i & ".CODPLANCUENTA = CP.CUENTA" & i
        Next
        Dim dt As New DataTable("DESCRIPCION")
        Dim ser As New BD.ABD
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim cmd As New SqlCommand("SELECT CP.CODCONFIG" & campos & " FROM CONFIGURARCTAPROCESO CP" & uniones & " WHERE CP.CODCONFIG = @CODIGO AND CP.CODEMPRESA = @EMPRESA", cnn)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            Call New SqlDataAdapter(cmd).Fill(dt)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    Private Function Codigo(ByVal valor As String) As Object
        If Val(valor & "") = 0 Then Return DBNull.Value
        Return Val(valor)
    End Function
End Class
