Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The printed copies of the delivery screens (a delivery note, the transfer it makes) and of the
''' remission that the sales screens print.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The remission of a sale (impRemision): Cabecera holds company, branch, the sale's number and
    ''' date, customer, RUC and address (Campo1-7); Detalle a row a line of the Remision dialog's
    ''' table (detRemision) not marked deleted: code and description (Campo1-2) and the quantity
    ''' sent (Numero1), rounded to canDecimales.
    ''' </summary>
    Public Function ImpRemision(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal detRemision As DataTable) As DataSet
        Dim ds As New DataSet("DsBalance")
        If Not String.IsNullOrEmpty(esquema) AndAlso IO.File.Exists(esquema) Then ds.ReadXmlSchema(esquema)
        Dim cn As SqlConnection = ser.Abrir
        Try
            Llenar(ds, "Cabecera", New SqlCommand("SELECT @EMPRESADES AS Campo1, @SUCURSALDES AS Campo2, RTRIM(V.NUMVENTA) AS Campo3, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS Campo4, " &
                "RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS Campo5, RTRIM(ISNULL(C.RUC, '')) AS Campo6, RTRIM(ISNULL(C.DIRECCION, '')) AS Campo7 " &
                "FROM VENTAS V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE WHERE V.CODVENTA = @CODIGO AND V.CODEMPRESA = @EMPRESA", cn),
                codVenta, codEmpresa, desEmpresa, desSucursal, canDecimales, New String() {})
        Finally
            ser.Cerrar(cn)
        End Try
        If Not ds.Tables.Contains("Detalle") Then ds.Tables.Add("Detalle")
        Dim det As DataTable = ds.Tables("Detalle")
        For Each c As String In {"Campo1", "Campo2"}
            If Not det.Columns.Contains(c) Then det.Columns.Add(c, GetType(String))
        Next
        If Not det.Columns.Contains("Numero1") Then det.Columns.Add("Numero1", GetType(Decimal))
        For Each linea As DataRow In detRemision.Rows
            If Val(linea("Eliminado") & "") = 1 Then Continue For
            Dim d As DataRow = det.NewRow
            d("Campo1") = linea("Codigo") & ""
            d("Campo2") = linea("Descripcion") & ""
            d("Numero1") = Math.Round(Valor(linea("Cantidad")), canDecimales)
            det.Rows.Add(d)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' The printed copy of a delivery note (REMISION) with the stamp data of its electronic voucher:
    ''' NotaRemision's header with the stamp, the kind of voucher given to the authority, the start
    ''' and end of its validity, the copy, the branch and point of issue (Campo14-20); tipo says
    ''' whether the note is of a sale (1) or a transfer (2), which the note itself holds.
    ''' </summary>
    Public Function ImpEntregaMercaderiaElectronico(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal numRemision As String,
                                                    ByVal numComprobante As String, ByVal codComprobante As Object, ByVal fecha As String, ByVal timbrado As String,
                                                    ByVal habilitacion As String, ByVal inicioVigencia As String, ByVal finVigencia As String, ByVal copia As String,
                                                    ByVal codRemision As Long, ByVal sucursalTimbrado As String, ByVal puntoExpedicion As String, ByVal codSucursal As Long,
                                                    ByVal tipo As Integer) As DataSet
        Return NotaRemision(esquema, codEmpresa, desEmpresa, codRemision, "@TIMBRADO", timbrado, "@HABILITACION", habilitacion, "@INICIOVIGENCIA", inicioVigencia,
                            "@FINVIGENCIA", finVigencia, "@COPIA", copia, "@SUCURSALTIMBRADO", sucursalTimbrado, "@PUNTOEXPEDICION", puntoExpedicion)
    End Function

    ''' <summary>ImpEntregaMercaderiaElectronico with the company's logo (Cabecera's Logo).</summary>
    Public Function ImpEntregaMercaderiaElectronico2(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal numRemision As String,
                                                     ByVal numComprobante As String, ByVal codComprobante As Object, ByVal fecha As String, ByVal timbrado As String,
                                                     ByVal habilitacion As String, ByVal inicioVigencia As String, ByVal finVigencia As String, ByVal copia As String,
                                                     ByVal codRemision As Long, ByVal sucursalTimbrado As String, ByVal puntoExpedicion As String, ByVal codSucursal As Long,
                                                     ByVal tipo As Integer, ByVal imagen As Byte()) As DataSet
        Dim ds As DataSet = ImpEntregaMercaderiaElectronico(esquema, codEmpresa, desEmpresa, numRemision, numComprobante, codComprobante, fecha, timbrado, habilitacion,
                                                            inicioVigencia, finVigencia, copia, codRemision, sucursalTimbrado, puntoExpedicion, codSucursal, tipo)
        Dim cabecera As DataTable = ds.Tables("Cabecera")
        If Not cabecera.Columns.Contains("Logo") Then cabecera.Columns.Add("Logo", GetType(Byte()))
        For Each fila As DataRow In cabecera.Rows
            fila("Logo") = If(imagen, CObj(DBNull.Value))
        Next
        Return ds
    End Function

    ''' <summary>The printed delivery note of a sale (impNotaRemisionActual): NotaRemision's header and lines.</summary>
    Public Function impremisionnuevo(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal numRemision As String,
                                     ByVal numComprobante As String, ByVal codComprobanteVenta As Long, ByVal fecha As String, ByVal codRemision As Long) As DataSet
        Return NotaRemision(esquema, codEmpresa, desEmpresa, codRemision)
    End Function

    ''' <summary>The printed delivery note of a transfer, as impremisionnuevo does a sale's.</summary>
    Public Function impremisiontransferencia(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal numRemision As String,
                                             ByVal codComprobante As Long, ByVal codComprobanteTransferencia As Long, ByVal fecha As String, ByVal codRemision As Long) As DataSet
        Return NotaRemision(esquema, codEmpresa, desEmpresa, codRemision)
    End Function

    ''' <summary>
    ''' The transfer that a delivery made for the goods of another branch (ImpTransferenciaAuto), as
    ''' ImpTransferencia lays a transfer out: its header (Campo1-6), the remark (Campo7) and lines.
    ''' </summary>
    Public Function ImpTransferenciaAuto(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                         ByVal desSucursal As String, ByVal codTransferencia As Long) As DataSet
        Return Comprobante(esquema, Transferencia("RTRIM(ISNULL(T.OBSERVACION, '')) AS Campo7"), DetalleTransferencia, codEmpresa, desEmpresa, desSucursal, codTransferencia, 0)
    End Function

    ''' <summary>
    ''' A delivery note as stored: Cabecera holds company, branch, number, delivery and end dates, the
    ''' addressee (the sale's customer or the transfer's destination), RUC, address, the sale's or
    ''' transfer's number, the voucher, vehicle, plate and driver (Campo1-13), then the texts handed
    ''' in (name and value pairs, Campo14 on); Detalle a row a line: barcode, description (Campo1-2)
    ''' and quantity (Numero1).
    ''' </summary>
    Private Function NotaRemision(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codRemision As Long,
                                  ByVal ParamArray textos() As String) As DataSet
        Dim columnas As String = ""
        For i As Integer = 0 To textos.Length - 2 Step 2
            columnas &= ", " & textos(i) & " AS Campo" & (14 + i \ 2)
        Next
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(ISNULL(S.DESSUCURSAL, '')) AS Campo2, RTRIM(RE.NUMREMISION) AS Campo3, " &
              "CONVERT(VARCHAR(10), RE.FECHAENTREGA, 103) AS Campo4, CONVERT(VARCHAR(10), RE.FECHATERMINO, 103) AS Campo5, " &
              "COALESCE(RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')), RTRIM(SD.DESSUCURSAL), '') AS Campo6, RTRIM(ISNULL(C.RUC, '')) AS Campo7, " &
              "RTRIM(ISNULL(RE.OBSERVACION, '')) AS Campo8, RTRIM(COALESCE(V.NUMVENTA, T.NUMTRANSFERENCIA, '')) AS Campo9, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS Campo10, " &
              "RTRIM(ISNULL(VH.DESVEHICULO, '')) AS Campo11, RTRIM(ISNULL(VH.CHAPANRO, '')) AS Campo12, RTRIM(ISNULL(CH.DESCHOFER, '')) AS Campo13" & columnas &
              " FROM REMISION RE LEFT JOIN VENTAS V ON V.CODVENTA = RE.CODVENTA LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE " &
              "LEFT JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = RE.CODTRANSFERENCIA LEFT JOIN SUCURSAL SD ON SD.CODSUCURSAL = T.SUCURSALDESTINO " &
              "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = RE.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = RE.CODCOMPROBANTE " &
              "LEFT JOIN VEHICULOS VH ON VH.CODVEHICULO = RE.CODVEHICULO LEFT JOIN CHOFERES CH ON CH.CODCHOFER = RE.CODCHOFER " &
              "WHERE RE.CODREMISION = @CODIGO AND RE.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, D.CANTIDAD AS Numero1 FROM REMISIONDETALLE D " &
              "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODREMISION = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante(esquema, cabecera, detalle, codEmpresa, desEmpresa, "", codRemision, 0, textos)
    End Function

End Class
End Namespace
