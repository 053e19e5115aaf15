Partial Public Class Funcion

    ''' <summary>The product's average cost (COSTOPP) with its VAT rate added, which the cash sale screen (VentasCaja) shows beside the price; 0 for a product not held.</summary>
    Public Function TraeCostoMasIva(ByVal codProducto As Object) As Decimal
        Dim costo As DataTable = Tabla_Parametros("SELECT ISNULL(P.COSTOPP, 0) * (1 + ISNULL(I.PORCENTAJEIVA, 0) / 100) FROM PRODUCTOS P LEFT JOIN IVA I ON I.CODIVA = P.CODIVA " &
                                                  "WHERE P.CODPRODUCTO = @PRODUCTO", "@PRODUCTO", Val(codProducto & ""))
        Return If(costo.Rows.Count = 0, 0D, CDec(costo.Rows(0)(0)))
    End Function

End Class
