Partial Public Class Clientes

    ''' <summary>Traspaso de Clientes: the customers of the company that the seller origen holds pass to the seller destino.</summary>
    Public Function TraspasarPorVendedores(ByVal origen As Long, ByVal destino As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return funcion.EjecutarAuditado("UPDATE CLIENTES SET CODVENDEDOR = @DESTINO WHERE CODVENDEDOR = @ORIGEN AND CODEMPRESA = @EMPRESA",
                                        "Traspaso de Clientes", CStr(origen), "Al vendedor " & destino, 0, 1, 0, codUsuario, codEmpresa,
                                        "@DESTINO", destino, "@ORIGEN", origen, "@EMPRESA", codEmpresa)
    End Function

End Class
