Namespace SentInformes
''' <summary>
''' The reports of the screens from VentasMarcasCliente to the end of V: the sale's invoice and
''' ticket of VentasOrdenes and the listings of the V report screens.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The sale's invoice (impFACTURACION): ImpfacturaautoimpresorDE's layout for the company and
    ''' branch of the sale. The amount in words (letras) and the copy come from the screen.
    ''' </summary>
    Public Function ImpFactura2(ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Boolean, ByVal copia As Integer) As DataSet
        Dim codEmpresa As Long = CLng(Val(Escalar("SELECT CODEMPRESA FROM VENTAS WHERE CODVENTA = @CODIGO", codVenta)))
        Dim codSucursal As Long = CLng(Val(Escalar("SELECT CODSUCURSAL FROM VENTAS WHERE CODVENTA = @CODIGO", codVenta)))
        Dim desSucursal As String = Escalar("SELECT RTRIM(DESSUCURSAL) FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO", codSucursal)
        Dim ds As DataSet = ImpfacturaautoimpresorDE(Esquema(), codEmpresa, Empresa(codEmpresa), codSucursal, desSucursal, codVenta, canDecimales,
                                                     copia:=If(original, "ORIGINAL", "COPIA " & copia))
        Dim cabecera As DataTable = ds.Tables("Cabecera")
        If Not cabecera.Columns.Contains("LETRAS") Then cabecera.Columns.Add("LETRAS", GetType(String))
        For Each fila As DataRow In cabecera.Rows
            fila("LETRAS") = If(letras, "")
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Prints the sale's ticket (the vouchers of the ticket range): ImprimirTicket_NUEVO with the
    ''' collector, the change, the port, the timbrado and its validity that the screen hands in.
    ''' The machine's address, the voucher type and the text are not printed.
    ''' </summary>
    Public Sub ImprimirBoletaVenta(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                   ByVal codEmpresa As Long, ByVal vuelto As String, ByVal puerto As String, ByVal nroTimbrado As String, ByVal fechaValidez As String,
                                   ByVal ipMaquina As String, ByVal tipo As String, ByVal texto As String)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, "", puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

    ''' <summary>
    ''' Ventas por Local: the quantity and amount sold of each product (porCodigoMadre: of each
    ''' mother code, the first six characters of the barcode) in each branch, for the ranges of
    ''' condicion (on S, P, F, L, R and V). The texts are the report's header.
    ''' </summary>
    Public Function infVentasPorLocal(ByVal condicion As String, ByVal porCodigoMadre As Boolean, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                      ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim producto As String = If(porCodigoMadre, "LEFT(RTRIM(P.CODIGOBARRA), 6)", "RTRIM(P.CODIGOBARRA)")
        Dim descripcion As String = If(porCodigoMadre, "MAX(RTRIM(P.DESPRODUCTO))", "RTRIM(P.DESPRODUCTO)")
        Return LlenarInforme("VentasPorLocal", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & producto & " AS CODIGOBARRA, " & descripcion & " AS DESPRODUCTO, " &
            "SUM(D.CANTIDADVENTA) AS CANTIDAD, SUM(D.CANTIDADVENTA * D.PRECIOVENTABRUTO) AS IMPORTE " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " &
            "LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condicion &
            "GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, " & producto & If(porCodigoMadre, "", ", P.DESPRODUCTO") & " ORDER BY S.NUMSUCURSAL, CODIGOBARRA",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Verificación de Carga de Productos: the products entered in the dates of condicion (on
    ''' P.FECHAINGRESO), with their family, line and category, by date of entry.
    ''' </summary>
    Public Function infVerificacionCargaProductos(ByVal condicion As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Return LlenarInforme("VerificacionCargaProductos", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(RTRIM(F.DESFAMILIA), '') AS DESFAMILIA, ISNULL(RTRIM(L.DESLINEA), '') AS DESLINEA, ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, " &
            "CONVERT(VARCHAR(10), P.FECHAINGRESO, 103) AS FECHAINGRESO " &
            "FROM PRODUCTOS P LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE P.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY P.FECHAINGRESO, P.CODIGOBARRA",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

End Class
End Namespace
