Namespace Stock
''' <summary>What the sale screens that are copies of one another (VentasCobro, VentasSucursal, whose line boxes share their names) write alike.</summary>
Partial Module Pantallas

    ''' <summary>
    ''' The line in the screen's line boxes written into its lines (LineasNota's columns): row linea
    ''' (1-based) when a line is being changed (estado 2), else a new row; then the screen is back on a
    ''' new line and ultima holds the row changed (0 for a new one). The discount (a percentage) comes
    ''' off the unit price (TxtMoneda4); a line with VAT (an amount in TxtMoneda6 or a 100% discount, and
    ''' a coefficient) is taxed: its net price is the discounted price over the VAT coefficient and its
    ''' VAT that net's rate (TxtMoneda19/20, or with CALCIVA the taxed line's TxtMoneda22/23). Its exempt
    ''' and taxed amounts go to TxtMoneda5/6; the columns given as (name, value) are written too.
    ''' </summary>
    Public Sub EscribirLineaVenta(ByVal pantalla As Form, ByVal lineas As DataTable, ByRef linea As Integer, ByRef estado As Integer, ByRef ultima As Integer,
                                  ByVal descuento As Decimal, ByVal decimales As Integer, ByVal ParamArray otras()() As Object)
        Dim caja As Func(Of String, TxtMoneda.TxtMoneda) = Function(nombre) CType(pantalla.Controls.Find(nombre, True)(0), TxtMoneda.TxtMoneda)
        Dim cantidad As Decimal = caja("TxtMoneda3").Text, precio As Decimal = caja("TxtMoneda4").Text
        Dim gravada As Boolean = CDec(caja("TxtMoneda6").Text) <> 0
        Dim poriva As Decimal = caja(If(CALCIVA = 1 AndAlso gravada, "TxtMoneda22", "TxtMoneda19")).Text
        Dim coeficiente As Decimal = caja(If(CALCIVA = 1 AndAlso gravada, "TxtMoneda23", "TxtMoneda20")).Text
        Dim porDesc As Decimal = Math.Min(descuento, 100)
        Dim neto As Decimal = precio - precio * porDesc / 100
        Dim importe As Decimal = Math.Round(cantidad * (precio - Math.Round(precio * descuento / 100, decimales)), decimales)
        Dim exenta As Boolean = Not gravada And descuento <> 100 Or coeficiente = 0
        Dim iva As Decimal = 0
        If Not exenta Then
            neto = Math.Round(neto / coeficiente, 2)
            iva = Math.Round(cantidad * neto * poriva / 100, 2)
        End If
        caja("TxtMoneda5").TextoSQL(If(exenta, importe, 0D))
        caja("TxtMoneda6").TextoSQL(If(exenta, 0D, importe))
        Dim fila As DataRow
        If estado = 2 Then
            fila = lineas.Rows(linea - 1)
            ultima = linea - 1
            linea = 0
            estado = 0
        Else
            fila = lineas.NewRow
            fila("Lin") = lineas.Rows.Count + 1
            lineas.Rows.Add(fila)
            ultima = 0
        End If
        Dim codigo As String = pantalla.Controls.Find("TextBox9", True)(0).Text
        For Each valor As Object() In {({"Codigo", codigo}), ({"Descripcion", pantalla.Controls.Find("TextBox10", True)(0).Text}), ({"Cantidad", caja("TxtMoneda3").Text}),
                                       ({"precioventabruto", caja("TxtMoneda4").Text}), ({"precioventaneto", neto}), ({"Exenta", caja("TxtMoneda5").Text}),
                                       ({"Gravada", caja("TxtMoneda6").Text}), ({"Iva", iva}), ({"DescuentoLinea", caja("TxtMoneda29").Text}), ({"PorIva", poriva}),
                                       ({"PorDesc", porDesc}), ({"Descuento", cantidad * precio * porDesc / 100}), ({"UltimoCosto", caja("TxtMoneda18").Text}),
                                       ({"Costopromedio", caja("TxtMoneda28").Text}), ({"Eliminado", 0}), ({"Porcencomi", caja("TxtMoneda30").Text}),
                                       ({"CodProducto", funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", codigo, EmpCodigo)}),
                                       ({"CodMoneda", funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", codigo, EmpCodigo)})}.Concat(otras)
            fila(CStr(valor(0))) = valor(1)
        Next
    End Sub

End Module
End Namespace
