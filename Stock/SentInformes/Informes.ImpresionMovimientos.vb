Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The lists and printed copies of the movement screens: delivery states, stock adjustments,
''' transfers, purchases and sales.
''' </summary>
Partial Public Class Informes

    ''' <summary>The delivery states of the company (ESTADOREPARTO) for the list report, with its title.</summary>
    Public Function infEstadoReparto(ByVal titulo As String) As DataSet
        Return Lista("SELECT RTRIM(NUMESTADOREPARTO) AS NUMERO, RTRIM(DESESTADOREPARTO) AS DESCRIPCION, @EMPRESADES AS EMPRESA, @TITULO AS TITULO " &
                     "FROM ESTADOREPARTO WHERE CODEMPRESA = @EMPRESA ORDER BY NUMESTADOREPARTO", "Linea", "@TITULO", titulo)
    End Function

    ''' <summary>
    ''' The printed adjustment (Reportes.impAjuste) as stored: Cabecera holds company, branch,
    ''' voucher, number, date, concept, currency and type (Campo1-8) and its total cost (Numero1);
    ''' Detalle a row a line: barcode, description (Campo1-2), quantity, cost and amount (Numero1-3).
    ''' </summary>
    Public Function ImpAjuste(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                              ByVal desSucursal As String, ByVal codAjuste As Long) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(S.DESSUCURSAL) AS Campo2, RTRIM(TC.DESCOMPROBANTE) AS Campo3, RTRIM(A.NUMAJUSTE) AS Campo4, " &
              "CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS Campo5, RTRIM(ISNULL(C.DESCONCEPTO, '')) AS Campo6, RTRIM(ISNULL(M.DESMONEDA, '')) AS Campo7, " &
              "CASE WHEN A.TIPOAJUSTE = 1 THEN 'AJUSTE EN MAS' ELSE 'AJUSTE EN MENOS' END AS Campo8, ISNULL(A.TOTALCOSTOAJUSTE, 0) AS Numero1 " &
              "FROM AJUSTE A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = A.CODCOMPROBANTE " &
              "LEFT JOIN CONCEPTO C ON C.CODCONCEPTO = A.CODCONCEPTO LEFT JOIN MONEDA M ON M.CODMONEDA = A.CODMONEDA WHERE A.CODAJUSTE = @CODIGO AND A.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, D.CANTIDADAJUSTE AS Numero1, ISNULL(D.COSTOULTIMO, 0) AS Numero2, " &
              "D.CANTIDADAJUSTE * ISNULL(D.COSTOULTIMO, 0) AS Numero3 FROM AJUSTEDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
              "WHERE D.CODAJUSTE = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante(esquema, cabecera, detalle, codEmpresa, desEmpresa, desSucursal, codAjuste, 0)
    End Function

    ''' <summary>
    ''' The adjustment on the screen printed straight to the printer: the header from the screen's
    ''' texts (Campo1-9) and its lines (Pantalla).
    ''' </summary>
    Public Function infAjusteImpDirecta(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                        ByVal numComprobante As String, ByVal numero As String, ByVal codMoneda As Long, ByVal canDecimales As Integer, ByVal detalle As DataTable,
                                        ByVal sucursal As String, ByVal fecha As String, ByVal comprobante As String, ByVal moneda As String, ByVal observacion As String,
                                        ByVal concepto As String) As DataSet
        Return Pantalla(esquema, detalle, "Codigo", "Descripcion", "Cantidad", "Costo", "Total", canDecimales,
                        desEmpresa, sucursal, numComprobante & " " & comprobante, numero, fecha, concepto, moneda, observacion, desSucursal)
    End Function

    ''' <summary>
    ''' A document printed from its screen: Cabecera's Campo1.. are the texts in their order,
    ''' Detalle a row a line of the grid not marked deleted (Eliminado = 1): two texts (Campo1-2)
    ''' and three amounts (Numero1-3) rounded to decimales.
    ''' </summary>
    Private Shared Function Pantalla(ByVal esquema As String, ByVal lineas As DataTable, ByVal codigo As String, ByVal descripcion As String, ByVal cantidad As String,
                                     ByVal precio As String, ByVal total As String, ByVal decimales As Integer, ByVal ParamArray textos() As String) As DataSet
        Dim ds As New DataSet("DsBalance")
        If Not String.IsNullOrEmpty(esquema) AndAlso IO.File.Exists(esquema) Then ds.ReadXmlSchema(esquema)
        If Not ds.Tables.Contains("Cabecera") Then ds.Tables.Add("Cabecera")
        If Not ds.Tables.Contains("Detalle") Then ds.Tables.Add("Detalle")
        Dim cab As DataTable = ds.Tables("Cabecera")
        Dim fila As DataRow = cab.NewRow
        For i As Integer = 0 To textos.Length - 1
            If Not cab.Columns.Contains("Campo" & (i + 1)) Then cab.Columns.Add("Campo" & (i + 1), GetType(String))
            fila("Campo" & (i + 1)) = If(textos(i), "")
        Next
        cab.Rows.Add(fila)
        Dim det As DataTable = ds.Tables("Detalle")
        For Each c As String In {"Campo1", "Campo2"}
            If Not det.Columns.Contains(c) Then det.Columns.Add(c, GetType(String))
        Next
        For Each c As String In {"Numero1", "Numero2", "Numero3"}
            If Not det.Columns.Contains(c) Then det.Columns.Add(c, GetType(Decimal))
        Next
        For Each linea As DataRow In lineas.Rows
            If lineas.Columns.Contains("Eliminado") AndAlso Val(linea("Eliminado") & "") = 1 Then Continue For
            Dim d As DataRow = det.NewRow
            d("Campo1") = linea(codigo) & ""
            d("Campo2") = linea(descripcion) & ""
            d("Numero1") = Math.Round(Valor(linea(cantidad)), decimales)
            d("Numero2") = Math.Round(Valor(linea(precio)), decimales)
            d("Numero3") = Math.Round(Valor(linea(total)), decimales)
            det.Rows.Add(d)
        Next
        Return ds
    End Function

    ''' <summary>An amount of a grid as the screens keep it (text in the session's culture, or a number).</summary>
    Private Shared Function Valor(ByVal dato As Object) As Decimal
        If dato Is Nothing OrElse IsDBNull(dato) OrElse CStr(dato).Trim = "" Then Return 0
        Return CDec(dato)
    End Function

    ''' <summary>
    ''' The printed transfer (delivery note) as stored: Cabecera holds company, branch of origin,
    ''' voucher, number, date, destination and the vehicle, driver and addresses the screen hands in
    ''' (Campo1-15), and the total cost (Numero1); Detalle a row a line (barcode, description,
    ''' quantity, cost, amount).
    ''' </summary>
    Public Function ImpTransferencia(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                     ByVal codTransferencia As Long, ByVal rua As String, ByVal vehiculo As String, ByVal chapa As String, ByVal chofer As String,
                                     ByVal rucEmpresa As String, ByVal cedulaChofer As String, ByVal direccionChofer As String, ByVal numero As String,
                                     ByVal destino As String, ByVal direccionPartida As String, ByVal direccionLlegada As String) As DataSet
        Return Comprobante(esquema, Transferencia("@RUA AS Campo7, @VEHICULO AS Campo8, @CHAPA AS Campo9, @CHOFER AS Campo10, @RUC AS Campo11, @CEDULA AS Campo12, " &
                                                  "@DIRCHOFER AS Campo13, @PARTIDA AS Campo14, @LLEGADA AS Campo15"),
                           DetalleTransferencia, codEmpresa, desEmpresa, desSucursal, codTransferencia, 0,
                           "@RUA", rua, "@VEHICULO", vehiculo, "@CHAPA", chapa, "@CHOFER", chofer, "@RUC", rucEmpresa, "@CEDULA", cedulaChofer,
                           "@DIRCHOFER", direccionChofer, "@PARTIDA", direccionPartida, "@LLEGADA", direccionLlegada)
    End Function

    ''' <summary>The short copy of an electronic delivery note of a transfer: its header (Campo1-6) and lines.</summary>
    Public Function ImpEntregaMercaderiaElectronicoCorto(ByVal esquema As String, ByVal codEmpresa As Long, ByVal codTransferencia As Long) As DataSet
        Return Comprobante(esquema, Transferencia("RTRIM(ISNULL(T.MOTTRASLADO, '')) AS Campo7, RTRIM(ISNULL(T.NROTIMBRADO, '')) AS Campo8"),
                           DetalleTransferencia, codEmpresa, Empresa(codEmpresa), "", codTransferencia, 0)
    End Function

    ''' <summary>
    ''' A consignment (sent or returned) printed from the screen: voucher, number, customer, date,
    ''' destination, currency, price type and the legend (Campo1-10), and the lines of the grid.
    ''' </summary>
    Public Function infConsignacion(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                    ByVal numComprobante As String, ByVal numero As String, ByVal codMoneda As Object, ByVal canDecimales As Integer, ByVal detalle As DataTable,
                                    ByVal cliente As String, ByVal fecha As String, ByVal comprobante As String, ByVal destino As String, ByVal moneda As String,
                                    ByVal nombreCliente As String, ByVal tipoPrecio As Object, ByVal leyenda As String) As DataSet
        Return Pantalla(esquema, detalle, "Codigo", "Descripcion", "Cantidad", "Costo", "Total", canDecimales,
                        desEmpresa, desSucursal, numComprobante & " " & comprobante, numero, (cliente & " " & nombreCliente).Trim, fecha, destino, moneda, tipoPrecio & "", leyenda)
    End Function

    ''' <summary>The transfer on the screen printed before it is stored: origin, voucher, number, date, destination and currency (Campo1-7) and the lines of the grid.</summary>
    Public Function infTransferenciaImpDirecta(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                               ByVal numComprobante As String, ByVal numero As String, ByVal codMoneda As Object, ByVal canDecimales As Integer,
                                               ByVal detalle As DataTable, ByVal origen As String, ByVal fecha As String, ByVal comprobante As String, ByVal destino As String,
                                               ByVal moneda As String, ByVal destino2 As String) As DataSet
        Return Pantalla(esquema, detalle, "Codigo", "Descripcion", "Cantidad", "Costo", "Total", canDecimales,
                        desEmpresa, origen, numComprobante & " " & comprobante, numero, fecha, destino, moneda)
    End Function

    ''' <summary>The header of a transfer: company, origin, voucher, number, date, destination (Campo1-6), the columns handed in, and the total cost.</summary>
    Private Shared Function Transferencia(ByVal columnas As String) As String
        Return "SELECT @EMPRESADES AS Campo1, RTRIM(S.DESSUCURSAL) AS Campo2, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS Campo3, RTRIM(T.NUMTRANSFERENCIA) AS Campo4, " &
               "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS Campo5, RTRIM(D.DESSUCURSAL) AS Campo6, " & columnas & ", " &
               "(SELECT ISNULL(SUM(CANTIDADTRANFERENCIA * ISNULL(COSTOULTIMO, 0)), 0) FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = T.CODTRANSFERENCIA) AS Numero1 " &
               "FROM TRANFERENCIA T INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.CODSUCURSAL INNER JOIN SUCURSAL D ON D.CODSUCURSAL = T.SUCURSALDESTINO " &
               "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE WHERE T.CODTRANSFERENCIA = @CODIGO AND T.CODEMPRESA = @EMPRESA"
    End Function

    Private Const DetalleTransferencia As String = "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, D.CANTIDADTRANFERENCIA AS Numero1, " &
              "ISNULL(D.COSTOULTIMO, 0) AS Numero2, D.CANTIDADTRANFERENCIA * ISNULL(D.COSTOULTIMO, 0) AS Numero3 FROM TRANSFERENCIASDETALLE D " &
              "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODTRANSFERENCIA = @CODIGO ORDER BY D.LINEANUMERO"

    ''' <summary>The rows of a list report: the company and the texts bound as parameters.</summary>
    Private Function Lista(ByVal consulta As String, ByVal tabla As String, ByVal ParamArray textos() As String) As DataSet
        Dim ds As New DataSet
        Dim cn As SqlConnection = ser.Abrir
        Try
            Llenar(ds, tabla, New SqlCommand(consulta, cn), 0, empCodigo, empDescripcion, "", 0, textos)
            Return ds
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

End Class
End Namespace
