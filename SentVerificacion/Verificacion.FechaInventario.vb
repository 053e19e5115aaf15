Partial Public Class Verificacion

    ''' <summary>
    ''' Modificación de Fecha de Inventario: the product's last inventory date in the branch
    ''' (PRODUCTOSUCURSAL.ULTIMOINVENTARIO) changes from the day the screen read (anterior) to nueva,
    ''' with an audit row. 0 when it changed; 1 when no row of that day is found or the change fails.
    ''' </summary>
    Public Function Modificar_Fecha_Ultimo_Inventario(ByVal codProducto As String, ByVal codSucursal As String, ByVal nueva As Date, ByVal anterior As Date,
                                                      ByVal codUsuario As Long, ByVal codEmpresa As Long) As Integer
        Dim cambiada As Boolean = sentFuncion.EnTransaccion(
            Function(comando)
                comando.CommandText = "UPDATE PRODUCTOSUCURSAL SET ULTIMOINVENTARIO = @NUEVA WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL " &
                                      "AND ULTIMOINVENTARIO >= @ANTERIOR AND ULTIMOINVENTARIO < DATEADD(DAY, 1, @ANTERIOR)"
                comando.Parameters.AddWithValue("@NUEVA", nueva.Date)
                comando.Parameters.AddWithValue("@PRODUCTO", Val(codProducto))
                comando.Parameters.AddWithValue("@SUCURSAL", Val(codSucursal))
                comando.Parameters.AddWithValue("@ANTERIOR", anterior.Date)
                If comando.ExecuteNonQuery() = 0 Then Return False
                comando.Parameters.Clear()
                Call New SentAuditoria.Auditoria().InsertarTabla("Fecha de Ultimo Inventario", "Producto: " & codProducto & " Sucursal: " & codSucursal,
                                                                 anterior.ToString("dd/MM/yyyy") & " -> " & nueva.ToString("dd/MM/yyyy"), 0, 1, 0, codUsuario, codEmpresa, comando)
                Return True
            End Function)
        Return If(cambiada, 0, 1)
    End Function

End Class
