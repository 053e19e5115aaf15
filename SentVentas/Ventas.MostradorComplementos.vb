''' <summary>
''' What the counter screens (VentasMinoristas, VentasMinoristasCaja, VentasMayoristas) ask of the sale
''' besides the counter Insertar: the stock check of a line, the customer's documents for the RUC
''' check, the SEDECO rounding, the gift cards the sale sold, and the electronic document sent again.
''' </summary>
Partial Public Class Ventas

    ''' <summary>The smallest coin of the currency: a total may be short of the cash by less than this (SEDECO).</summary>
    Private Const MonedaMinima As Decimal = 50D

    ''' <summary>
    ''' The quantity of the product that the sale's other lines already take (the line being changed,
    ''' estadoDetalle 2 at linea, left out), as VentasMinoristas2 counts it before its stock check.
    ''' </summary>
    Public Function calcularCantLinea(ByVal detVentas As DataTable, ByVal estadoDetalle As Integer, ByVal linea As Integer, ByVal codProducto As Object) As Decimal
        Dim total As Decimal = 0
        For i As Integer = 1 To detVentas.Rows.Count
            If (estadoDetalle = 0 OrElse (estadoDetalle = 2 AndAlso i <> linea)) AndAlso detVentas.Rows(i - 1)("CodProducto") & "" = codProducto & "" Then
                total += Importe(detVentas.Rows(i - 1)("Cantidad"))
            End If
        Next
        Return total
    End Function

    ''' <summary>Whether the product's stock is checked when it is sold (PRODUCTOS.CONTROLASTOCK, as Ventas_modifica reads it).</summary>
    Public Function condicionControlStock(ByVal codProducto As Object, ByVal codSucursal As Object, ByVal codEmpresa As Long, ByVal pantalla As String) As Boolean
        Dim control As DataTable = Leer("SELECT ISNULL(CONTROLASTOCK, 0) FROM PRODUCTOS WHERE CODPRODUCTO = @PRODUCTO", "@PRODUCTO", Val(codProducto & "")).Tables(0)
        Return control.Rows.Count > 0 AndAlso Val(control.Rows(0)(0) & "") <> 0
    End Function

    ''' <summary>
    ''' The branch's stock of the product that is left for this line once the sale's other lines
    ''' (cantidadEnVenta) are taken: 0 when the branch has none, below 0 when the other lines already
    ''' take more. With negative stock allowed (stockNegativo) there is no limit.
    ''' </summary>
    Public Function verificarExistencia(ByVal codProducto As Object, ByVal codSucursal As Object, ByVal cantidad As Object, ByVal cantidadEnVenta As Decimal,
                                        ByVal stockNegativo As Object, ByVal codEmpresa As Long, ByVal pantalla As String) As Decimal
        If Val(stockNegativo & "") <> 0 Then Return Decimal.MaxValue
        Dim existencia As Decimal = ProductoSucursal(CLng(Val(codProducto & "")), CLng(Val(codSucursal & "")))
        If existencia <= 0 Then Return 0
        Return existencia - cantidadEnVenta
    End Function

    ''' <summary>
    ''' The customer's documents for the RUC check: CEDULA, RUC, RUC_SDV (the RUC without its check
    ''' digit), NATURALEZA and IDENTIFICACION (its identification type).
    ''' </summary>
    Public Function DtDatosClientes(ByVal codCliente As Long) As DataTable
        Dim datos As DataTable = Leer("SELECT RTRIM(ISNULL(NUMCEDULA, '')) AS CEDULA, RTRIM(ISNULL(RUC, '')) AS RUC, RTRIM(ISNULL(RUC, '')) AS RUC_SDV, " &
                                      "CAST(ISNULL(NATURALEZA, 0) AS VARCHAR(10)) AS NATURALEZA, CAST(ISNULL(CODIDENTIFICACION, 0) AS VARCHAR(10)) AS IDENTIFICACION " &
                                      "FROM CLIENTES WHERE CODCLIENTE = @CLIENTE", "@CLIENTE", codCliente).Tables(0)
        For Each fila As DataRow In datos.Rows
            Dim ruc As String = CStr(fila("RUC"))
            If ruc.Contains("-") Then fila("RUC_SDV") = ruc.Substring(0, ruc.LastIndexOf("-"))
        Next
        Return datos
    End Function

    ''' <summary>The customer's RUC (tipo 0) or identity number (tipo 1) takes the document that the RUC check gave (ActualizaRucCI).</summary>
    Public Function UpdateCIVenta(ByVal codCliente As Long, ByVal documento As String, ByVal codEmpresa As Long, ByVal tipo As Integer) As Boolean
        Return ActualizaRucCI(codCliente, documento, documento, tipo, codEmpresa)
    End Function

    ''' <summary>One row of LOGRUC for the RUC check of a counter screen (origen: minorista, mayorista).</summary>
    Public Sub Insertarlogruc(ByVal ruc As String, ByVal mensaje As String, ByVal origen As String)
        Call New Funcion.Funcion().InsertarLogRuc(mensaje & " (" & origen & ")", 0, ruc)
    End Sub

    ''' <summary>
    ''' The sale's electronic document goes back to be sent again: its signed document, CDC, printed
    ''' form and state (VENTASDE) are cleared, so that the next send builds them anew.
    ''' </summary>
    Public Function RegenerarXML(ByVal codVenta As Object, ByVal codEmpresa As Long, ByVal tipo As Integer) As Boolean
        Escribir("UPDATE VENTASDE SET XML_FIRMADO = NULL, CDC = NULL, KUDE = NULL, ESTADOSET = NULL WHERE CODVENTA = @VENTA", "@VENTA", Val(codVenta & ""))
        Return True
    End Function

    ''' <summary>The gift cards that the sale sold, with the line and product each went with.</summary>
    Public Function DsRecorrerTDJ(ByVal codVenta As Long) As DataTable
        Return Leer("SELECT CODTARJETA, NUMTARJETA, ISNULL(MONTO, 0) AS MONTO, ISNULL(DIASVEN, 0) AS DIASVEN, ISNULL(DEBITO, 0) AS DEBITO, CODPRODUCTO, LINEANUMERO " &
                    "FROM TARJETAREGALO WHERE CODVENTA = @VENTA ORDER BY LINEANUMERO", "@VENTA", codVenta).Tables(0)
    End Function

    ''' <summary>Each gift card of the sale (the screen's dtTDJRegalo) is marked sold by it, with its amount, days, line and product.</summary>
    Private Sub GuardarTarjetasRegalo(ByVal codVenta As Long, ByVal tarjetas As DataTable)
        For Each tarjeta As DataRow In tarjetas.Rows
            Escribir("UPDATE TARJETAREGALO SET CODVENTA = @VENTA, MONTO = @MONTO, DIASVEN = @DIAS, CODPRODUCTO = @PRODUCTO, LINEANUMERO = @LINEA WHERE CODTARJETA = @TARJETA",
                     "@VENTA", codVenta, "@MONTO", Importe(tarjeta("Monto")), "@DIAS", Val(tarjeta("CantDiaVen") & ""), "@PRODUCTO", Val(tarjeta("CodProducto") & ""),
                     "@LINEA", Val(tarjeta("Lin") & ""), "@TARJETA", Val(tarjeta("CodTarjeta") & ""))
        Next
    End Sub

    ''' <summary>
    ''' SEDECO's rounding: when the cash given (cobrado) falls short of the sale's total by less than
    ''' the smallest coin, the difference is a discount on the last line (its SEDECO, below 0), its
    ''' amount, VAT and net price lowered. Gives that line's index, Nothing when there is none.
    ''' </summary>
    Public Function AgregarDescuentoSedeco(ByVal cobrado As Decimal, ByVal detVentas As DataTable, ByVal pantalla As String, ByVal codEmpresa As Long) As Object
        If detVentas.Rows.Count = 0 Then Return Nothing
        Dim total As Decimal = 0
        For Each linea As DataRow In detVentas.Rows
            total += Importe(linea("Exenta")) + Importe(linea("Gravada"))
        Next
        Dim diferencia As Decimal = total - cobrado
        If diferencia <= 0 OrElse diferencia >= MonedaMinima Then Return Nothing
        Dim fila As Integer = detVentas.Rows.Count - 1
        AjustarSedeco(detVentas.Rows(fila), -diferencia, 10)
        Return fila
    End Function

    ''' <summary>The SEDECO discount of the line (index fila) is taken back: its amount, VAT and net price as before.</summary>
    Public Sub revertirDescuentoSedeco(ByVal fila As Object, ByVal canDecimales As Integer, ByVal detVentas As DataTable, ByVal pantalla As String, ByVal codEmpresa As Long)
        Dim linea As DataRow = detVentas.Rows(CInt(fila))
        AjustarSedeco(linea, -Importe(linea("SEDECO")), canDecimales)
    End Sub

    ''' <summary>Adds cambio to the line's amount (the taxed one where it has one), its VAT in proportion, its net price and its SEDECO.</summary>
    Private Shared Sub AjustarSedeco(ByVal linea As DataRow, ByVal cambio As Decimal, ByVal canDecimales As Integer)
        Dim columna As String = If(Importe(linea("Gravada")) <> 0, "Gravada", "Exenta")
        Dim anterior As Decimal = Importe(linea(columna))
        Dim nuevo As Decimal = anterior + cambio
        If columna = "Gravada" AndAlso anterior <> 0 Then linea("Iva") = Math.Round(Importe(linea("Iva")) * nuevo / anterior, canDecimales)
        linea(columna) = nuevo
        If Importe(linea("Cantidad")) <> 0 Then linea("Precioventaneto") = nuevo / Importe(linea("Cantidad"))
        linea("SEDECO") = Importe(linea("SEDECO")) + cambio
    End Sub

    ''' <summary>The transfer's lines that a wholesale sale takes in: the product, its code and name, the quantity sent and its gross, its VAT rate.</summary>
    Public Function RecorrerDetalleTransferencia(ByVal codTransferencia As Long) As DataTable
        Return Leer("SELECT D.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDADTRANFERENCIA, " &
                    "ISNULL(D.CANTIDADBRUTA, D.CANTIDADTRANFERENCIA) AS CANTIDADBRUTA, ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA FROM TRANSFERENCIASDETALLE D " &
                    "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN IVA I ON I.CODIVA = P.CODIVA WHERE D.CODTRANSFERENCIA = @TRANSFERENCIA ORDER BY D.LINEANUMERO",
                    "@TRANSFERENCIA", codTransferencia).Tables(0)
    End Function

    ''' <summary>The containers that went with the transfer (TRANSFERENCIAENVASE), with their number, name and the weight they take.</summary>
    Public Function DsRecorrerTransferenciaEnvase(ByVal codTransferencia As Long) As DataTable
        Return Leer("SELECT T.CODPRODUCTO, T.CODENVASE, RTRIM(E.NUMENVASE) AS NUMENVASE, RTRIM(E.DESENVASE) AS DESENVASE, T.CANTIDAD, T.PESO, T.CANTIDAD * T.PESO AS SUBTOTAL, " &
                    "T.LINEANUMERO, ISNULL(T.LOTE, '') AS LOTE FROM TRANSFERENCIAENVASE T INNER JOIN ENVASE E ON E.CODENVASE = T.CODENVASE " &
                    "WHERE T.CODTRANSFERENCIA = @TRANSFERENCIA ORDER BY T.LINEANUMERO", "@TRANSFERENCIA", codTransferencia).Tables(0)
    End Function

End Class
