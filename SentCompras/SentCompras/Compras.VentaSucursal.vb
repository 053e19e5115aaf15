Imports System.Data.SqlClient
Namespace SentCompras
''' <summary>
''' What the sale to another branch (VentasSucursal) writes in the receiving company's database (the
''' connection it hands in, Principal.CONEXION_2): the sale copied as that company's purchase, and the
''' purchase changed to the invoice's data.
''' </summary>
Partial Public Class Compras

    ''' <summary>
    ''' The sale saved as a purchase in the database of conexion: InsertarCopia's purchase (its lines
    ''' into the branch's stock, its instalments, its payment order), booked in VAT as CompraCOPIAFennobex's;
    ''' each line of the sale bought at its net price (VAT and discount out), its gross price as the gross
    ''' cost. The tables the sale has none of are empty. Its code there, or 0.
    ''' </summary>
    Public Function InsertarCopiaVenta(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long,
                                       ByVal codigo_comprobante As Long, ByVal numero_compra As String, ByVal fecha_compra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                       ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, ByVal total_descuento As String,
                                       ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal codigo_ip As String,
                                       ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, ByVal fechaproceso As String, ByVal detOrdenCompra As DataTable,
                                       ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable, ByVal detCheque As DataTable, ByVal detTarjeta As DataTable,
                                       ByVal canDecimales As Integer, ByVal nrotimbrado As String, ByVal detRetencion As DataTable, ByVal desResponsable As String, ByVal desUsuario As String,
                                       ByVal sucursal_timbrado As String, ByVal porcentajeRet As String, ByVal importeRetencion As String, ByVal CodSucursalLogin As Long, ByVal nroordenpago As String,
                                       ByVal conexion As String) As Long
        Dim compra As New DataTable("detCompra")
        For Each columna As String In {"CodProducto", "Cantidad", "Costo", "CostoBruto", "PorIva", "UltimoCosto", "FactorPromedio", "CostoPPMaestro", "Costopp", "sugemayo", "sugedeta"}
            compra.Columns.Add(columna)
        Next
        For Each venta As DataRow In detalles.Rows
            Dim neto As Object = venta("precioventaneto")
            compra.Rows.Add(venta("CodProducto"), venta("Cantidad"), neto, venta("precioventabruto"), venta("PorIva"), neto, neto, neto, neto, "", "")
        Next
        Dim vacia As Func(Of DataTable, DataTable) = Function(tabla) If(tabla, New DataTable)
        Dim propia As BD.ABD = ser
        ser = New BD.ABD() With {.Conect = conexion}
        Try
            Return InsertarCopia(codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_proveedor, codigo_comprobante, numero_compra, fecha_compra, cotizacion1,
                                 cotizacion2, total_exenta, total_gravada, total_iva, total_compra, total_descuento, baseImponible, numresponsable, Lineas(compra, cotizacion1),
                                 vacia(detpaganza), codigo_ip, codigo_tipogastodet, codigo_centrocosto, modalidadPago, fechaproceso, vacia(detOrdenCompra), vacia(detGastoCompra),
                                 vacia(detPorcentajePrecio), vacia(detFormaPago), vacia(detCheque), vacia(detTarjeta), New DataTable, canDecimales, CStr(Val(nrotimbrado)),
                                 vacia(detRetencion), desResponsable, desUsuario, sucursal_timbrado, ImporteSql(porcentajeRet), ImporteSql(importeRetencion), CodSucursalLogin,
                                 "1", "0", "0", "0", nroordenpago)
        Finally
            ser = propia
        End Try
    End Function

    ''' <summary>
    ''' The purchase codCompra of the database of conexion given the invoice's data: its header
    ''' (currency, user, branch, supplier, voucher, number, date, rates, totals and timbrado) and each
    ''' line's cost at the invoice's price of its product (net, gross and VAT rate). The voucher's number
    ''' comes twice and the company only describes it. False when it could not be saved.
    ''' </summary>
    Public Function ModificarCompanyDatosFactura(ByVal codCompra As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long,
                                                 ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal numeroCompra As String, ByVal numeroComprobante As String,
                                                 ByVal fechaCompra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalExenta As String,
                                                 ByVal totalGravada As String, ByVal totalIva As String, ByVal totalCompra As String, ByVal totalDescuento As String,
                                                 ByVal baseImponible As String, ByVal detalles As DataTable, ByVal nroTimbrado As String, ByVal conexion As String) As Boolean
        Dim sentencias As New List(Of SqlCommand) From {
            Sentencia("UPDATE COMPRAS SET CODMONEDA = @MONEDA, CODUSUARIO = @USUARIO, CODSUCURSAL = @SUCURSAL, CODPROVEEDOR = @PROVEEDOR, CODCOMPROBANTE = @COMPROBANTE, " &
                      "NUMCOMPRA = @NUMERO, FECHACOMPRA = @FECHA, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, TOTALEXENTA = @EXENTA, TOTALGRAVADA = @GRAVADA, " &
                      "TOTALIVA = @IVA, TOTALCOMPRA = @TOTAL, TOTALDESCUENTO = @DESCUENTO, BASEIMPONIBLE = @BASE, NROTIMBRADO = @TIMBRADO, FECGRA = GETDATE() WHERE CODCOMPRA = @CODIGO",
                      "@MONEDA", codMoneda, "@USUARIO", codUsuario, "@SUCURSAL", codSucursal, "@PROVEEDOR", codProveedor, "@COMPROBANTE", codComprobante,
                      "@NUMERO", If(numeroCompra, ""), "@FECHA", CDate(fechaCompra), "@COTIZACION1", Val(cotizacion1), "@COTIZACION2", Val(cotizacion2),
                      "@EXENTA", Val(totalExenta), "@GRAVADA", Val(totalGravada), "@IVA", Val(totalIva), "@TOTAL", Val(totalCompra), "@DESCUENTO", Val(totalDescuento),
                      "@BASE", Val(baseImponible), "@TIMBRADO", If(nroTimbrado, ""), "@CODIGO", codCompra)}
        For Each linea As DataRow In detalles.Rows
            sentencias.Add(Sentencia("UPDATE COMPRASDETALLE SET COSTOUNITARIO = @NETO, COSTOBRUTO = @BRUTO, IVA = @PORIVA WHERE CODCOMPRA = @CODIGO AND CODPRODUCTO = @PRODUCTO",
                                     "@NETO", Val(ImporteSql(Texto(linea, "precioventaneto"))), "@BRUTO", Val(ImporteSql(Texto(linea, "precioventabruto"))),
                                     "@PORIVA", Val(ImporteSql(Texto(linea, "PorIva"))), "@CODIGO", codCompra, "@PRODUCTO", linea("CodProducto")))
        Next
        Try
            Ejecutar(sentencias, conexion)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
