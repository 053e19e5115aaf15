Namespace Stock
Partial Public Class CompraImportacion
    Inherits System.Windows.Forms.Form

#Region "Funciones Auxiliares"
    ''' <summary>
    ''' Spreads the expenses that affect cost over the products that update stock and writes each
    ''' product's per-unit import cost. Amounts are in the purchase currency.
    ''' </summary>
    Private Sub CostoDeImportacion()

        Dim i As Integer
        Dim ImpFluvial As Decimal = 0
        Dim ImpFluvialO As String
        Dim costImport As Decimal = 0
        Dim totalImportacion As Decimal = 0
        Dim impTerrestre As Decimal = 0
        Dim impTerrestreG As Decimal = 0
        Dim cantGravado As Decimal = 0
        Dim impFluvT As Decimal = 0
        Dim impTerrestreT As Decimal = 0
        Dim factor As Decimal = 0

        Dim CodGastoFluvial As Integer
        Dim CodGastoTerrestre As Integer
        Dim CodProdPlacas As Integer
        Dim CodProdVarios As Integer

        Dim x As Integer
        'CONTADOR PARA SABER CUANTOS PRODUCTOS SON VARIOS YO PLACAS
        Dim cantPR As Integer = 0
        Dim cantSR As Integer = 0

        Dim f As Integer
        For f = 0 To detGastoCompra.Rows.Count - 1
            If (detGastoCompra.Rows(f).Item("AfectaCosto") = True And detGastoCompra.Rows(f).Item("Gasto") = "1") Then 'GASTO AFECTA AL COSTO 
                If (detGastoCompra.Rows(f).Item("CodMoneda") <> Val(TextBox6.Tag)) Then 'Si el Gasto tiene distinta moneda que comprobante de compra ?
                    ' Example: Importe 100 at Cotizacion1 3 over a purchase rate of 6 gives 50.
                    ' TxtMoneda1 must not be zero.
                    ImpFluvial += CDec(detGastoCompra.Rows(f).Item("Importe")) * CDec(detGastoCompra.Rows(f).Item("Cotizacion1")) / CDec(TxtMoneda1.Text) '    Importe x Cotiz. del GASTO / COTIZ DE COMPRA
                Else
                    ImpFluvial += CDec(detGastoCompra.Rows(f).Item("Importe"))
                End If
                CodGastoFluvial = detGastoCompra.Rows(f).Item("CodGasto")
            End If

            If (detGastoCompra.Rows(f).Item("AfectaCosto") = True And detGastoCompra.Rows(f).Item("Gasto") = "15") Then 'GASTO AFECTA AL COSTO 
                If (detGastoCompra.Rows(f).Item("CodMoneda") <> Val(TextBox6.Tag)) Then 'Si el Gasto tiene distinta moneda que comprobante de compra ?
                    impTerrestre += CDec(detGastoCompra.Rows(f).Item("Importe")) * CDec(detGastoCompra.Rows(f).Item("Cotizacion1")) / CDec(TxtMoneda1.Text) '    Importe x Cotiz. del GASTO / COTIZ DE COMPRA
                Else
                    impTerrestre += CDec(detGastoCompra.Rows(f).Item("Importe"))
                End If
                CodGastoTerrestre = detGastoCompra.Rows(f).Item("CodGasto")
            End If

            ' This is recomputed on every pass. After the loop it holds the sum of all code "1"
            ' amounts plus the sum of all code "15" amounts.
            impTerrestreT = impTerrestre + ImpFluvial


            If (detGastoCompra.Rows(f).Item("AfectaCosto") = True And detGastoCompra.Rows(f).Item("Gasto") = "3") Then 'GASTO AFECTA AL COSTO 
                CodProdPlacas = detGastoCompra.Rows(f).Item("CodGasto") 'CUENTA ASIENTO
            End If
        Next

        For x = 0 To detCompra.Rows.Count - 1 'Recorremos Todos Los Productos 
            If (detCompra.Rows(x).Item("ActualizarStock") = 1) Then 'Si el Producto Genera Stock cuenta el numero de PLACAS Y VARIOS 
                cantPR = cantPR + 1
            End If
        Next

        ' With no expenses or no products, nothing is spread and the displayed totals keep their
        ' previous value.
        If (detGastoCompra.Rows.Count > 0 And detCompra.Rows.Count > 0) Then
            For i = 0 To detGastoCompra.Rows.Count - 1 'Recorremos Todos los GASTOS
                cantSR = 0
                For x = 0 To detProductos.Rows.Count - 1
                    If (detProductos.Rows(x).Item("CodGasto") = detGastoCompra.Rows(i).Item("CodGasto")) Then
                        cantSR = cantSR + 1
                    End If
                Next
                ' An expense linked to as many product rows as there are stock products is spread
                ' over all of them through totalImportacion. One linked to fewer rows goes to
                ' impTerrestreG. An expense linked to more rows, or with code "3", enters neither
                ' sum.
                If (detGastoCompra.Rows(i).Item("AfectaCosto") = True And cantPR = cantSR And detGastoCompra.Rows(i).Item("Gasto") <> "3") Then
                    If (detGastoCompra.Rows(i).Item("CodMoneda") <> Val(TextBox6.Tag)) Then 'Si el Gasto tiene distinta moneda que comprobante de compra ?
                        totalImportacion += CDec(detGastoCompra.Rows(i).Item("Importe")) * CDec(detGastoCompra.Rows(i).Item("Cotizacion1")) / CDec(TxtMoneda1.Text)
                        ImpFluvialO = Math.Round((CDec(detGastoCompra.Rows(i).Item("Importe")) * CDec(detGastoCompra.Rows(i).Item("Cotizacion1")) / CDec(TxtMoneda1.Text)), 5)
                    Else
                        totalImportacion += CDec(detGastoCompra.Rows(i).Item("Importe"))
                        ImpFluvialO = CDec(detGastoCompra.Rows(i).Item("Importe"))
                    End If
                Else
                    If (detGastoCompra.Rows(i).Item("AfectaCosto") = True And cantSR < cantPR And detGastoCompra.Rows(i).Item("Gasto") <> "3") Then
                        If (detGastoCompra.Rows(i).Item("CodMoneda") <> Val(TextBox6.Tag)) Then 'Si el Gasto tiene distinta moneda que comprobante de compra ?
                            impTerrestreG += CDec(detGastoCompra.Rows(i).Item("Importe")) * CDec(detGastoCompra.Rows(i).Item("Cotizacion1")) / CDec(TxtMoneda1.Text)
                        Else
                            impTerrestreG += CDec(detGastoCompra.Rows(i).Item("Importe"))
                        End If
                        ' Every partial expense is summed into impTerrestreG, but only the code of
                        ' the last one is kept. Each partial expense is spread over its own product
                        ' list by CostoVariosProducto.
                        CodProdVarios = detGastoCompra.Rows(i).Item("CodGasto") 'CUENTA DEL VARIOS 
                    End If
                End If
            Next

            'ACTUALIZA LOS GASTOS 
            totalImportacion = Math.Round(totalImportacion, 5)
            TxtMoneda39.TextoSQL(totalImportacion)
            TxtMoneda38.TextoSQL(totalImportacion)

            '**************** PRORRATEA LA COMPRA PARA AGREGARLE EL COSTO DE IMPORTACION *********************************
            For i = 0 To detCompra.Rows.Count - 1 'Recorremos Todos Los PRODUCTOS 
                If (detCompra.Rows(i).Item("ActualizarStock") = 1) Then
                    cantGravado = cantGravado + CDec(detCompra.Rows(i).Item("Exenta")) + CDec(detCompra.Rows(i).Item("Gravada"))
                    ' Exit For counts a product only once, even when it appears more than once in
                    ' the Varios list.
                    For f = 0 To detProductos.Rows.Count - 1 'RECORRE LA CANTIDAD DE PRODUCTOS QUE TIENE EL VARIO Y RECORREMOS ESA CANTIDAD DE PRODUCTOS DE LA COMPRADETALLE
                        If detProductos.Rows(f).Item("CodGasto") = CodProdVarios And detProductos.Rows(f).Item("CodProducto") = detCompra.Rows(i).Item("CodProducto") Then
                            impFluvT = impFluvT + CDec(detCompra.Rows(i).Item("Exenta")) + CDec(detCompra.Rows(i).Item("Gravada"))
                            Exit For
                        End If
                    Next
                End If
            Next

            Dim CodProd As Int64 = 0
            Dim totImp As Decimal
            Dim costVario As Decimal
            Dim costPlacas As Decimal
            Dim v As String
            Dim f2 As String
            Dim porcVarios, porcPlacas As Decimal

            For i = 0 To detCompra.Rows.Count - 1 'Recorremos Todos Los PRODUCTOS 
                If (detCompra.Rows(i).Item("ActualizarStock") = 1) Then
                    ' factor is the product's share of cantGravado, rounded to two decimals: 300
                    ' of 1200 gives 25.00. Rounded shares may not add up to exactly 100.
                    ' cantGravado and Cantidad must not be zero, or the Decimal division throws.
                    porcPlacas = 0
                    porcVarios = 0
                    'CONTROLAMOS QUE EL PRODUCTO CORRESPONDA AL DETALLE DE PRODUCTOS DE PLACAS Y SACA EL PORCENTAJE QUE CORRESPONDE
                    For f = 0 To detProductos.Rows.Count - 1
                        If detProductos.Rows(f).Item("CodGasto") = CodProdPlacas And detProductos.Rows(f).Item("CodProducto") = detCompra.Rows(i).Item("CodProducto") Then
                            porcPlacas = detProductos.Rows(f).Item("Porcentaje")
                        End If
                        'CONTROLAMOS QUE EL PRODUCTO CORRESPONDA AL DETALLE DE PRODUCTOS DE VARIOS Y SACA EL PORCENTAJE QUE CORRESPONDE
                        If detProductos.Rows(f).Item("CodGasto") = CodProdVarios And detProductos.Rows(f).Item("CodProducto") = detCompra.Rows(i).Item("CodProducto") Then
                            ' This is the product's share of the value of all products linked to
                            ' the Varios expense, rounded to two decimals.
                            porcVarios = Math.Round((CDec(detCompra.Rows(i).Item("Exenta")) + CDec(detCompra.Rows(i).Item("Gravada"))) * 100 / impFluvT, 2)
                        End If
                    Next
                    'FACTOR = IMPORTE DEL PRODUCTO / IMPORTE DE TODOS LOS PRODUCTOS
                    factor = Math.Round((CDec(detCompra.Rows(i).Item("Exenta")) + CDec(detCompra.Rows(i).Item("Gravada"))) * 100 / cantGravado, 2)
                    'VARIOS = TOTAL IMPORTACION * FACTOR
                    'PORCENTAJE = VARIOS * PORCENTAJE/100 
                    totImp = Math.Round(impTerrestreT * factor / 100, 2) + CDec(detCompra.Rows(i).Item("Exenta")) + CDec(detCompra.Rows(i).Item("Gravada"))

                    '****************************************** PLACAS ******************************
                    costPlacas = CDec(Math.Round(((totImp * porcPlacas) / 100) / detCompra.Rows(i).Item("Cantidad"), 10))
                    '********************************************************************************
                    '****************************************** VARIOS ******************************
                    costVario = CDec(Math.Round(CostoVariosProducto(i, cantPR) / detCompra.Rows(i).Item("Cantidad"), 10))
                    '********************************************************************************

                    'actualiza el costo de la importacion en la compra detalle 
                    detCompra.Rows(i).Item("CostoImportacion") = Math.Round(Math.Round(totalImportacion * factor / 100, 5) / detCompra.Rows(i).Item("Cantidad"), 10) + costPlacas + costVario
                    v = Math.Round(Math.Round(totalImportacion * factor / 100, 5) / detCompra.Rows(i).Item("Cantidad"), 10)

                    Dim costoPromedio As Decimal
                    ' Gross unit cost plus the same per-unit import cost written to
                    ' CostoImportacion. The row total is rounded to candecimales.
                    costoPromedio = CDec(detCompra.Rows(i).Item("CostoBruto")) + Math.Round(Math.Round(totalImportacion * factor / 100, 5) / detCompra.Rows(i).Item("Cantidad"), 10) + costPlacas + costVario
                    detCompra.Rows(i).Item("TotalCostoImportacion") = Math.Round(costoPromedio * detCompra.Rows(i).Item("Cantidad"), candecimales)
                    f2 = Math.Round(costoPromedio * detCompra.Rows(i).Item("Cantidad"), candecimales)

                    costImport = costImport + Math.Round(costoPromedio * detCompra.Rows(i).Item("Cantidad"), candecimales)
                    '*************************  

                    If Val(TextBox1.Text) = 0 Then

                        ' Stock costs are recomputed here only when TextBox1 holds 0; otherwise
                        ' only the import cost columns change.
                        RecalcularCosto(i)
                    End If
                End If
            Next
        End If
    End Sub

    Private Function CostoVariosProducto(ByVal indice As Integer, ByVal cantPR As Integer) As Decimal
        Dim total As Decimal = 0
        Dim g, p, k As Integer
        For g = 0 To detGastoCompra.Rows.Count - 1
            Dim cantSR As Integer = 0
            Dim vinculado As Boolean = False
            For p = 0 To detProductos.Rows.Count - 1
                If detProductos.Rows(p).Item("CodGasto") = detGastoCompra.Rows(g).Item("CodGasto") Then
                    cantSR = cantSR + 1
                    If detProductos.Rows(p).Item("CodProducto") = detCompra.Rows(indice).Item("CodProducto") Then vinculado = True
                End If
            Next
            If (vinculado And detGastoCompra.Rows(g).Item("AfectaCosto") = True And cantSR < cantPR And detGastoCompra.Rows(g).Item("Gasto") <> "3") Then
                Dim importe As Decimal = CDec(detGastoCompra.Rows(g).Item("Importe"))
                If (detGastoCompra.Rows(g).Item("CodMoneda") <> Val(TextBox6.Tag)) Then
                    importe = importe * CDec(detGastoCompra.Rows(g).Item("Cotizacion1")) / CDec(TxtMoneda1.Text)
                End If
                Dim baseVarios As Decimal = 0
                For k = 0 To detCompra.Rows.Count - 1
                    If (detCompra.Rows(k).Item("ActualizarStock") = 1) Then
                        For p = 0 To detProductos.Rows.Count - 1
                            If detProductos.Rows(p).Item("CodGasto") = detGastoCompra.Rows(g).Item("CodGasto") And detProductos.Rows(p).Item("CodProducto") = detCompra.Rows(k).Item("CodProducto") Then
                                baseVarios = baseVarios + CDec(detCompra.Rows(k).Item("Exenta")) + CDec(detCompra.Rows(k).Item("Gravada"))
                                Exit For
                            End If
                        Next
                    End If
                Next
                Dim porc As Decimal = Math.Round((CDec(detCompra.Rows(indice).Item("Exenta")) + CDec(detCompra.Rows(indice).Item("Gravada"))) * 100 / baseVarios, 2)
                total = total + Math.Round(importe * porc / 100, 5)
            End If
        Next
        Return total
    End Function

    ''' <summary>
    ''' Unlike CostoDeImportacion, this adds every expense that affects cost, whatever its code or
    ''' however many products it is linked to.
    ''' </summary>
    Private Sub TotalesGasto()

        Dim i As Integer
        Dim totalImportacion As Decimal = 0

        For i = 0 To detGastoCompra.Rows.Count - 1 'Recorremos Todos los GASTOS

            If (detGastoCompra.Rows(i).Item("AfectaCosto") = True) Then 'GASTO AFECTA AL COSTO 
                If (detGastoCompra.Rows(i).Item("CodMoneda") <> Val(TextBox6.Tag)) Then 'Si el Gasto tiene distinta moneda que comprobante de compra ?
                    totalImportacion += CDec(detGastoCompra.Rows(i).Item("Importe")) * CDec(detGastoCompra.Rows(i).Item("Cotizacion1")) / CDec(TxtMoneda1.Text) '    Importe x Cotiz. del GASTO / COTIZ DE COMPRA
                Else
                    totalImportacion += CDec(detGastoCompra.Rows(i).Item("Importe"))
                End If
            End If
        Next

        'Recorremos Todos los GASTOS ACTUALIZA LOS GASTOS  SI CARGAMOS EL PRECIO DE CADA PRODUCTOS HABRIAQUE RECALCULAR TODA LA IMPORTACION
        totalImportacion = Math.Round(totalImportacion, 5)
        TxtMoneda38.TextoSQL(totalImportacion)
        TxtMoneda39.TextoSQL(totalImportacion)

    End Sub

