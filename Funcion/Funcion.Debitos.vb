Partial Public Class Funcion

    ''' <summary>
    ''' The VAT breakdown of a voucher (frmmagicIVA and the debit screens): one row a rate, its code,
    ''' number and description, the amount and the tax as the screen shows them. The columns are
    ''' added to the table given, which is returned.
    ''' </summary>
    Public Function MakeTableMIVA(ByVal tabla As DataTable) As DataTable
        For Each columna As String In {"Codigo", "NumIVA", "Descripcion", "Importe", "Impuesto"}
            If Not tabla.Columns.Contains(columna) Then tabla.Columns.Add(columna, GetType(String))
        Next
        Return tabla
    End Function

    ''' <summary>
    ''' The last price (before discounts) at which the customer bought the product, in the currency
    ''' of the document at its rate (cotizacion, against the main currency), rounded to decimales;
    ''' 0 when the customer never bought it. The customer's sales carry the list (mayorista) they
    ''' were priced at.
    ''' </summary>
    Public Function UltimoPrecioVenta(ByVal codProducto As Object, ByVal codCliente As Object, ByVal codMoneda As Object, ByVal codEmpresa As Long, ByVal decimales As Integer,
                                      ByVal cotizacion As Object, ByVal mayorista As Boolean) As Decimal
        Dim filas As DataTable = Tabla_Parametros("SELECT TOP 1 D.PRECIOVENTABRUTO * ISNULL(V.COTIZACION1, 1) FROM VENTASDETALLE D INNER JOIN VENTAS V ON V.CODVENTA = D.CODVENTA " &
                                                  "WHERE D.CODPRODUCTO = @PRODUCTO AND V.CODCLIENTE = @CLIENTE AND V.CODEMPRESA = @EMPRESA ORDER BY V.FECHAVENTA DESC, V.CODVENTA DESC",
                                                  "@PRODUCTO", Val(codProducto), "@CLIENTE", Val(codCliente), "@EMPRESA", codEmpresa)
        If filas.Rows.Count = 0 OrElse IsDBNull(filas.Rows(0)(0)) Then Return 0
        Dim tasa As Decimal = CDec(Val(cotizacion))
        If tasa = 0 Then tasa = 1
        Return Math.Round(CDec(filas.Rows(0)(0)) / tasa, decimales)
    End Function

    ''' <summary>
    ''' The dose of a line (1 to 5) of a vending machine: its MAQUINADETALLE.CANTIDAD as text, which the
    ''' debit screens multiply by the line's counter; "" when the machine has no such line.
    ''' </summary>
    Public Function cmdText(ByVal codMaquina As Object, ByVal linea As Integer) As String
        Dim filas As DataTable = Tabla_Parametros("SELECT RTRIM(CANTIDAD) FROM MAQUINADETALLE WHERE CODMAQUINA = @MAQUINA AND CODLINEA = @LINEA",
                                                  "@MAQUINA", Val(codMaquina), "@LINEA", CStr(linea))
        Return If(filas.Rows.Count = 0, "", filas.Rows(0)(0).ToString)
    End Function

    ''' <summary>
    ''' Whether a RUC is well formed: its number, and after a dash the check digit that getDV gives
    ''' for it; a number without a dash (an identity card) passes when it is all digits.
    ''' </summary>
    Public Function RucValido(ByVal ruc As String) As Boolean
        Dim partes() As String = If(ruc, "").Trim.Split("-"c)
        If partes.Length = 1 Then Return partes(0) <> "" AndAlso partes(0).All(AddressOf Char.IsDigit)
        Return partes.Length = 2 AndAlso partes(0) <> "" AndAlso partes(1) = getDV(partes(0))
    End Function

End Class
