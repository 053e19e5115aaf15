''' <summary>What the order-preparation printing screen (Impresión de Orden de Preparación) reads of a sale.</summary>
Partial Public Class Ventas

    ''' <summary>The sale's lines as they were ordered: Table (CodigoBarra, Desproducto, Cantidad), in line order.</summary>
    Public Function DsRecorrerDescripcionPedido(ByVal codigo_venta As Long) As DataSet
        Return Leer("SELECT RTRIM(P.CODIGOBARRA) AS CodigoBarra, RTRIM(P.DESPRODUCTO) AS Desproducto, D.CANTIDADVENTA AS Cantidad FROM VENTASDETALLE D " &
                    "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODVENTA = @VENTA ORDER BY D.LINEANUMERO", "@VENTA", codigo_venta)
    End Function

End Class
