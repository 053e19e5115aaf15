Imports System.Data.SqlClient

Partial Public Class Clientes

    ''' <summary>
    ''' Cambiar Código de Cliente: the customer (its CODCLIENTE) takes the new number, with an audit
    ''' row that names the old one and the customer.
    ''' </summary>
    Public Function UpdateNumcliente(ByVal codCliente As Long, ByVal numAnterior As String, ByVal numNuevo As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal descripcion As String) As Boolean
        Dim cn As SqlConnection = New BD.ABD().Abrir()
        Dim trans As SqlTransaction = cn.BeginTransaction(IsolationLevel.ReadCommitted, "CambioCodigo")
        Try
            Dim comando As New SqlCommand("UPDATE CLIENTES SET NUMCLIENTE = @NUEVO WHERE CODCLIENTE = @CODIGO AND CODEMPRESA = @EMPRESA", cn, trans)
            comando.Parameters.AddWithValue("@NUEVO", numNuevo.Trim)
            comando.Parameters.AddWithValue("@CODIGO", codCliente)
            comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            comando.ExecuteNonQuery()
            comando.Parameters.Clear()
            auditoria.InsertarTabla("Clientes", "Codigo = " & numAnterior & " -> " & numNuevo.Trim, descripcion, 0, 1, 0, codUsuario, codEmpresa, comando)
            trans.Commit()
            Return True
        Catch ex As Exception
            trans.Rollback("CambioCodigo")
            Return False
        Finally
            cn.Close()
        End Try
    End Function

End Class
