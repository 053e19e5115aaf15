Imports System.Data.SqlClient
Imports CrystalDecisions.Shared

Namespace SentInformes
''' <summary>
''' The printed copy of an electronic invoice (Reportes.ImpFacturaElectronica) and of an electronic
''' credit note (Reportes.impNotaCreditoElectronica): the data of the document in DsBalance's
''' Cabecera and Detalle tables (the schema file the screens hand in, when it is there), and the
''' copy exported as PDF for the mail that goes to the customer.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The sale's invoice: Cabecera holds company, branch, number, date, customer, RUC, address,
    ''' timbrado, CDC, its validity, the copy, the seller (or collector) and the condition (Campo1-14) and the
    ''' totals exempt, taxed, VAT and to pay (Numero1-4); Detalle a row a line: barcode and
    ''' description (Campo1-2), quantity, unit price, VAT rate and amount (Numero1-4), rounded to
    ''' canDecimales. The timbrado of the sale is printed when the screen hands in none.
    ''' </summary>
    Public Function ImpfacturaautoimpresorDE(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                             ByVal desSucursal As String, ByVal codVenta As Long, ByVal canDecimales As Integer,
                                             Optional ByVal timbrado As String = "", Optional ByVal habilitacion As String = "",
                                             Optional ByVal finVigencia As String = "", Optional ByVal copia As String = "",
                                             Optional ByVal vendedor As String = "") As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, @SUCURSALDES AS Campo2, RTRIM(V.NUMVENTA) AS Campo3, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS Campo4, " &
              "RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS Campo5, RTRIM(ISNULL(C.RUC, '')) AS Campo6, RTRIM(ISNULL(C.DIRECCION, '')) AS Campo7, " &
              "CASE WHEN @TIMBRADO = '' THEN RTRIM(ISNULL(V.NROTIMBRADO, '')) ELSE @TIMBRADO END AS Campo8, RTRIM(ISNULL(DE.CDC, '')) AS Campo9, " &
              "@HABILITACION AS Campo10, @VIGENCIA AS Campo11, @COPIA AS Campo12, @VENDEDOR AS Campo13, " &
              "CASE WHEN V.MODALIDADPAGO = 2 THEN 'CREDITO' ELSE 'CONTADO' END AS Campo14, " &
              "ROUND(ISNULL(V.TOTALEXENTA, 0), @DECIMALES) AS Numero1, ROUND(ISNULL(V.TOTALGRAVADA, 0), @DECIMALES) AS Numero2, " &
              "ROUND(ISNULL(V.TOTALIVA, 0), @DECIMALES) AS Numero3, ROUND(ISNULL(V.TOTALEXENTA, 0) + ISNULL(V.TOTALGRAVADA, 0), @DECIMALES) AS Numero4 " &
              "FROM VENTAS V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENTASDE DE ON DE.CODVENTA = V.CODVENTA " &
              "WHERE V.CODVENTA = @CODIGO AND V.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(ISNULL(P.CODIGOBARRA, '')) AS Campo1, RTRIM(ISNULL(P.DESPRODUCTO, D.DESCRIPCION)) AS Campo2, D.CANTIDADVENTA AS Numero1, " &
              "ROUND(D.PRECIOVENTABRUTO, @DECIMALES) AS Numero2, D.IVA AS Numero3, ROUND(D.CANTIDADVENTA * D.PRECIOVENTABRUTO, @DECIMALES) AS Numero4 " &
              "FROM VENTASDETALLE D LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODVENTA = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante(esquema, cabecera, detalle, codEmpresa, desEmpresa, desSucursal, codVenta, canDecimales,
                           "@TIMBRADO", timbrado, "@HABILITACION", habilitacion, "@VIGENCIA", finVigencia, "@COPIA", copia, "@VENDEDOR", vendedor)
    End Function

    ''' <summary>
    ''' The return's credit note, as ImpfacturaautoimpresorDE lays out a sale: Campo3 its number,
    ''' Campo9 its CDC, Campo14 the invoice it credits, Campo15-16 the two references that the screen
    ''' hands in, Campo17 the start of the timbrado's validity, Campo18 whether the discount is
    ''' printed (S/N); Numero4 the total returned and Numero5 its discount.
    ''' </summary>
    Public Function ImpDevolucionNvoFormatoAUT_2022(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                                    ByVal desSucursal As String, ByVal codDevolucion As Long, ByVal canDecimales As Integer,
                                                    ByVal imprimeDescuento As String, ByVal referencia1 As String, ByVal referencia2 As String,
                                                    ByVal timbrado As String, ByVal habilitacion As String, ByVal inicioVigencia As String,
                                                    ByVal finVigencia As String, ByVal copia As String, ByVal vendedor As String) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, @SUCURSALDES AS Campo2, RTRIM(D.NUMDEVOLUCION) AS Campo3, CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS Campo4, " &
              "RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS Campo5, RTRIM(ISNULL(C.RUC, '')) AS Campo6, RTRIM(ISNULL(C.DIRECCION, '')) AS Campo7, " &
              "CASE WHEN @TIMBRADO = '' THEN RTRIM(ISNULL(D.TIMBRADO, '')) ELSE @TIMBRADO END AS Campo8, RTRIM(ISNULL(DE.CDC, '')) AS Campo9, " &
              "@HABILITACION AS Campo10, @VIGENCIA AS Campo11, @COPIA AS Campo12, @VENDEDOR AS Campo13, RTRIM(ISNULL(V.NUMVENTA, '')) AS Campo14, " &
              "@REFERENCIA1 AS Campo15, @REFERENCIA2 AS Campo16, @INICIOVIGENCIA AS Campo17, @DESCUENTO AS Campo18, " &
              "ROUND(ISNULL(D.TOTALEXENTA, 0), @DECIMALES) AS Numero1, ROUND(ISNULL(D.TOTALGRAVADA, 0), @DECIMALES) AS Numero2, " &
              "ROUND(ISNULL(D.TOTALIVA, 0), @DECIMALES) AS Numero3, ROUND(ISNULL(D.TOTALDEVOLUCION, 0), @DECIMALES) AS Numero4, " &
              "ROUND(ISNULL(D.TOTALDESCUENTO, 0), @DECIMALES) AS Numero5 " &
              "FROM DEVOLUCION D LEFT JOIN CLIENTES C ON C.CODCLIENTE = D.CODCLIENTE LEFT JOIN VENTAS V ON V.CODVENTA = D.CODVENTA " &
              "LEFT JOIN DEVOLUCIONDE DE ON DE.CODDEVOLUCION = D.CODDEVOLUCION WHERE D.CODDEVOLUCION = @CODIGO AND D.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(ISNULL(P.CODIGOBARRA, '')) AS Campo1, RTRIM(ISNULL(P.DESPRODUCTO, '')) AS Campo2, D.CANTIDADDEVUELTA AS Numero1, " &
              "ROUND(D.PRECIOBRUTO, @DECIMALES) AS Numero2, D.IVA AS Numero3, ROUND(D.CANTIDADDEVUELTA * D.PRECIOBRUTO, @DECIMALES) AS Numero4 " &
              "FROM DEVOLUCIONDETALLE D LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODDEVOLUCION = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante(esquema, cabecera, detalle, codEmpresa, desEmpresa, desSucursal, codDevolucion, canDecimales,
                           "@TIMBRADO", timbrado, "@HABILITACION", habilitacion, "@VIGENCIA", finVigencia, "@COPIA", copia, "@VENDEDOR", vendedor,
                           "@REFERENCIA1", referencia1, "@REFERENCIA2", referencia2, "@INICIOVIGENCIA", inicioVigencia, "@DESCUENTO", imprimeDescuento)
    End Function

    ''' <summary>
    ''' The sale's electronic invoice as a PDF file for its mail, and the file's path: the branch and
    ''' the collector printed are those handed in, the validity of the timbrado is the one of this
    ''' machine's point of issue (DETPC), and "1" in firmadoSifen prints the copy as signed by the
    ''' authority (Campo19).
    ''' </summary>
    Public Function ImprimirTicket_NUEVO_EMAIL(ByVal codVenta As Long, ByVal codSucursal As Long, ByVal firmadoSifen As String, ByVal codEmpresa As Long,
                                               ByVal codUsuario As Long, ByVal ipMaquina As String, ByVal cobrador As String) As String
        Dim desSucursal As String = Escalar("SELECT RTRIM(DESSUCURSAL) FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO", codSucursal)
        Dim habilitacion As String = Escalar("SELECT CONVERT(VARCHAR(10), MAX(D.INICIOVALIDEZTIMBRADO), 103) FROM DETPC D INNER JOIN VENTAS V ON V.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                                             "AND V.CODSUCURSAL = D.CODSUCURSAL WHERE V.CODVENTA = @CODIGO AND D.IP = @IP", codVenta, "@IP", ipMaquina)
        Dim vigencia As String = Escalar("SELECT CONVERT(VARCHAR(10), MAX(D.VALIDEZ), 103) FROM DETPC D INNER JOIN VENTAS V ON V.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                                         "AND V.CODSUCURSAL = D.CODSUCURSAL WHERE V.CODVENTA = @CODIGO AND D.IP = @IP", codVenta, "@IP", ipMaquina)
        Dim ds As DataSet = ImpfacturaautoimpresorDE(Esquema(), codEmpresa, Empresa(codEmpresa), codSucursal, desSucursal, codVenta, 0, "", habilitacion, vigencia, "", cobrador)
        Firmado(ds, firmadoSifen)
        Return ExportarPDF(New Reportes.ImpFacturaElectronica, ds, "Factura_" & codVenta)
    End Function

    ''' <summary>
    ''' The return's electronic credit note as a PDF file for its mail, and the file's path: the
    ''' branch and collector numbers of the return (Funcion.Validar_Sucursal_Dev, Validar_Cobrador_dEV)
    ''' are printed beside its branch and as its seller, the CDC as its first reference; the copy
    ''' and whether the discount is printed (S/N) are handed on as the screen's printing does.
    ''' </summary>
    Public Function ImprimirTicket_Devolucion_EMAIL(ByVal codDevolucion As Long, ByVal numSucursal As String, ByVal numCobrador As String, ByVal canDecimales As Integer,
                                                    ByVal codEmpresa As String, ByVal cdc As String, ByVal copia As Integer, ByVal imprimeDescuento As String) As String
        Dim codEmp As Long = CLng(Val(codEmpresa))
        Dim desSucursal As String = Escalar("SELECT RTRIM(S.DESSUCURSAL) FROM DEVOLUCION D INNER JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL WHERE D.CODDEVOLUCION = @CODIGO", codDevolucion)
        Dim codSucursal As Long = CLng(Val(Escalar("SELECT CODSUCURSAL FROM DEVOLUCION WHERE CODDEVOLUCION = @CODIGO", codDevolucion)))
        Dim ds As DataSet = ImpDevolucionNvoFormatoAUT_2022(Esquema(), codEmp, Empresa(codEmp), codSucursal, (numSucursal & " " & desSucursal).Trim,
                                                            codDevolucion, canDecimales, imprimeDescuento, cdc, "", "", "", "", "", CStr(copia), numCobrador)
        Return ExportarPDF(New Reportes.impNotaCreditoElectronica, ds, "NotaCredito_" & codDevolucion)
    End Function

    ''' <summary>The company's name: the one the session set, else EMPRESA's.</summary>
    Private Function Empresa(ByVal codEmpresa As Long) As String
        If Not String.IsNullOrEmpty(empDescripcion) Then Return empDescripcion
        Return Escalar("SELECT RTRIM(DESEMPRESA) FROM EMPRESA WHERE CODEMPRESA = @CODIGO", codEmpresa)
    End Function

    ''' <summary>The data set of a document: its header and lines, read with the company, texts and rounding bound as parameters.</summary>
    Private Function Comprobante(ByVal esquema As String, ByVal sqlCabecera As String, ByVal sqlDetalle As String, ByVal codEmpresa As Long, ByVal desEmpresa As String,
                                 ByVal desSucursal As String, ByVal codigo As Long, ByVal canDecimales As Integer, ByVal ParamArray textos() As String) As DataSet
        Dim ds As New DataSet("DsBalance")
        If Not String.IsNullOrEmpty(esquema) AndAlso IO.File.Exists(esquema) Then ds.ReadXmlSchema(esquema)
        Dim cn As SqlConnection = ser.Abrir
        Try
            Llenar(ds, "Cabecera", New SqlCommand(sqlCabecera, cn), codigo, codEmpresa, desEmpresa, desSucursal, canDecimales, textos)
            Llenar(ds, "Detalle", New SqlCommand(sqlDetalle, cn), codigo, codEmpresa, desEmpresa, desSucursal, canDecimales, textos)
            Return ds
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

    Private Shared Sub Llenar(ByVal ds As DataSet, ByVal tabla As String, ByVal cmd As SqlCommand, ByVal codigo As Long, ByVal codEmpresa As Long, ByVal desEmpresa As String,
                              ByVal desSucursal As String, ByVal canDecimales As Integer, ByVal textos() As String)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)
        cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
        cmd.Parameters.AddWithValue("@EMPRESADES", If(desEmpresa, ""))
        cmd.Parameters.AddWithValue("@SUCURSALDES", If(desSucursal, ""))
        cmd.Parameters.AddWithValue("@DECIMALES", canDecimales)
        For i As Integer = 0 To textos.Length - 2 Step 2
            cmd.Parameters.AddWithValue(textos(i), If(textos(i + 1), ""))
        Next
        Call New SqlDataAdapter(cmd).Fill(ds, tabla)
    End Sub

    Private Function Escalar(ByVal consulta As String, ByVal codigo As Long, ByVal ParamArray otros() As String) As String
        Dim cn As SqlConnection = ser.Abrir
        Try
            Dim cmd As New SqlCommand(consulta, cn)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            For i As Integer = 0 To otros.Length - 2 Step 2
                cmd.Parameters.AddWithValue(otros(i), If(otros(i + 1), ""))
            Next
            Dim valor As Object = cmd.ExecuteScalar()
            If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
            Return CStr(valor).Trim
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

    Private Shared Sub Firmado(ByVal ds As DataSet, ByVal firmadoSifen As String)
        Dim cabecera As DataTable = ds.Tables("Cabecera")
        If Not cabecera.Columns.Contains("Campo19") Then cabecera.Columns.Add("Campo19", GetType(String))
        For Each fila As DataRow In cabecera.Rows
            fila("Campo19") = If(firmadoSifen = "1", "FIRMADO POR LA SET", "")
        Next
    End Sub

    ''' <summary>DsBalance.xsd beside the program, as the screens hand it in.</summary>
    Private Shared Function Esquema() As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DsBalance.xsd")
    End Function

    ''' <summary>The report filled with the data set, exported as PDF to the temporary folder; the file's path.</summary>
    Private Shared Function ExportarPDF(ByVal reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal ds As DataSet, ByVal nombre As String) As String
        Dim archivo As String = IO.Path.Combine(IO.Path.GetTempPath(), nombre & ".pdf")
        reporte.SetDataSource(ds)
        reporte.ExportToDisk(ExportFormatType.PortableDocFormat, archivo)
        Return archivo
    End Function

End Class
End Namespace
