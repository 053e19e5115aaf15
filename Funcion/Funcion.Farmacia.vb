Partial Public Class Funcion

    ''' <summary>
    ''' One more printing of the sale (VENTAS.IMPRESO, NULL as 0), as the sale screens count their
    ''' reprints; the pharmacy and manual sale screens count it when a ticket is reprinted as the original.
    ''' </summary>
    Public Sub actualizarImpreso(ByVal codVenta As Object)
        EjecutarConParametros("UPDATE VENTAS SET IMPRESO = ISNULL(IMPRESO, 0) + 1 WHERE CODVENTA = @VENTA", "@VENTA", Val(codVenta & ""))
    End Sub

    ''' <summary>1 when the product's family is exempt of VAT (FAMILIA.EXENTA), whose lines the manual sale screen takes without VAT; else 0.</summary>
    Public Function ProductoFamiliaExenta(ByVal codProducto As Object) As Integer
        Dim familia As DataTable = Tabla_Parametros("SELECT ISNULL(F.EXENTA, 0) FROM PRODUCTOS P INNER JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA WHERE P.CODPRODUCTO = @PRODUCTO",
                                                    "@PRODUCTO", Val(codProducto & ""))
        Return If(familia.Rows.Count = 0, 0, CInt(familia.Rows(0)(0)))
    End Function

End Class
