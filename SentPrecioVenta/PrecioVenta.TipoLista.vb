Partial Public Class PrecioVenta

    ''' <summary>
    ''' The product's prices in the list (CODLISTA) of the company, without VAT, with the factor
    ''' that adds it (COHEFICIENTE), its rate and the decimals of each price's currency, as table
    ''' "Table" (the currency's decimals, not candecimal, round each price).
    ''' </summary>
    Public Function CargarPrecioTipolista(ByVal codProducto As Long, ByVal codLista As Long, ByVal candecimal As Long, ByVal codEmpresa As Long) As DataSet
        Return sentfuncion.Lista("SELECT PR.CODSUCURSAL, PR.CODMONEDA, PR.CODPRIORIDAD, PR.PRECIOVENTA, ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTE, " &
            "ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA, ISNULL(M.DECIMALES, 0) AS DECIMALES " &
            "FROM PRECIO PR INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT JOIN IVA I ON I.CODIVA = P.CODIVA LEFT JOIN MONEDA M ON M.CODMONEDA = PR.CODMONEDA " &
            "WHERE PR.CODPRODUCTO = @PRODUCTO AND PR.CODLISTA = @LISTA AND PR.CODEMPRESA = @EMPRESA ORDER BY PR.CODSUCURSAL, PR.CODPRIORIDAD",
            "@PRODUCTO", codProducto, "@LISTA", codLista, "@EMPRESA", codEmpresa)
    End Function

End Class
