''' <summary>
''' The purchase order of a replenishment (Orden de Compra por Reposición): the replenishment's lines
''' to order, and the order saved as insertar saves it, tied to the replenishment.
''' </summary>
Partial Public Class OrdenCompra

    ''' <summary>
    ''' The replenishment's lines (ORDENREPOSICIONDETALLE) with what to order (CANTIDAD, its CANTPEDIDO),
    ''' the cost it was figured at (COSTO), the product's last cost, currency and VAT rate.
    ''' </summary>
    Public Function DsDetalleReposicion(ByVal codReposicion As Long) As DataTable
        Return funcion.Tabla_Parametros("SELECT RD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODMONEDA, " &
            "ISNULL(RD.CANTPEDIDO, 0) AS CANTIDAD, ISNULL(RD.COSTOULTIMO, 0) AS COSTO, ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA " &
            "FROM ORDENREPOSICIONDETALLE RD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = RD.CODPRODUCTO LEFT JOIN IVA I ON I.CODIVA = P.CODIVA " &
            "WHERE RD.CODREPOSICION = @REPOSICION ORDER BY RD.LINEANUMERO", "@REPOSICION", codReposicion)
    End Function

    ''' <summary>
    ''' Saves the order as insertar does and marks the replenishment's lines with it
    ''' (ORDENREPOSICIONDETALLE.CODORDENCOMPRA), which is how the screen knows it has its order.
    ''' The order's code, 0 when it was not saved. The supplier's kind is the replenishment's own.
    ''' </summary>
    Public Function insertarConReposicion(ByVal codSucursalPertenece As Long, ByVal codReposicion As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                          ByVal codSucursal As Integer, ByVal codProveedor As Long, ByVal tipoProveedor As Integer, ByVal estado As Integer, ByVal codTransporte As Long,
                                          ByVal codComprobante As Integer, ByVal numOrdenCompra As String, ByVal fechaOrden As String, ByVal plazo As String, ByVal cotizacion1 As String,
                                          ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal ip As String, ByVal importe As String) As Long
        Dim codigo As Long = insertar(codSucursalPertenece, codMoneda, codUsuario, codEmpresa, codSucursal, codProveedor, estado, codTransporte, codComprobante, numOrdenCompra, fechaOrden,
                                      plazo, cotizacion1, cotizacion2, detalles, ip, importe)
        If codigo <> 0 Then funcion.EjecutarConParametros("UPDATE ORDENREPOSICIONDETALLE SET CODORDENCOMPRA = @ORDEN WHERE CODREPOSICION = @REPOSICION",
                                                     "@ORDEN", codigo, "@REPOSICION", codReposicion)
        Return codigo
    End Function

End Class
