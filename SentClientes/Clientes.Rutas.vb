Partial Public Class Clientes

    ''' <summary>
    ''' Rutas de Vendedores: the customers of detalle (CodCliente, CodRuta) given to the seller on
    ''' the day, in one transaction with their audit rows.
    ''' </summary>
    Public Function InsertarClienteVendedor(ByVal codVendedor As Long, ByVal codDia As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal detalle As DataTable) As Boolean
        Return funcion.EnTransaccion(Function(comando)
                                         comando.CommandText = "INSERT INTO CLIENTEVENDEDOR (CODCLIENTE, CODVENDEDOR, CODDIA, CODRUTA, CODUSUARIO, CODEMPRESA, FECGRA) " &
                                             "VALUES (@CLIENTE, @VENDEDOR, @DIA, @RUTA, @USUARIO, @EMPRESA, GETDATE())"
                                         For Each fila As DataRow In detalle.Rows
                                             comando.Parameters.Clear()
                                             For Each par As Object() In {New Object() {"@CLIENTE", fila("CodCliente")}, New Object() {"@VENDEDOR", codVendedor}, New Object() {"@DIA", codDia},
                                                                          New Object() {"@RUTA", If(IsDBNull(fila("CodRuta")), 0, fila("CodRuta"))}, New Object() {"@USUARIO", codUsuario}, New Object() {"@EMPRESA", codEmpresa}}
                                                 comando.Parameters.AddWithValue(CStr(par(0)), par(1))
                                             Next
                                             comando.ExecuteNonQuery()
                                             comando.Parameters.Clear()
                                             Call New SentAuditoria.Auditoria().InsertarTabla("Cliente Vendedor", CStr(fila("CodCliente")), CStr(codVendedor), 1, 0, 0, codUsuario, codEmpresa, comando)
                                         Next
                                         Return True
                                     End Function)
    End Function

End Class
