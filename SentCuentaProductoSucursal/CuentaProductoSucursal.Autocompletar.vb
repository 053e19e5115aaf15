Partial Public Class CuentaProductoSucursal

    ''' <summary>Insertar without the detail and family, which it does not read (Autocompletar Cuentas por Sucursal).</summary>
    Public Function InsertarsSimple(ByVal codproducto As Long, ByVal producto As String, ByVal codsucursal As String, ByVal numsucursal As String, ByVal mercaderia As String, ByVal nummercaderia As String, ByVal costo As String, ByVal numcosto As String, ByVal privado As String, ByVal numprivado As String, ByVal publico As String, ByVal numpublico As String, ByVal exenta As String, ByVal numexenta As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Insertar(codproducto, producto, codsucursal, numsucursal, mercaderia, nummercaderia, costo, numcosto, privado, numprivado, publico, numpublico, exenta, numexenta, Nothing, "", codUsuario, codEmpresa)
    End Function

End Class
