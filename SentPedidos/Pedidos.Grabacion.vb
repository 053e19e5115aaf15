Imports System.Data.SqlClient

''' <summary>
''' What the Pedidos screen saves: an order (PEDIDO) and its lines (PEDIDODETALLE) in one
''' transaction, under the columns that ImportarPedidos writes and RecorrerDescripcion and
''' RecorrerDetalle read back; each change audited.
''' </summary>
Partial Public Class Pedidos

    ''' <summary>
    ''' A new order under the next code, with the number typed; the numbering of this PC (DETPC of
    ''' ip, the branch and the voucher type) moves on by one, as an imported order moves it. Returns
    ''' the new code, 0 when nothing was saved.
    ''' </summary>
    Public Function Insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Object, ByVal codCliente As Object,
                             ByVal codComprobante As Object, ByVal numPedido As String, ByVal fecha As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal totalExenta As Object, ByVal totalGravada As Object, ByVal totalIva As Object, ByVal totalDescuento As String, ByVal porcentajeDescuento As Decimal,
                             ByVal codVendedor As Object, ByVal estado As Integer, ByVal tipoPedido As String, ByVal detalles As DataTable, ByVal ip As String,
                             ByVal tipoPrecio As Object, ByVal dirEnvio As String, ByVal ip2 As String, ByVal codCondicion As Object, ByVal codLista As Object,
                             ByVal numSucursal As String, ByVal comisionProfesional As Decimal, ByVal modalidad As Integer) As Long
        Dim codigo As Long = 0
        Dim hecho As Boolean = sentFuncion.EnTransaccion(Function(comando)
                                                             comando.CommandText = "SELECT ISNULL(MAX(CODPEDIDO), 0) + 1 FROM PEDIDO"
                                                             codigo = CLng(comando.ExecuteScalar())
                                                             comando.CommandText = "INSERT INTO PEDIDO (CODPEDIDO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMPEDIDO, FECHAPEDIDO, " &
                                                                 "PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOPEDIDO, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, " &
                                                                 "ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCONDICION, CODLISTA) VALUES (@CODIGO, @MONEDA, @USUARIO, @EMPRESA, @SUCURSAL, " &
                                                                 "@CLIENTE, @COMPROBANTE, @NUMERO, @FECHA, @PORCENTAJE, @VENDEDOR, @TIPOPEDIDO, @COTIZACION1, @COTIZACION2, @MODALIDAD, @EXENTA, @GRAVADA, " &
                                                                 "@IVA, @DESCUENTO, @ESTADO, GETDATE(), @TIPOPRECIO, @DIRENVIO, @COMISION, @CONDICION, @LISTA) " &
                                                                 "UPDATE DETPC SET ULTIMO = ISNULL(ULTIMO, 0) + 1 WHERE IP = @IP AND CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE"
                                                             Cabecera(comando, codigo, codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numPedido, fecha, cotizacion1, cotizacion2,
                                                                      totalExenta, totalGravada, totalIva, totalDescuento, porcentajeDescuento, codVendedor, estado, tipoPedido, tipoPrecio, dirEnvio,
                                                                      codCondicion, codLista, comisionProfesional, modalidad)
                                                             comando.Parameters.AddWithValue("@IP", If(ip, ""))
                                                             comando.ExecuteNonQuery()
                                                             Lineas(comando, codigo, detalles)
                                                             auditoria.InsertarTabla("Pedidos", numPedido, "Sucursal " & numSucursal, 1, 0, 0, codUsuario, codEmpresa, comando)
                                                             Return True
                                                         End Function)
        Return If(hecho, codigo, 0)
    End Function

    ''' <summary>The order's header takes the screen's values and its lines are those of detalles (the ones not marked Eliminado).</summary>
    Public Function Modificar(ByVal codPedido As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Object, ByVal codCliente As Object,
                              ByVal codComprobante As Object, ByVal numPedido As String, ByVal fecha As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                              ByVal totalExenta As Object, ByVal totalGravada As Object, ByVal totalIva As Object, ByVal totalDescuento As String, ByVal porcentajeDescuento As Decimal,
                              ByVal codVendedor As Object, ByVal estado As Integer, ByVal tipoPedido As String, ByVal detalles As DataTable, ByVal ip As String,
                              ByVal tipoPrecio As Object, ByVal dirEnvio As String, ByVal ip2 As String, ByVal codCondicion As Object, ByVal codLista As Object,
                              ByVal numSucursal As String, ByVal comisionProfesional As Decimal, ByVal modalidad As Integer) As Boolean
        Return sentFuncion.EnTransaccion(Function(comando)
                                             comando.CommandText = "UPDATE PEDIDO SET CODMONEDA = @MONEDA, CODUSUARIO = @USUARIO, CODSUCURSAL = @SUCURSAL, CODCLIENTE = @CLIENTE, " &
                                                 "CODCOMPROBANTE = @COMPROBANTE, NUMPEDIDO = @NUMERO, FECHAPEDIDO = @FECHA, PORCENTAJEDESCUENTO = @PORCENTAJE, CODVENDEDOR = @VENDEDOR, " &
                                                 "TIPOPEDIDO = @TIPOPEDIDO, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, MODALIDADPAGO = @MODALIDAD, TOTALEXENTA = @EXENTA, " &
                                                 "TOTALGRAVADA = @GRAVADA, TOTALIVA = @IVA, TOTALDESCUENTO = @DESCUENTO, ESTADO = @ESTADO, FECGRA = GETDATE(), TIPOPRECIO = @TIPOPRECIO, " &
                                                 "DIRENVIO = @DIRENVIO, COMISIONPROFESIONAL = @COMISION, CODCONDICION = @CONDICION, CODLISTA = @LISTA WHERE CODPEDIDO = @CODIGO AND CODEMPRESA = @EMPRESA " &
                                                 "DELETE FROM PEDIDODETALLE WHERE CODPEDIDO = @CODIGO"
                                             Cabecera(comando, codPedido, codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numPedido, fecha, cotizacion1, cotizacion2,
                                                      totalExenta, totalGravada, totalIva, totalDescuento, porcentajeDescuento, codVendedor, estado, tipoPedido, tipoPrecio, dirEnvio,
                                                      codCondicion, codLista, comisionProfesional, modalidad)
                                             comando.ExecuteNonQuery()
                                             Lineas(comando, codPedido, detalles)
                                             auditoria.InsertarTabla("Pedidos", numPedido, "Sucursal " & numSucursal, 0, 1, 0, codUsuario, codEmpresa, comando)
                                             Return True
                                         End Function)
    End Function

    ''' <summary>The order goes with its lines.</summary>
    Public Function Eliminar(ByVal codPedido As Long, ByVal codSucursal As Object, ByVal detalles As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                             ByVal numPedido As String, ByVal codComprobante As Object, ByVal codMoneda As Long, ByVal codCliente As Long, ByVal total As String,
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String) As Boolean
        Return sentFuncion.EnTransaccion(Function(comando)
                                             comando.CommandText = "DELETE FROM PEDIDODETALLE WHERE CODPEDIDO = @CODIGO DELETE FROM PEDIDO WHERE CODPEDIDO = @CODIGO AND CODEMPRESA = @EMPRESA"
                                             comando.Parameters.AddWithValue("@CODIGO", codPedido)
                                             comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
                                             comando.ExecuteNonQuery()
                                             comando.Parameters.Clear()
                                             auditoria.InsertarTabla("Pedidos", numPedido, fecha, 0, 0, 1, codUsuario, codEmpresa, comando)
                                             Return True
                                         End Function)
    End Function

    Private Shared Sub Cabecera(ByVal comando As SqlCommand, ByVal codigo As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                ByVal codSucursal As Object, ByVal codCliente As Object, ByVal codComprobante As Object, ByVal numPedido As String, ByVal fecha As Date,
                                ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalExenta As Object, ByVal totalGravada As Object, ByVal totalIva As Object,
                                ByVal totalDescuento As String, ByVal porcentajeDescuento As Decimal, ByVal codVendedor As Object, ByVal estado As Integer, ByVal tipoPedido As String,
                                ByVal tipoPrecio As Object, ByVal dirEnvio As String, ByVal codCondicion As Object, ByVal codLista As Object, ByVal comisionProfesional As Decimal,
                                ByVal modalidad As Integer)
        comando.Parameters.Clear()
        Dim valores As Object() = {"@CODIGO", codigo, "@MONEDA", codMoneda, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa, "@SUCURSAL", Val(codSucursal & ""),
                                      "@CLIENTE", Val(codCliente & ""), "@COMPROBANTE", Val(codComprobante & ""), "@NUMERO", If(numPedido, "").Trim, "@FECHA", fecha.Date,
                                      "@PORCENTAJE", porcentajeDescuento, "@VENDEDOR", Val(codVendedor & ""), "@TIPOPEDIDO", Val(tipoPedido & ""),
                                      "@COTIZACION1", Importe(cotizacion1), "@COTIZACION2", Importe(cotizacion2), "@MODALIDAD", modalidad, "@EXENTA", Importe(totalExenta),
                                      "@GRAVADA", Importe(totalGravada), "@IVA", Importe(totalIva), "@DESCUENTO", Importe(totalDescuento), "@ESTADO", estado,
                                      "@TIPOPRECIO", Val(tipoPrecio & ""), "@DIRENVIO", If(dirEnvio, ""), "@COMISION", comisionProfesional,
                                      "@CONDICION", Val(codCondicion & ""), "@LISTA", Val(codLista & "")}
        For i As Integer = 0 To valores.Length - 2 Step 2
            comando.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
        Next
    End Sub

    ''' <summary>The lines of detalles not marked Eliminado, numbered in their order.</summary>
    Private Shared Sub Lineas(ByVal comando As SqlCommand, ByVal codigo As Long, ByVal detalles As DataTable)
        comando.CommandText = "INSERT INTO PEDIDODETALLE (CODPEDIDO, CODPRODUCTO, CODMONEDA, CANTIDADPEDIDO, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, " &
            "COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, CODLISTA, CODPRODUCTOPROMOCION) VALUES (@CODIGO, @PRODUCTO, @MONEDA, @CANTIDAD, " &
            "@BRUTO, @NETO, @LISTA, @PROMEDIO, @ULTIMO, @IVA, @DESC, @COMISION, @LINEA, @CODLISTA, @PROMOCION)"
        Dim linea As Integer = 0
        For Each fila As DataRow In detalles.Rows
            If fila.RowState = DataRowState.Deleted OrElse Val(fila("Eliminado") & "") = 1 Then Continue For
            linea += 1
            comando.Parameters.Clear()
            comando.Parameters.AddWithValue("@CODIGO", codigo)
            comando.Parameters.AddWithValue("@PRODUCTO", Val(fila("CodProducto") & ""))
            comando.Parameters.AddWithValue("@MONEDA", Val(fila("CodMoneda") & ""))
            comando.Parameters.AddWithValue("@CANTIDAD", Importe(fila("Cantidad")))
            comando.Parameters.AddWithValue("@BRUTO", Importe(fila("Precioventabruto")))
            comando.Parameters.AddWithValue("@NETO", Importe(fila("Precioventaneto")))
            comando.Parameters.AddWithValue("@LISTA", Importe(fila("Precioventalista")))
            comando.Parameters.AddWithValue("@PROMEDIO", Importe(fila("Costopromedio")))
            comando.Parameters.AddWithValue("@ULTIMO", Importe(fila("UltimoCosto")))
            comando.Parameters.AddWithValue("@IVA", Importe(fila("PorIva")))
            comando.Parameters.AddWithValue("@DESC", Importe(fila("PorDesc")))
            comando.Parameters.AddWithValue("@COMISION", Importe(fila("Porcencomi")))
            comando.Parameters.AddWithValue("@LINEA", linea)
            comando.Parameters.AddWithValue("@CODLISTA", Val(fila("CodLista") & ""))
            comando.Parameters.AddWithValue("@PROMOCION", Val(fila("CodProductoPromocion") & ""))
            comando.ExecuteNonQuery()
        Next
    End Sub

    ''' <summary>An amount as the screen shows it (in the culture of the session), 0 when empty.</summary>
    Private Shared Function Importe(ByVal valor As Object) As Decimal
        Dim numero As Decimal
        Return If(Decimal.TryParse(valor & "", numero), numero, 0D)
    End Function

End Class
