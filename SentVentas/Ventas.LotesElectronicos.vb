''' <summary>What the batch screens of electronic documents call of the sales.</summary>
Partial Public Class Ventas

    ''' <summary>
    ''' The company's sales of condicion (on V and the voucher type's NUMTIPOCOMPRO), the last first,
    ''' with the remission note (CODREMISION) or the delivery (CODENTREGA) of each where it has one: the
    ''' batch of invoices or remission notes that the batch screens send.
    ''' </summary>
    Public Function VentasElectronicasPorPeriodo(ByVal condicion As String, ByVal codigo_empresa As Long) As DataTable
        Return Leer("SELECT V.CODVENTA, RTRIM(V.NUMVENTA) AS NUMVENTA, R.CODREMISION, VE.CODENTREGA FROM VENTAS V " &
                    "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN REMISION R ON R.CODVENTA = V.CODVENTA " &
                    "LEFT JOIN VENTASENTREGAS VE ON VE.CODVENTA = V.CODVENTA WHERE V.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY V.CODVENTA DESC",
                    "@EMPRESA", codigo_empresa).Tables(0)
    End Function

    ''' <summary>The company's debit notes of condicion: sales of a debit note's voucher type, as VentasElectronicasPorPeriodo gives them.</summary>
    Public Function NotaDebitoElectronicasPorPeriodo(ByVal condicion As String, ByVal codigo_empresa As Long) As DataTable
        Return VentasElectronicasPorPeriodo(condicion, codigo_empresa)
    End Function

    ''' <summary>
    ''' The printed form (KuDE, a PDF that the authority's service returned) of the electronic
    ''' transfer: saved as KUDE_<code>.pdf in carpeta, the folder of the program, for the printer; the
    ''' text says where, or that the transfer has none yet.
    ''' </summary>
    Public Function Imprimir_kuDE(ByVal codTransferencia As Long, ByVal codEmpresa As Long, ByVal carpeta As String, ByVal impresora As String, ByVal tipo As Short,
                                  ByVal copias As Integer) As String
        Dim filas As DataTable = Leer("SELECT ISNULL(KUDE, '') FROM TRANFERENCIA WHERE CODTRANSFERENCIA = @CODIGO AND CODEMPRESA = @EMPRESA",
                                      "@CODIGO", codTransferencia, "@EMPRESA", codEmpresa).Tables(0)
        If filas.Rows.Count = 0 OrElse CStr(filas.Rows(0)(0)).Trim = "" Then Return "El comprobante no tiene KuDE, favor reenviar"
        Dim archivo As String = IO.Path.Combine(If(carpeta, ""), "KUDE_" & codTransferencia & ".pdf")
        IO.File.WriteAllBytes(archivo, Convert.FromBase64String(CStr(filas.Rows(0)(0)).Trim))
        Return "KuDE guardado en " & archivo & " para " & impresora
    End Function

    ''' <summary>
    ''' The customer's RUC (tipo 0) or identity number (tipo 1, CLIENTES.NUMCEDULA) takes the one given, as the
    ''' sale and quote screens ask it before they go on; False when the customer is not there or it fails.
    ''' </summary>
    Public Function ActualizaRucCI(ByVal codigo_cliente As Long, ByVal ruc As String, ByVal cedula As String, ByVal tipo As Integer, ByVal codigo_empresa As Long) As Boolean
        Return New Funcion.Funcion().EnTransaccion(Function(comando)
                                                       comando.CommandText = "UPDATE CLIENTES SET " & If(tipo = 0, "RUC = @VALOR", "NUMCEDULA = @VALOR") & " WHERE CODCLIENTE = @CLIENTE"
                                                       comando.Parameters.AddWithValue("@VALOR", If(If(tipo = 0, ruc, cedula), ""))
                                                       comando.Parameters.AddWithValue("@CLIENTE", codigo_cliente)
                                                       Return comando.ExecuteNonQuery() > 0
                                                   End Function)
    End Function

    ''' <summary>A sale's lines with what was delivered of each (tipo 0; another tipo, a quote's), as the delivery screens read them (EntregaMercaderia.drDetalleRemision2), for the sale screens that check a sale's remission.</summary>
    Public Function drDetalleRemision2(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlClient.SqlDataReader
        Return New sentEntregaMercaderia.EntregaMercaderia().drDetalleRemision2(codigo_venta, tipo)
    End Function

End Class
