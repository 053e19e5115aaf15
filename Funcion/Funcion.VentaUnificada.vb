Partial Public Class Funcion

    ''' <summary>
    ''' The customer's balance in the currency of the sale (codMoneda at cotizacion): its unpaid
    ''' instalments (FACTURACOBRAR) and promissory notes (PAGARE), those in another currency by
    ''' their own rate; the counter screens weigh it against the credit limit.
    ''' </summary>
    Public Function SaldoCliente(ByVal codCliente As Object, ByVal codMoneda As Object, ByVal cotizacion As String, ByVal hastaFecha As String, ByVal codEmpresa As Long) As Decimal
        Dim tasa As Decimal = If(Val(cotizacion) = 0, 1D, CDec(Val(cotizacion)))
        Dim saldo As DataTable = Tabla_Parametros("SELECT ISNULL(SUM(CASE WHEN S.CODMONEDA = @MONEDA THEN S.SALDO ELSE S.SALDO * S.COTIZACION1 / @TASA END), 0) " &
            "FROM (SELECT V.CODMONEDA, FC.SALDOCUOTA AS SALDO, ISNULL(V.COTIZACION1, 1) AS COTIZACION1 FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON V.CODVENTA = FC.CODVENTA " &
            "WHERE V.CODCLIENTE = @CLIENTE AND V.CODEMPRESA = @EMPRESA UNION ALL " &
            "SELECT P.CODMONEDA, P.SALDOPAGARE, ISNULL(P.COTIZACION1, 1) FROM PAGARE P WHERE P.CODCLIENTE = @CLIENTE AND P.CODEMPRESA = @EMPRESA) S",
            "@MONEDA", Val(codMoneda & ""), "@TASA", tasa, "@CLIENTE", Val(codCliente & ""), "@EMPRESA", codEmpresa)
        Return CDec(saldo.Rows(0)(0))
    End Function

    ''' <summary>The sale's electronic document (VENTASDE: its CDC and the tax authority's state); no row when the sale has none.</summary>
    Public Function DatosVentaDE(ByVal codigo_venta As Object) As DataTable
        Return Tabla_Parametros("SELECT CODVENTA, CDC, ESTADOSET, MENSAJESET FROM VENTASDE WHERE CODVENTA = @VENTA", "@VENTA", Val(codigo_venta & ""))
    End Function

    ''' <summary>
    ''' A price in one currency (Str's form, "123.45") in another, by each currency's last sales
    ''' rate of the company (COTIZACION.FACTORVENTA); unchanged where either has no rate.
    ''' </summary>
    Public Function calcular_precio(ByVal precio As String, ByVal codMonedaOrigen As Long, ByVal codMonedaDestino As Long, ByVal codEmpresa As Long) As Decimal
        Dim tasas As DataTable = Tabla_Parametros("SELECT (SELECT TOP 1 FACTORVENTA FROM COTIZACION WHERE CODMONEDA = @ORIGEN AND CODEMPRESA = @EMPRESA ORDER BY FECHAMOVIMIENTO DESC), " &
            "(SELECT TOP 1 FACTORVENTA FROM COTIZACION WHERE CODMONEDA = @DESTINO AND CODEMPRESA = @EMPRESA ORDER BY FECHAMOVIMIENTO DESC)",
            "@ORIGEN", codMonedaOrigen, "@DESTINO", codMonedaDestino, "@EMPRESA", codEmpresa)
        Dim valor As Decimal = CDec(Val(precio))
        If IsDBNull(tasas.Rows(0)(0)) OrElse IsDBNull(tasas.Rows(0)(1)) OrElse CDec(tasas.Rows(0)(1)) = 0 Then Return valor
        Return valor * CDec(tasas.Rows(0)(0)) / CDec(tasas.Rows(0)(1))
    End Function

    ''' <summary>True when the estimate holds a product that belongs to another branch (PRODUCTOS.SUCURSALPERTENECE).</summary>
    Public Function verificarSiHayProductoBoutique(ByVal codigo_presupuesto As String, ByVal codigo_sucursal As Long) As Boolean
        Return CInt(Tabla_Parametros("SELECT COUNT(*) FROM PRESUPUESTOVENTASDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "WHERE D.CODPRESUPUESTO = @PRESUPUESTO AND P.SUCURSALPERTENECE IS NOT NULL AND P.SUCURSALPERTENECE <> @SUCURSAL",
            "@PRESUPUESTO", Val(codigo_presupuesto), "@SUCURSAL", codigo_sucursal).Rows(0)(0)) > 0
    End Function

    ''' <summary>
    ''' What of the product the estimate still holds for its advance-payment sales: its quantity in
    ''' the estimate less what the sales that took the estimate in (not annulled) sold of it.
    ''' </summary>
    Public Function ExistenPendientesPorProducto(ByVal codigo_presupuesto As Long, ByVal codigo_producto As Long) As Decimal
        Return CDec(Tabla_Parametros("SELECT ISNULL(SUM(D.CANTIDAD), 0) - ISNULL((SELECT SUM(VD.CANTIDADVENTA) FROM VENTASDETALLE VD INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " &
            "WHERE VD.CODPRODUCTO = @PRODUCTO AND V.ESTADO <> 5 AND V.CODVENTA IN (SELECT CODVENTA FROM VENTASPRESUPUESTO WHERE CODPRESUPUESTO = @PRESUPUESTO " &
            "UNION SELECT CODVENTAS FROM PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = @PRESUPUESTO)), 0) " &
            "FROM PRESUPUESTOVENTASDETALLE D WHERE D.CODPRESUPUESTO = @PRESUPUESTO AND D.CODPRODUCTO = @PRODUCTO",
            "@PRESUPUESTO", codigo_presupuesto, "@PRODUCTO", codigo_producto).Rows(0)(0))
    End Function

End Class