#End Region
#Region "Recalcular Costo"
    Private Sub RecalcularCosto(ByVal indice As Integer)
        'se actualice el nuevo costo de los Productos de la Compra respecto al stock 
        Dim ultimoCosto, factorPromedio, costoPromedio As Decimal
        Dim cantidadProducto, totalProducto As Decimal

        Dim ultimoPromedio As Decimal
        Dim nuevoPromedio As Decimal
        Dim neto As Decimal

        ' dtDatos must already hold a table here. The product lookup must return a row, because
        ' row 0 is read without a check.
        dtDatos.Rows.Clear()
        dtDatos = sentComprasImportacion.ProductoDatos(Val(detCompra.Rows(indice).Item("CodProducto")))

        TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
        TxtMoneda25.TxtMonedaDecimales = 5 'entero o decimal
        DecimalCotizacionProducto()
        CotizacionMonedaProducto()


        Dim CantDecimalesWork As Integer
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo) Then
            CantDecimalesWork = Principal.CANDECIMALESIMPORTE 'mayor precision en el promedio cuando se trabaje en moneda extrangera
        Else
            CantDecimalesWork = 0
        End If

        Dim costoBrutoAux As Decimal = Math.Round(CDec(detCompra.Rows(indice).Item("CostoBruto")), 10)
        TxtMoneda25.Text = CDec(dtDatos.Rows(0).Item("COSTOPP")) 'ultimo costo
        ' This is the branch stock quantity of the product, used as the weight of the old cost in
        ' the average.
        TxtMoneda27.Text = sentComprasImportacion.ProductoSucursal(Val(detCompra.Rows(indice).Item("CodProducto")), TextBox8.Tag)

        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)

        If TextBox10.Tag <> TextBox6.Tag Then
            Dim costoppAux As Decimal = TxtMoneda25.Text
            Dim cotCabecera As Decimal = TxtMoneda15.Text
            Dim cotProducto As Decimal = TxtMoneda1.Text 'cotizacion de la compra 
            ' Moves the master cost into purchase currency: 10 with TxtMoneda15 at 2 and
            ' TxtMoneda1 at 4 gives 10 * 2 / 4 = 5. costoppUltimo is set only in this case, the
            ' same one that reads it below.
            costoppUltimo = (costoppAux * cotCabecera) / cotProducto
            TxtMoneda25.TextoSQL(costoppUltimo)
        End If

        cantidadProducto = detCompra.Rows(indice).Item("Cantidad")
        totalProducto = costoBrutoAux + CDec(detCompra.Rows(indice).Item("CostoImportacion")) 'costo bruto + costo de importacion ( ya esta prorrateado )
        costoPromedio = totalProducto
        Principal.COSTOPP = CDec(TxtMoneda25.Text)

        factorPromedio = detCompra.Rows(indice).Item("CostoPPMaestro") 'Promedio de la Compra Detalle

        If IsNumeric(TxtMoneda27.Text) = False Then TxtMoneda27.TextoSQL(0)

        ultimoPromedio = TxtMoneda27.Text
        '*******************************************
        ultimoCosto = costoPromedio

        If TextBox10.Tag <> TextBox6.Tag Then
            'Diferente Moneda 
            Dim cotProducto As Decimal = TxtMoneda1.Text 'cotizacion de la compra 
            Dim cotCabecera As Decimal = TxtMoneda15.Text


            ' The last cost is converted back into the product currency, the inverse of the
            ' conversion above. ultimoC is used when the value matches it.
            If ultimoCosto <> Math.Round(ultimoC, candecimales) Then
                ultimoCosto = (costoPromedio * cotProducto) / cotCabecera 'cantidades iguales
            Else
                ultimoCosto = (ultimoC * cotProducto) / cotCabecera
            End If

            ultimoCosto = Math.Round(ultimoCosto, CantDecimalesWork)
        Else
            'Igual Moneda  
            ultimoCosto = Math.Round(ultimoCosto, candecimales)

        End If

        Try
            ' With no master cost, the purchase cost itself becomes the old cost.
            ' Principal.COSTOPP is shared and is overwritten for every product.
            If CDbl(Principal.COSTOPP) = 0 Then
                Principal.COSTOPP = costoPromedio
            End If

            ' With zero or negative stock, the average is just this purchase's cost.
            If ultimoPromedio > 0 Then
                ' Weighted average of branch stock and this purchase: stock 10 at 5 plus 30 bought
                ' at 9 gives (50 + 270) / 40 = 8. The stock quantity, not a cost, weights the old
                ' cost.
                nuevoPromedio = Math.Round(((ultimoPromedio * CDbl(Principal.COSTOPP)) + (cantidadProducto * Math.Round(totalProducto, 5))) / (ultimoPromedio + cantidadProducto), 5) 'costoPromedio
            Else
                nuevoPromedio = Math.Round(totalProducto, 5) 'costoPromedio
            End If

            neto = nuevoPromedio

        Catch ex As Exception
            ' Any failure in the average leaves both the stored average and the net cost at 0.
            nuevoPromedio = 0
            neto = 0
        End Try

        If TextBox10.Tag <> TextBox6.Tag Then
            'Diferente Moneda 
            Dim cotProducto As Decimal = TxtMoneda1.Text 'cotizacion de la compra 
            Dim cotCabecera As Decimal = TxtMoneda15.Text

            ' When the average equals the master cost already moved into purchase currency, the
            ' unrounded value is converted back. This lets an unchanged cost return to the product
            ' currency without rounding drift.
            If neto <> Math.Round(costoppUltimo, candecimales) Then
                neto = (nuevoPromedio * cotProducto) / cotCabecera 'cantidades iguales
            Else
                neto = (costoppUltimo * cotProducto) / cotCabecera
            End If
            neto = Math.Round(neto, 5)
        End If


        detCompra.Rows(indice).Item("UltimoCosto") = ultimoCosto
        ' FactorPromedio keeps the average in purchase currency, while Costopp gets the value
        ' converted to the product currency.
        detCompra.Rows(indice).Item("FactorPromedio") = nuevoPromedio
        detCompra.Rows(indice).Item("Costopp") = neto

        TxtMoneda4.TextoSQL(totalProducto)
        detCompra.Rows(indice).Item("CostoFinal") = TxtMoneda4.Text
        ' CostoFinal takes the value as formatted by TxtMoneda4, while CostoFinalImport is rounded
        ' to 3 decimals.
        detCompra.Rows(indice).Item("CostoFinalImport") = Math.Round(totalProducto, 3)

        TxtMoneda4.Text = ""

    End Sub
#End Region
    ''' <summary>
    ''' Zeros the import cost and reruns RecalcularCosto so stock costs come from the gross cost
    ''' alone. It does this whatever TextBox1 holds.
    ''' </summary>
    Private Sub LimpiarCostoCalculado()
        'limpia el costo calculado
        Dim i As Integer
        For i = 0 To detCompra.Rows.Count - 1
            If detCompra.Rows(i).Item("ActualizarStock") = 1 Then
                detCompra.Rows(i).Item("CostoImportacion") = 0
                detCompra.Rows(i).Item("TotalCostoImportacion") = 0
                RecalcularCosto(i)
            End If
        Next
    End Sub

End Class

End Namespace
