''' <summary>What the unified sales screen (VentaUnif2022) calls of the returns.</summary>
Partial Public Class Devolucion

    ''' <summary>
    ''' The lines of the sale (parametros(0), its code) as the sale screens load them back, each with
    ''' what the returns that affect the sale (active, ESTADO 0) gave back of its product
    ''' (CANTIDADDEVUELTA). The line's note is not kept: empty.
    ''' </summary>
    Public Function verificarDevolucionesConAfecta(ByVal parametros As Object()) As DataTable
        Return funcion.Tabla_Parametros("SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO), '') AS DESPRODUCTO, V.CANTIDADVENTA, '' AS OBSERVACION, " &
                                        "V.PRECIOVENTABRUTO, V.IVA, P.CODMONEDA, ISNULL(V.COSTOULTIMO, 0) AS COSTOULTIMO, ISNULL(V.[DESC], 0) AS [DESC], I.COHEFICIENTE, " &
                                        "ISNULL(V.COSTOPROMEDIO, 0) AS COSTOPP, ISNULL((SELECT SUM(DD.CANTIDADDEVUELTA) FROM DEVOLUCION D INNER JOIN DEVOLUCIONDETALLE DD " &
                                        "ON DD.CODDEVOLUCION = D.CODDEVOLUCION WHERE D.CODVENTA = V.CODVENTA AND DD.CODPRODUCTO = V.CODPRODUCTO AND D.ESTADO = 0), 0) AS CANTIDADDEVUELTA " &
                                        "FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = V.CODPRODUCTO INNER JOIN IVA I ON I.CODIVA = P.CODIVA " &
                                        "WHERE V.CODVENTA = @VENTA ORDER BY V.LINEANUMERO", "@VENTA", Val(parametros(0) & ""))
    End Function

End Class
