Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The printed quote (Reportes.infPresupuestonuevo), laid out as the other documents: Cabecera holds
''' company, branch, number, date, customer, RUC, address, seller and the format the screen names
''' (Campo1-9) and the totals exempt, taxed, VAT, discount and to pay (Numero1-5); Detalle a row a
''' line: barcode and description (Campo1-2), quantity, unit price, VAT rate and amount (Numero1-4).
''' </summary>
Partial Public Class Informes

    Public Function ImpPresupuestos(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                    ByVal desSucursal As String, ByVal codPresupuesto As Long, ByVal canDecimales As Integer, ByVal formato As String) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, @SUCURSALDES AS Campo2, RTRIM(PR.NUMPRESUPUESTO) AS Campo3, CONVERT(VARCHAR(10), PR.FECHAPRESUPUESTO, 103) AS Campo4, " &
              "RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS Campo5, RTRIM(ISNULL(C.RUC, '')) AS Campo6, RTRIM(ISNULL(C.DIRECCION, '')) AS Campo7, " &
              "RTRIM(ISNULL(VD.DESVENDEDOR, '')) AS Campo8, @FORMATO AS Campo9, " &
              "ROUND(ISNULL(PR.TOTALEXENTA, 0), @DECIMALES) AS Numero1, ROUND(ISNULL(PR.TOTALGRAVADA, 0), @DECIMALES) AS Numero2, " &
              "ROUND(ISNULL(PR.TOTALIVA, 0), @DECIMALES) AS Numero3, ROUND(ISNULL(PR.TOTALDESCUENTO, 0), @DECIMALES) AS Numero4, " &
              "ROUND(ISNULL(PR.TOTALEXENTA, 0) + ISNULL(PR.TOTALGRAVADA, 0) - ISNULL(PR.TOTALDESCUENTO, 0), @DECIMALES) AS Numero5 " &
              "FROM PRESUPUESTOVENTAS PR LEFT JOIN CLIENTES C ON C.CODCLIENTE = PR.CODCLIENTE LEFT JOIN VENDEDOR VD ON VD.CODVENDEDOR = PR.CODVENDEDOR " &
              "WHERE PR.CODPRESUPUESTO = @CODIGO AND PR.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(ISNULL(P.CODIGOBARRA, '')) AS Campo1, RTRIM(ISNULL(P.DESPRODUCTO, '')) AS Campo2, D.CANTIDAD AS Numero1, " &
              "ROUND(D.PRECIOVENTABRUTO, @DECIMALES) AS Numero2, D.IVA AS Numero3, ROUND(D.CANTIDAD * D.PRECIOVENTABRUTO, @DECIMALES) AS Numero4 " &
              "FROM PRESUPUESTOVENTASDETALLE D LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODPRESUPUESTO = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante(esquema, cabecera, detalle, codEmpresa, desEmpresa, desSucursal, codPresupuesto, canDecimales, "@FORMATO", formato)
    End Function

    ''' <summary>
    ''' The printed credit note of a return (Reportes.impNotaCredito, and impNotaCreditoElectronica
    ''' with its CDC as first reference), laid out as ImpDevolucionNvoFormatoAUT_2022 lays it out for
    ''' the return's own branch; the discount is printed.
    ''' </summary>
    Public Function ImpDevolucion(ByVal codDevolucion As Object, ByVal canDecimales As Integer) As DataSet
        Return ImpNotaDeCreditoDE(empCodigo, CLng(Val(codDevolucion)), canDecimales, Esquema())
    End Function

    Public Function ImpNotaDeCreditoDE(ByVal codEmpresa As Long, ByVal codDevolucion As Long, ByVal canDecimales As Integer, ByVal esquema As String) As DataSet
        Dim desSucursal As String = Escalar("SELECT RTRIM(S.DESSUCURSAL) FROM DEVOLUCION D INNER JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL WHERE D.CODDEVOLUCION = @CODIGO", codDevolucion)
        Dim codSucursal As Long = CLng(Val(Escalar("SELECT CODSUCURSAL FROM DEVOLUCION WHERE CODDEVOLUCION = @CODIGO", codDevolucion)))
        Dim cdc As String = Escalar("SELECT RTRIM(CDC) FROM DEVOLUCIONDE WHERE CODDEVOLUCION = @CODIGO", codDevolucion)
        Return ImpDevolucionNvoFormatoAUT_2022(esquema, codEmpresa, Empresa(codEmpresa), codSucursal, desSucursal, codDevolucion, canDecimales,
                                               "S", cdc, "", "", "", "", "", "", "")
    End Function

End Class
End Namespace
