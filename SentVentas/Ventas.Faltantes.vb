''' <summary>
''' The members that the other parts call on Ventas: the web-service client of JalreNix (Ws)
''' and the tintometric sale of SentTintometrico. codtipomov names the movement as Ws does: 1 a
''' transfer (TRANFERENCIA), 2 a sale (VENTAS).
''' </summary>
Partial Public Class Ventas

    ''' <summary>
    ''' True when the company's documents go through the electronic-invoicing web service, that is
    ''' when VENTASCONFIG holds its address (FAC_URL).
    ''' </summary>
    Public Function EsMolinos() As Boolean
        cnn = ser.Abrir()
        Try
            cmd = New SqlCommand("SELECT COUNT(*) FROM VENTASCONFIG WHERE LTRIM(RTRIM(ISNULL(FAC_URL, ''))) <> ''", cnn)
            Return CLng(cmd.ExecuteScalar()) > 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' The movement as XML for the service: its header row and its lines, as the tables hold them.
    ''' "0" when the movement does not exist.
    ''' </summary>
    Public Function TraerXMLmovimiento(ByVal codtipomov As Short, ByVal codigo As Long) As String
        Dim tablas As String() = TablasMovimiento(codtipomov)
        If tablas Is Nothing Then Return "0"
        Dim documento As New DataSet("documento")
        cnn = ser.Abrir()
        Try
            For Each nombre As String In {"cabecera", "detalle"}
                Dim tabla As String = If(nombre = "cabecera", tablas(0), tablas(1))
                da = New SqlDataAdapter("SELECT * FROM " & tabla & " WHERE " & tablas(2) & " = @CODIGO", cnn)
                da.SelectCommand.Parameters.AddWithValue("@CODIGO", codigo)
                da.Fill(documento, nombre)
            Next
        Finally
            ser.Cerrar(cnn)
        End Try
        If documento.Tables("cabecera").Rows.Count = 0 Then Return "0"
        Return documento.GetXml()
    End Function

    ''' <summary>
    ''' Writes what the service returned for the movement beside the program, under
    ''' Comprobantes\&lt;CDC&gt;: the KuDE (a PDF, in base64) and the signed XML. copias is how many
    ''' copies of the KuDE are written (&lt;CDC&gt;.pdf, then &lt;CDC&gt;_2.pdf ...). False when the
    ''' movement has no CDC yet.
    ''' </summary>
    Public Function EnviarComprobanteElectronico(ByVal codigo As Long, ByVal carpeta As String, ByVal copias As Integer, ByVal codtipomov As Short) As Boolean
        Dim tablas As String() = TablasMovimiento(codtipomov)
        If tablas Is Nothing Then Return False
        Dim dt As New DataTable
        cnn = ser.Abrir()
        Try
            da = New SqlDataAdapter("SELECT CDC, KUDE, XML_FIRMADO FROM " & tablas(0) & " WHERE " & tablas(2) & " = @CODIGO", cnn)
            da.SelectCommand.Parameters.AddWithValue("@CODIGO", codigo)
            da.Fill(dt)
        Finally
            ser.Cerrar(cnn)
        End Try
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)("CDC")) OrElse CStr(dt.Rows(0)("CDC")).Trim() = "" Then Return False
        Dim destino As String = IO.Path.Combine(carpeta, "Comprobantes")
        IO.Directory.CreateDirectory(destino)
        Dim cdc As String = CStr(dt.Rows(0)("CDC")).Trim()
        If Not IsDBNull(dt.Rows(0)("KUDE")) Then
            Dim pdf As Byte() = Convert.FromBase64String(CStr(dt.Rows(0)("KUDE")))
            For copia As Integer = 1 To Math.Max(copias, 1)
                IO.File.WriteAllBytes(IO.Path.Combine(destino, cdc & If(copia = 1, "", "_" & copia) & ".pdf"), pdf)
            Next
        End If
        If Not IsDBNull(dt.Rows(0)("XML_FIRMADO")) Then
            IO.File.WriteAllBytes(IO.Path.Combine(destino, cdc & ".xml"), Convert.FromBase64String(CStr(dt.Rows(0)("XML_FIRMADO"))))
        End If
        Return True
    End Function

    ''' <summary>
    ''' Header table, line table and key of the movement; Nothing for another codtipomov.
    ''' </summary>
    Private Shared Function TablasMovimiento(ByVal codtipomov As Short) As String()
        Select Case codtipomov
            Case 1 : Return {"TRANFERENCIA", "TRANSFERENCIASDETALLE", "CODTRANSFERENCIA"}
            Case 2 : Return {"VENTAS", "VENTASDETALLE", "CODVENTA"}
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The product's data for a price list; the list is one of Productos_Datos' arguments.
    ''' </summary>
    Public Function Productos_Datos_Lista(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataSet
        Return Productos_Datos(codigo_de_producto, codigo_empresa, codigo_sucursal, codigo_tipolista, codigo_moneda)
    End Function

    Public Function Productos_Datos_Lista2(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataSet
        Return Productos_Datos(codigo_de_producto, codigo_empresa, codigo_sucursal, codigo_tipolista, codigo_moneda)
    End Function

End Class
