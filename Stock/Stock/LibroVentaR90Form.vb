Namespace Stock
''' <summary>
''' Informes > Ventas > Libro de Ventas: the sales book of the range (the tax's resolution 90 form):
''' each sale not cancelled with its date, stamp, number, customer and RUC, and the exempt, taxed
''' and VAT amounts.
''' </summary>
Public Class LibroVentaR90Form
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Libro de Ventas")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT v.FECHAVENTA AS Fecha, v.NROTIMBRADO AS Timbrado, v.NUMVENTA AS Numero, RTRIM(c.APELLIDO) + ' ' + RTRIM(ISNULL(c.NOMBRE, '')) AS Cliente, " &
                                         "RTRIM(c.RUC) AS RUC, v.TOTALEXENTA AS Exenta, v.TOTALGRAVADA AS Gravada, v.TOTALIVA AS IVA, v.TOTALEXENTA + v.TOTALGRAVADA + v.TOTALIVA - ISNULL(v.TOTALDESCUENTO, 0) AS Total " &
                                         "FROM VENTAS v JOIN CLIENTES c ON c.CODCLIENTE = v.CODCLIENTE WHERE v.FECHAVENTA BETWEEN @DESDE AND @HASTA AND v.CODEMPRESA = @EMPRESA AND ISNULL(v.ESTADO, 0) = 0 " &
                                         "ORDER BY v.FECHAVENTA, v.NUMVENTA", "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
