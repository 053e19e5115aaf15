Imports System.Data.SqlClient

''' <summary>
''' What Configurar Cuentas calls: the accounts of the chart (PLANCUENTAS) that the check of negative
''' balances leaves out (NOPROCESAR = 1), as CODIGO and DESCRIPCION.
''' </summary>
Partial Public Class Ajustes

    ''' <summary>The company's accounts of condiciones (on PL), their code and description.</summary>
    Public Function CuentaContable(ByVal condiciones As String, ByVal codEmpresa As Long) As DataTable
        Dim tabla As New DataTable
        Dim conexion As SqlConnection = ser.Abrir()
        Try
            Dim consulta As New SqlCommand("SELECT PL.CODPLANCUENTA AS CODIGO, RTRIM(PL.DESPLANCUENTA) AS DESCRIPCION FROM PLANCUENTAS PL " &
                                           "WHERE PL.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY PL.NUMPLANCUENTA", conexion)
            consulta.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            Call New SqlDataAdapter(consulta).Fill(tabla)
        Finally
            ser.Cerrar(conexion)
        End Try
        Return tabla
    End Function

    ''' <summary>
    ''' The accounts of cuentas (CODIGO) are the ones left out of the check, the company's others go
    ''' back into it; all or nothing.
    ''' </summary>
    Public Function ActualizarCuentas(ByVal cuentas As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim conexion As SqlConnection = ser.Abrir()
        Dim transaccion As SqlTransaction = conexion.BeginTransaction(IsolationLevel.ReadCommitted, "Cuentas")
        Try
            Dim comando As New SqlCommand("UPDATE PLANCUENTAS SET NOPROCESAR = 0 WHERE CODEMPRESA = @EMPRESA", conexion, transaccion)
            comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            comando.ExecuteNonQuery()
            comando.CommandText = "UPDATE PLANCUENTAS SET NOPROCESAR = 1 WHERE CODEMPRESA = @EMPRESA AND CODPLANCUENTA = @CUENTA"
            comando.Parameters.Add("@CUENTA", SqlDbType.Decimal)
            For Each cuenta As DataRow In cuentas.Rows
                comando.Parameters("@CUENTA").Value = Val(cuenta("CODIGO"))
                comando.ExecuteNonQuery()
            Next
            transaccion.Commit()
            Return True
        Catch ex As Exception
            transaccion.Rollback("Cuentas")
            Return False
        Finally
            ser.Cerrar(conexion)
        End Try
    End Function

End Class
