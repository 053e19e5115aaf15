' Turns the product, quantity, price, discount and tax values typed on the sale form into one line
' of the detVentas table and then refreshes the totals through MakeTotales2022. Each variant reads
' the text boxes, picks the tax coefficients and discount percentage from the CALCIVA and CALCDESC
' switches, and splits the line into exempt or taxed amounts. It then either overwrites the row at
' Linea - 1 when EstadoDetalle is 2 (edit mode) or appends a new row numbered Count + 1. Both rely
' on shared form state: detVentas, Linea, EstadoDetalle, canDecimales and precioventalista.
' MakeDataSet2022BK also checks whether the client is exempt, rounds to DecimalesSet2 and records
' ultimaLinea.
Imports System.Data.SqlClient
Imports BD.Retorna
Imports System.Math
Imports funcion

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Computes the line amounts and stores them in detVentas, updating the row being edited or
    ''' appending a new one. The caller must set EstadoDetalle and Linea beforehand.
    ''' </summary>
    Private Sub MakeDataSet()
        '    ----------------------------------------------------------------------------------------------------------------
        '    'Agrega detalle a un dataset y el datagrid lo lee de este
        '    'Monta columnas y filas en un dataset
        '    ----------------------------------------------------------------------------------------------------------------
        Dim cantidad As Decimal
        ' Each text box below is assigned straight to a Decimal through implicit conversion, so an
        ' empty or non-numeric box throws an InvalidCastException before anything is written.
        Dim precioventabruto As Decimal
        Dim ExentaBruto As Decimal
        Dim GravadaBruta As Decimal
        Dim IvaNeta As Decimal
        Dim GravadaDetalle As Decimal
        Dim precioventaneto As Decimal
        Dim ultimocosto As Decimal
        Dim costopromedio As Decimal
        Dim descuento As Decimal
        Dim descporc As Decimal
        Dim Iva19, Iva20, Iva22, Iva23 As Decimal
        Dim Descuento21, DescuentoCliente As Decimal
        Dim Coefiva19, Coefiva20 As Decimal
        Dim porc As Decimal

        cantidad = TxtCantidad.Text
        precioventabruto = TxtProductoPrecio.Text
        GravadaDetalle = TxtDetalleGravada.Text
        ultimocosto = TxtMoneda18.Text
        costopromedio = TxtMoneda30.Text
        Iva19 = TxtMoneda19.Text
        Iva20 = TxtMoneda20.Text
        DescuentoCliente = TxtDescuento.Text
        Descuento21 = TxtMoneda21.Text
        Iva22 = TxtMoneda22.Text
        Iva23 = TxtMoneda23.Text


        ' TxtDetalleGravada still holds the value from the previous fill at this point. A nonzero
        ' value marks the product as taxed and selects the alternate pair (Moneda23/22);
        ' otherwise, or when CALCIVA is not 1, the Moneda20/19 pair is used.
        If CALCIVA = 1 Then
            If TxtDetalleGravada.Text > 0 Then
                Coefiva20 = Iva23
                Coefiva19 = Iva22
            Else
                Coefiva20 = Iva20
                Coefiva19 = Iva19
            End If

        Else
            Coefiva20 = Iva20
            Coefiva19 = Iva19
        End If

        If CALCDESC = 1 Then '1= Los descuentos calculan el iva, 0 = El iva lo calculan los productos
            porc = DescuentoCliente
        Else
            porc = Descuento21
        End If

        ' Per-unit discount. For example, price 1000 with porc 10 gives 100; Descporc below is the
        ' line total for the quantity, so quantity 3 gives 300.
        descuento = (precioventabruto * porc) / 100
        descuento = sentfuncion.Ajuste(descuento, canDecimales)

        Descporc = (cantidad * precioventabruto * porc) / 100
        Descporc = sentfuncion.Ajuste(Descporc, canDecimales)

        ' Exempt line: the whole gross amount goes to ExentaBruto and no tax is computed.
        ' Math.Round on a Decimal rounds half to even, so 2.5 becomes 2.
        If TxtDetalleGravada.Text = 0 Then
            ExentaBruto = Round(cantidad * precioventabruto, 0)
            GravadaBruta = 0
            IvaNeta = 0

            ' precioventaneto is a fresh local and is still zero here, so the discounted unit
            ' price is always assigned.
            If precioventaneto = 0 Then
                precioventaneto = precioventabruto - descuento
            End If
        Else
            ExentaBruto = 0
            GravadaBruta = Round(cantidad * precioventabruto, 0)

            If precioventaneto = 0 Then
                precioventaneto = precioventabruto - ((precioventabruto * porc) / 100)
            End If

            ' When the sale type is 1, the discounted price is divided by Coefiva20 to remove tax.
            ' For example, with price 1000, porc 10 and Coefiva20 = 1.10, the price becomes 900 /
            ' 1.10 = 818.18…
            If TxtTipoventa.Text = 1 Then
                precioventaneto = (precioventabruto - ((precioventabruto * porc) / 100)) / Coefiva20
            End If
            ' Line tax is quantity × net price × Coefiva19 / 100, taken before the price is
            ' rounded. With 3 units at 818.1818 and Coefiva19 = 10, that is about 245.45 before
            ' Ajuste.
            IvaNeta = sentfuncion.Ajuste((cantidad * precioventaneto * Coefiva19) / 100, canDecimales)
            precioventaneto = Round(precioventaneto, canDecimales)
        End If


        TxtMoneda18.Text = ultimocosto
        TxtMoneda30.Text = costopromedio

        ' These calls overwrite TxtDetalleGravada, so every earlier check that reads it as the
        ' taxed flag must run above this point.
        TxtDetalleExenta.TextoSQL(ExentaBruto)
        TxtDetalleGravada.TextoSQL(GravadaBruta)

        ' Edit mode: Linea is 1-based, so Linea - 1 is the DataRow index. Linea and EstadoDetalle
        ' are reset afterwards, which makes the next call append unless the caller sets edit mode
        ' again.
        If EstadoDetalle = 2 Then


            detVentas.Rows(Linea - 1)("Codigo") = TxtProducto.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TxtProductoDescripcion.Text
            detVentas.Rows(Linea - 1)("Cantidad") = TxtCantidad.Text

            ' Tipoventaneta selects whether the stored gross price is the typed price or the
            ' computed net price.
            If Tipoventaneta = 0 Then
                detVentas.Rows(Linea - 1)("precioventabruto") = TxtProductoPrecio.Text
            Else
                detVentas.Rows(Linea - 1)("precioventabruto") = precioventaneto
            End If

            detVentas.Rows(Linea - 1)("precioventaneto") = precioventaneto
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Exenta") = TxtDetalleExenta.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtDetalleGravada.Text
            detVentas.Rows(Linea - 1)("Iva") = IvaNeta
            detVentas.Rows(Linea - 1)("PorIva") = Coefiva19
            detVentas.Rows(Linea - 1)("PorDesc") = porc
            detVentas.Rows(Linea - 1)("Descuento") = Descporc
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            ' Each of these three lookups reads one column of PRODUCTOS, matched on CODIGOBARRA
            ' against the typed product code and the company code.
            detVentas.Rows(Linea - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("FACTURAR") = "NO"
            Linea = 0
            EstadoDetalle = 0
        Else
            '----------------------------------------------------------------------------------------------------------------
            'Adicionar Item
            Dim ProximoItem As Integer
            ' New row: ProximoItem is one past the current count, and the row is then addressed by
            ' ProximoItem - 1. This assumes the added row lands last and that Rows.Count matches
            ' the highest Lin already present.
            Dim FilaDetalle As DataRow
            'Monta columnas y filas en un dataset


            'Incrementa Linea
            ProximoItem = detVentas.Rows.Count + 1

            'Agrega fila
            FilaDetalle = detVentas.NewRow
            FilaDetalle("Lin") = ProximoItem
            detVentas.Rows.Add(FilaDetalle)
            detVentas.Rows(ProximoItem - 1)("Codigo") = TxtProducto.Text
            detVentas.Rows(ProximoItem - 1)("Descripcion") = TxtProductoDescripcion.Text
            detVentas.Rows(ProximoItem - 1)("Cantidad") = TxtCantidad.Text
            detVentas.Rows(ProximoItem - 1)("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(ProximoItem - 1)("precioventaneto") = precioventaneto
            detVentas.Rows(ProximoItem - 1)("precioventalista") = precioventalista
            detVentas.Rows(ProximoItem - 1)("Exenta") = TxtDetalleExenta.Text
            detVentas.Rows(ProximoItem - 1)("Gravada") = TxtDetalleGravada.Text
            detVentas.Rows(ProximoItem - 1)("Iva") = IvaNeta
            detVentas.Rows(ProximoItem - 1)("PorIva") = Coefiva19
            detVentas.Rows(ProximoItem - 1)("PorDesc") = porc
            detVentas.Rows(ProximoItem - 1)("Descuento") = Descporc
            detVentas.Rows(ProximoItem - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(ProximoItem - 1)("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(ProximoItem - 1)("Eliminado") = 0
            detVentas.Rows(ProximoItem - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(ProximoItem - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(ProximoItem - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(ProximoItem - 1)("FACTURAR") = "NO"

        End If

        ' Totals are recomputed from the full table after every add or edit.
        MakeTotales2022()

    End Sub

    ''' <summary>
    ''' Variant that also handles exempt clients, stores gross and net values separately, and
    ''' records ultimaLinea. ultimocosto and preciobrutociva are not locals here, so writing them
    ''' changes class-level values visible to other members.
    ''' </summary>
    Private Sub MakeDataSet2022BK()
        '    ----------------------------------------------------------------------------------------------------------------
        '    'Agrega detalle a un dataset y el datagrid lo lee de este
        '    'Monta columnas y filas en un dataset
        '    ----------------------------------------------------------------------------------------------------------------
        Dim cantidad As Decimal
        Dim precioventabruto As Decimal
        Dim ExentaBruto As Decimal
        Dim ExentaNeta As Decimal
        Dim GravadaBruta As Decimal
        Dim GravadaNeta As Decimal
        Dim IvaNeta As Decimal
        Dim GravadaDetalle As Decimal
        Dim precioventaneto As Decimal
        Dim costopromedio As Decimal
        Dim TotalBruto As Decimal
        Dim TotalNeto As Decimal
        Dim descporc As Decimal
        Dim descuento As Decimal
        Dim Iva19, Iva20, Iva22, Iva23 As Decimal
        Dim Descuento21, DescuentoCliente As Decimal
        Dim Coefiva19, Coefiva20 As Decimal
        Dim porc As Decimal

        cantidad = TxtCantidad.Text
        precioventabruto = TxtProductoPrecio.Text
        GravadaDetalle = TxtDetalleGravada.Text
        ultimocosto = TxtMoneda18.Text
        costopromedio = TxtMoneda30.Text
        Iva19 = TxtMoneda19.Text
        Iva20 = TxtMoneda20.Text
        DescuentoCliente = TxtDescuento.Text
        Descuento21 = TxtMoneda21.Text
        Iva22 = TxtMoneda22.Text
        Iva23 = TxtMoneda23.Text


        ' An exempt client forces both coefficients to zero. The zero Coefiva20 then routes the
        ' line through the exempt branch below, which also keeps it out of the divisions by
        ' Coefiva20.
        If CALCIVA = 1 Then
            If sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", Me.TxtCliente.Tag, EmpCodigo, True) = 1 Then
                Coefiva20 = 0.00
                Coefiva19 = 0
            Else
                If TxtDetalleGravada.Text = 0 Then
                    Coefiva20 = Iva20
                    Coefiva19 = Iva19
                Else
                    Coefiva20 = Iva23
                    Coefiva19 = Iva22
                End If
            End If
        Else
            Coefiva20 = Iva20
            Coefiva19 = Iva19
        End If

        If CALCDESC = 1 Then '1= Los descuentos calculan el iva, 0 = El iva lo calculan los productos
            porc = DescuentoCliente
        Else
            porc = Descuento21
        End If

        ' Here Descporc is the per-unit discount, held at 5 decimals, and descuento is that value
        ' times the quantity. For example, price 1000, porc 10 and 3 units give Descporc 100,
        ' descuento 300, a net unit price of 900 and TotalNeto 2700.
        TotalBruto = cantidad * precioventabruto
        Descporc = (precioventabruto * porc) / 100
        Descporc = sentfuncion.Ajuste(Descporc, 5)

        descuento = Descporc * cantidad

        'NUEVO PRECIO X UNIDAD SIN EL DESCUENTO
        precioventaneto = sentfuncion.Ajuste(precioventabruto - Descporc, canDecimales)

        ' preciobrutociva keeps the discounted unit price before any tax removal, and the
        ' temporary TxtMoneda control formats it with canDecimales for the precioventanetoiva
        ' column.
        preciobrutociva = sentfuncion.Ajuste(precioventabruto - Descporc, canDecimales)

        'Actualiza caja Neto x unidad sin el descuento
        Dim calculo As New TxtMoneda.TxtMoneda
        calculo.TxtMonedaDecimales = canDecimales
        calculo.TextoSQL(preciobrutociva)

        ' TotalNeto is taken from the discounted price before the sale-type division, so it still
        ' includes tax. The tax below is extracted from this figure.
        TotalNeto = precioventaneto * cantidad

        ' ExentaNeta is only set on this branch; on a taxed line it stays zero.
        If TxtDetalleGravada.Text = 0 OrElse Coefiva20 = 0 Then
            ExentaBruto = TotalBruto
            ExentaNeta = TotalNeto
            GravadaBruta = 0
            GravadaNeta = 0
            IvaNeta = 0
        Else  'Venta Gravada 
            ExentaBruto = 0
            GravadaBruta = TotalBruto
            ' The net taxed amount is the discounted unit price times quantity, adjusted to
            ' canDecimales.
            GravadaNeta = sentfuncion.Ajuste(preciobrutociva * cantidad, canDecimales)

            ' For sale type 1 the net unit price is divided by Coefiva20. The costs are only
            ' rescaled when the result equals 1 and the user has access to the PRECIO DE VENTA
            ' menu option.
            If TxtTipoventa.Text = 1 Then 'precio Neto del cliente
                precioventaneto = precioventaneto / Coefiva20
                If precioventaneto = 1 Then
                    ModuloCodigo = "PRECIO DE VENTA"
                    If sentfuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, Principal.NumSistemas) Then
                        precioventaneto = sentfuncion.Ajuste(precioventaneto, 5)
                        ultimocosto = sentfuncion.Ajuste(ultimocosto / Coefiva20, 5)
                        costopromedio = sentfuncion.Ajuste(costopromedio / Coefiva20, 5)
                    End If
                End If
            End If

            ' Tax is the part of TotalNeto above TotalNeto / Coefiva20. With TotalNeto 2700 and
            ' Coefiva20 = 1.10, that is 2700 − 2454.5454… ≈ 245.45.
            IvaNeta = TotalNeto - ((TotalNeto) / Coefiva20)
        End If

        ' Every stored amount is brought to DecimalesSet2 decimals before it reaches the row.
        ' Descporc is adjusted too, although only descuento is written.
        TotalBruto = sentfuncion.Ajuste(TotalBruto, DecimalesSet2)
        Descporc = sentfuncion.Ajuste(Descporc, DecimalesSet2)
        descuento = sentfuncion.Ajuste(descuento, DecimalesSet2)
        precioventaneto = sentfuncion.Ajuste(precioventaneto, DecimalesSet2)
        ExentaBruto = sentfuncion.Ajuste(ExentaBruto, DecimalesSet2)
        GravadaBruta = sentfuncion.Ajuste(GravadaBruta, DecimalesSet2)
        GravadaNeta = sentfuncion.Ajuste(GravadaNeta, DecimalesSet2)
        IvaNeta = sentfuncion.Ajuste(IvaNeta, DecimalesSet2)
        TotalNeto = sentfuncion.Ajuste(TotalNeto, DecimalesSet2)


        ' Writes the possibly rescaled costs back to the cost boxes, which are then read again
        ' into the row.
        TxtMoneda18.Text = ultimocosto
        TxtMoneda30.Text = costopromedio

        ' Neto21 and Exen are off-form TxtMoneda controls used only to format the net taxed and
        ' net exempt amounts with canDecimales. Their Text is what gets stored.
        Dim Neto21 As New TxtMoneda.TxtMoneda
        Neto21.TxtMonedaDecimales = canDecimales


        Neto21.TextoSQL(GravadaNeta)


        Dim Exen As New TxtMoneda.TxtMoneda
        Exen.TxtMonedaDecimales = canDecimales
        Exen.TextoSQL(ExentaNeta)

        TxtDetalleExenta.TextoSQL(ExentaBruto)
        TxtDetalleGravada.TextoSQL(GravadaBruta)

        ' Edit mode as in MakeDataSet: Linea is 1-based, and it is reset together with
        ' EstadoDetalle after the update.
        If EstadoDetalle = 2 Then

            detVentas.Rows(Linea - 1)("Codigo") = TxtProducto.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TxtProductoDescripcion.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(Linea - 1)("precioventanetoiva") = calculo.Text
            detVentas.Rows(Linea - 1)("GravadaNeta") = Neto21.Text
            detVentas.Rows(Linea - 1)("GravadaBruta") = TxtDetalleGravada.Text

            detVentas.Rows(Linea - 1)("Cantidad") = TxtCantidad.Text
            detVentas.Rows(Linea - 1)("Descuento") = descuento
            detVentas.Rows(Linea - 1)("precioventaneto") = precioventaneto

            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(Linea - 1)("ExentaNeta") = Exen.Text
            detVentas.Rows(Linea - 1)("Iva") = IvaNeta
            detVentas.Rows(Linea - 1)("PorIva") = Coefiva19
            detVentas.Rows(Linea - 1)("CoefIva") = Coefiva20
            detVentas.Rows(Linea - 1)("PorDesc") = porc

            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            detVentas.Rows(Linea - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("FACTURAR") = "NO"

            ' Keeps the 0-based index of the edited row after Linea is cleared; the add branch
            ' sets it to 0.
            ultimaLinea = Linea - 1

            Linea = 0
            EstadoDetalle = 0
            '----------------------------------------------------------------------------------------------------------------

        Else
            '----------------------------------------------------------------------------------------------------------------
            'Adicionar Item
            Dim ProximoItem As Integer
            ' Append path: the row number is Count + 1 and the row is addressed at ProximoItem -
            ' 1, so the new row must end up last in the table.
            Dim FilaDetalle As DataRow
            'Monta columnas y filas en un dataset


            'Incrementa Linea
            ProximoItem = detVentas.Rows.Count + 1

            'Agrega fila
            FilaDetalle = detVentas.NewRow
            FilaDetalle("Lin") = ProximoItem
            detVentas.Rows.Add(FilaDetalle)
            detVentas.Rows(ProximoItem - 1)("Codigo") = TxtProducto.Text
            detVentas.Rows(ProximoItem - 1)("Descripcion") = TxtProductoDescripcion.Text

            detVentas.Rows(ProximoItem - 1)("Cantidad") = TxtCantidad.Text
            detVentas.Rows(ProximoItem - 1)("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(ProximoItem - 1)("precioventanetoiva") = calculo.Text
            detVentas.Rows(ProximoItem - 1)("GravadaNeta") = Neto21.Text
            detVentas.Rows(ProximoItem - 1)("GravadaBruta") = TxtDetalleGravada.Text



            detVentas.Rows(ProximoItem - 1)("Descuento") = descuento
            detVentas.Rows(ProximoItem - 1)("precioventaneto") = precioventaneto


            detVentas.Rows(ProximoItem - 1)("precioventalista") = precioventalista
            detVentas.Rows(ProximoItem - 1)("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(ProximoItem - 1)("ExentaNeta") = Exen.Text
            detVentas.Rows(ProximoItem - 1)("Iva") = IvaNeta
            detVentas.Rows(ProximoItem - 1)("PorIva") = Coefiva19
            detVentas.Rows(ProximoItem - 1)("CoefIva") = Coefiva20

            detVentas.Rows(ProximoItem - 1)("PorDesc") = porc
            detVentas.Rows(ProximoItem - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(ProximoItem - 1)("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(ProximoItem - 1)("Eliminado") = 0
            ' Product commission, internal code and currency are each fetched by barcode in a
            ' separate lookup per line.
            detVentas.Rows(ProximoItem - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(ProximoItem - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(ProximoItem - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(ProximoItem - 1)("FACTURAR") = "NO"

            ultimaLinea = 0

            '----------------------------------------------------------------------------------------------------------------

        End If

        ' Refreshes the document totals from the updated table, as in MakeDataSet.
        MakeTotales2022()

    End Sub

End Class
End Namespace
