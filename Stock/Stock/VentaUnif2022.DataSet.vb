' Turns the product line typed on the sale form into a row of the detVentas table, in two variants
' that follow the same flow. Each variant reads quantity, price, costs, tax rates and discounts
' from the form's text boxes. It picks the tax rate and coefficient by CALCIVA and the discount
' percent by CALCDESC, puts the line amount in either the exempt or the taxable bucket, and
' computes the discount and the IVA. If EstadoDetalle is 2 the result overwrites the row at Linea
' - 1; otherwise it is appended as a new row, and then MakeTotales2022 recomputes the totals. The
' two variants write different column sets, so detVentas must have the columns of whichever
' variant is called.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Imports System.Drawing.Printing

Namespace stock

    Partial Public Class VentaUnif2022
        Inherits System.Windows.Forms.Form


#Region "Funciones"

        ''' <summary>
        ''' Computes discount, exempt or taxable amount, net price and IVA for the current line,
        ''' then stores them in detVentas. IVA is computed as a percentage on top of the net price.
        ''' </summary>
        Private Sub MakeDataSet()

            Dim CANTIDAD As Decimal
            Dim PRECIOVENTABRUTO As Decimal
            Dim DetalleExenta As Decimal
            Dim DetalleGravada As Decimal ' bruta
            Dim Iva As Decimal
            Dim PorIva As Decimal
            Dim Descuento As Decimal
            Dim CostoUltimo As Decimal
            Dim CostoPromedio As Decimal
            Dim PorDesc As Decimal
            Dim ImpInter As Decimal
            Dim ImpLocal1 As Decimal
            Dim PrecioVentaNeto As Decimal
            Dim PorIvaExenta As Decimal
            Dim CoefExenta As Decimal
            Dim DescuentoManual As Decimal
            Dim DescuentoLista As Decimal
            Dim PorIvaGravada As Decimal
            Dim CoefGravada As Decimal


            ' CDec throws on text that is not a number, including an empty box, so every one of
            ' these boxes must hold a number before the call.
            CANTIDAD = CDec(TxtCantidad.Text)
            PRECIOVENTABRUTO = CDec(TxtProductoPrecio.Text)
            DetalleGravada = CDec(TxtDetalleGravada.Text)
            CostoUltimo = CDec(TxtMoneda18.Text)
            CostoPromedio = CDec(TxtMoneda30.Text)
            PorIvaExenta = CDec(TxtMoneda19.Text)
            CoefExenta = CDec(TxtMoneda20.Text)
            DescuentoManual = CDec(TxtDescuento.Text)
            DescuentoLista = CDec(TxtMoneda21.Text)
            PorIvaGravada = CDec(TxtMoneda22.Text)
            CoefGravada = CDec(TxtMoneda23.Text)

            Select Case CALCIVA
                Case 1

                    ' Any nonzero taxable amount picks the taxable rates, matching the exempt/taxed
                    ' split further down, which tests for exactly zero.
                    If CDbl(TxtDetalleGravada.Text) <> 0 Then
                        ImpInter = CoefGravada
                        PorIva = PorIvaGravada
                    Else
                        ImpInter = CoefExenta
                        PorIva = PorIvaExenta
                    End If

                ' Any CALCIVA other than 1 always uses the exempt rate and coefficient, whatever
                ' the taxable amount is.
                Case Else
                    ImpInter = CoefExenta
                    PorIva = PorIvaExenta
            End Select

            ' CALCDESC 1 takes the manual percent from TxtDescuento; any other value takes the
            ' list percent from TxtMoneda21. Both are percents, not amounts.
            Select Case CALCDESC
                Case 1
                    ImpLocal1 = DescuentoManual
                Case Else
                    ImpLocal1 = DescuentoLista
            End Select

            ' PorDesc is the per-unit discount amount. The row's PorDesc column later receives the
            ' percent ImpLocal1 instead.
            PorDesc = PRECIOVENTABRUTO * ImpLocal1 / 100

            PorDesc = sentfuncion.Ajuste(PorDesc, canDecimales)

            ' The total discount is computed from the unrounded product and rounded once, so it
            ' can differ from the rounded PorDesc times the quantity.
            Descuento = (CANTIDAD * PRECIOVENTABRUTO * ImpLocal1) / 100
            Descuento = sentfuncion.Ajuste(Descuento, canDecimales)

            If CDbl(TxtDetalleGravada.Text) = 0 Then
                ' The amount is adjusted to canDecimales decimals and is before discount.
                DetalleExenta = sentfuncion.Ajuste(CANTIDAD * PRECIOVENTABRUTO, canDecimales)
                DetalleGravada = 0
                Iva = 0
                If PrecioVentaNeto = 0 Then
                    PrecioVentaNeto = PRECIOVENTABRUTO - PorDesc
                End If
            Else
                DetalleExenta = 0
                ' Like the exempt amount, the taxable amount is quantity times the price before
                ' discount.
                DetalleGravada = sentfuncion.Ajuste(CANTIDAD * PRECIOVENTABRUTO, canDecimales)

                If PrecioVentaNeto = 0 Then
                    PrecioVentaNeto = PRECIOVENTABRUTO - (PRECIOVENTABRUTO * ImpLocal1 / 100)
                End If

                ' With a sale type of 1, the discounted price is divided by the coefficient.
                ' Example: price 121, 10 percent discount and coefficient 1.21 give (121 - 12.1) /
                ' 1.21 = 90.
                If CDbl(TxtTipoventa.Text) = 1 Then
                    PrecioVentaNeto = (PRECIOVENTABRUTO - ((PRECIOVENTABRUTO * ImpLocal1) / 100)) / ImpInter
                End If

                ' IVA is quantity times net price times the rate. Continuing the example with
                ' quantity 2 and rate 21 gives 2 * 90 * 21 / 100 = 37.8. The net price is rounded
                ' only on the next line, so the IVA uses the unrounded value.
                Iva = sentfuncion.Ajuste((CANTIDAD * PrecioVentaNeto * PorIva) / 100, canDecimales)
                PrecioVentaNeto = Math.Round(PrecioVentaNeto, canDecimales)
            End If


            ' The costs go back to their boxes unchanged, and the row copies them from these boxes
            ' below.
            TxtMoneda18.Text = CostoUltimo
            TxtMoneda30.Text = CostoPromedio
            ' The Exenta and Gravada columns are later read from these boxes' Text, so these calls
            ' must come before the row is filled.
            TxtDetalleExenta.TextoSQL(DetalleExenta)
            TxtDetalleGravada.TextoSQL(DetalleGravada)

            '-- Tanto si es Nuevo Registro o luego de varias Lineas
            If EstadoDetalle = 2 Then ' Edicion

                ' Existe
                detVentas.Rows(Linea - 1)("Codigo") = TxtProducto.Text
                ' Linea holds the 1-based number of the line being edited, so Linea - 1 is its
                ' index in detVentas.Rows.
                detVentas.Rows(Linea - 1)("Descripcion") = TxtProductoDescripcion.Text
                detVentas.Rows(Linea - 1)("Cantidad") = TxtCantidad.Text

                ' When Tipoventaneta is nonzero, the edited row's gross price column is replaced
                ' by the computed net price. The new-line branch always stores the typed price.
                If Tipoventaneta = 0 Then
                    detVentas.Rows(Linea - 1)("precioventabruto") = TxtProductoPrecio.Text
                Else
                    detVentas.Rows(Linea - 1)("precioventabruto") = PrecioVentaNeto
                End If


                detVentas.Rows(Linea - 1)("precioventaneto") = PrecioVentaNeto
                detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
                detVentas.Rows(Linea - 1)("Exenta") = TxtDetalleExenta.Text
                detVentas.Rows(Linea - 1)("Gravada") = TxtDetalleGravada.Text
                detVentas.Rows(Linea - 1)("Iva") = Iva
                detVentas.Rows(Linea - 1)("PorIva") = PorIva
                detVentas.Rows(Linea - 1)("PorDesc") = ImpLocal1
                detVentas.Rows(Linea - 1)("Descuento") = Descuento
                'que trae de productos
                detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
                'que trae de productos
                detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda30.Text

                detVentas.Rows(Linea - 1)("Eliminado") = 0

                ' Commission, product code and currency are looked up in PRODUCTOS by barcode,
                ' using the typed product code and EmpCodigo.
                detVentas.Rows(Linea - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(Linea - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(Linea - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(Linea - 1)("FACTURAR") = "NO"

                ' Resetting Linea and EstadoDetalle makes the next call append a new line unless
                ' an edit is started again.
                Linea = 0
                EstadoDetalle = 0

            Else ' Nueva Linea

                Dim ultimo As Integer
                Dim NewRow As DataRow
                ' Lines are numbered from 1 in the order they are added; the next number is the
                ' current row count plus one.
                ultimo = detVentas.Rows.Count + 1

                NewRow = detVentas.NewRow
                NewRow("Lin") = ultimo
                ' Add appends at the end, so index ultimo - 1 addresses the row just added.
                detVentas.Rows.Add(NewRow)
                detVentas.Rows(ultimo - 1)("Codigo") = TxtProducto.Text
                detVentas.Rows(ultimo - 1)("Descripcion") = TxtProductoDescripcion.Text
                detVentas.Rows(ultimo - 1)("Cantidad") = TxtCantidad.Text
                detVentas.Rows(ultimo - 1)("precioventabruto") = TxtProductoPrecio.Text
                detVentas.Rows(ultimo - 1)("precioventaneto") = PrecioVentaNeto
                detVentas.Rows(ultimo - 1)("precioventalista") = precioventalista
                detVentas.Rows(ultimo - 1)("Exenta") = TxtDetalleExenta.Text
                detVentas.Rows(ultimo - 1)("Gravada") = TxtDetalleGravada.Text
                detVentas.Rows(ultimo - 1)("Iva") = Iva
                detVentas.Rows(ultimo - 1)("PorIva") = PorIva
                detVentas.Rows(ultimo - 1)("PorDesc") = ImpLocal1
                detVentas.Rows(ultimo - 1)("Descuento") = Descuento

                'que trae de productos
                detVentas.Rows(ultimo - 1)("UltimoCosto") = TxtMoneda18.Text
                'que trae de productos
                detVentas.Rows(ultimo - 1)("Costopromedio") = TxtMoneda30.Text

                detVentas.Rows(ultimo - 1)("Eliminado") = 0


                detVentas.Rows(ultimo - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(ultimo - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(ultimo - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(ultimo - 1)("FACTURAR") = "NO"

            End If

            ' Totals are recomputed after every insert or edit so they match the table.
            MakeTotales2022()

        End Sub

#End Region

#Region "Funciones10"

        ''' <summary>
        ''' Computes a line in which the price already includes tax. The IVA is taken out of the
        ''' discounted base by dividing by the coefficient, and the row gets both gross and net
        ''' columns for the exempt and taxable amounts.
        ''' </summary>
        Private Sub MakeDataSet2022BK()


            Dim Cantidad As Decimal
            Dim PrecioVentaBruto As Decimal 'Con IMP
            Dim DetalleExenta As Decimal
            Dim DetalleExentaNeta As Decimal
            Dim DetalleGravada As Decimal '      Gravada 'Bruta
            Dim DetalleGravadaNeta As Decimal
            Dim DetalleIva As Decimal
            Dim precioSinImp As Decimal
            Dim CostoPromedio As Decimal
            Dim Base As Decimal
            Dim BaseNeta As Decimal
            Dim DescUnitario As Decimal
            Dim Descuento As Decimal
            Dim PorIvaGravada As Decimal
            Dim CoefGravada As Decimal
            Dim PorIvaExenta As Decimal
            Dim CoefExenta As Decimal
            Dim PorIva As Decimal
            Dim CoefIva As Decimal
            Dim PorcDesc As Decimal
            Dim DescuentoLista As Decimal
            Dim DescuentoManual As Decimal


            Cantidad = CDec(TxtCantidad.Text)
            PrecioVentaBruto = CDec(TxtProductoPrecio.Text) 'Con IMP
            DetalleGravada = CDec(TxtDetalleGravada.Text)
            ' ultimocosto is a form-level field, so a change made to it below stays after this
            ' call returns.
            ultimocosto = CDec(TxtMoneda18.Text)
            CostoPromedio = CDec(TxtMoneda30.Text)
            PorIvaExenta = CDec(TxtMoneda19.Text)
            CoefExenta = CDec(TxtMoneda20.Text)
            DescuentoManual = CDec(TxtDescuento.Text)
            DescuentoLista = CDec(TxtMoneda21.Text)
            PorIvaGravada = CDec(TxtMoneda22.Text)
            CoefGravada = CDec(TxtMoneda23.Text)

            Select Case CALCIVA
                Case 1 ' Calcular iva es 1

                    ' A client for which this lookup returns 1 gets CoefIva and PorIva of 0, which
                    ' makes the line exempt below.
                    If sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, EmpCodigo, True) = 1 Then
                        CoefIva = 0
                        PorIva = 0
                    Else

                        ' Like MakeDataSet, this tests for exactly zero, so a negative taxable
                        ' amount takes the taxable rates.
                        If CDbl(TxtDetalleGravada.Text) = 0 Then
                            CoefIva = CoefExenta
                            PorIva = PorIvaExenta
                        Else
                            CoefIva = CoefGravada
                            PorIva = PorIvaGravada
                        End If

                    End If

                Case Else ' Cuando calcula iva es 2
                    CoefIva = CoefExenta
                    PorIva = PorIvaExenta
            End Select

            ' Same selection as in MakeDataSet: CALCDESC 1 uses the manual percent, and any other
            ' value uses the list percent.
            Select Case CALCDESC
                Case 1
                    PorcDesc = DescuentoManual
                Case Else
                    PorcDesc = DescuentoLista
            End Select

            Base = Cantidad * PrecioVentaBruto

            DescUnitario = (PrecioVentaBruto * PorcDesc) / 100

            ' The unit discount is kept to 5 decimals here. The total discount is that value times
            ' the quantity, and it is rounded only in the DecimalesSet2 pass further down.
            DescUnitario = sentfuncion.Ajuste(DescUnitario, 5)

            Descuento = DescUnitario * Cantidad


            ' Both variables start equal. precioSinImp may be divided by the coefficient below,
            ' while preciobrutociva keeps the discounted price including tax for the
            ' precioventanetoiva column.
            precioSinImp = sentfuncion.Ajuste(PrecioVentaBruto - DescUnitario, canDecimales)
            preciobrutociva = sentfuncion.Ajuste(PrecioVentaBruto - DescUnitario, canDecimales)

            ' NewPrecio is a TxtMoneda created in code and never placed on the form. It formats
            ' the value to canDecimales decimals, and its Text is what the row receives.
            Dim NewPrecio As New TxtMoneda.TxtMoneda
            NewPrecio.TxtMonedaDecimales = canDecimales
            NewPrecio.TextoSQL(preciobrutociva)

            BaseNeta = precioSinImp * Cantidad
            ' Any line with a zero coefficient, including every line of a client marked exempt,
            ' goes to the exempt branch. This keeps the divisions by CoefIva further down from
            ' dividing by zero.
            If CDbl(TxtDetalleGravada.Text) = 0 OrElse CoefIva = 0 Then
                DetalleExenta = Base
                DetalleExentaNeta = BaseNeta
                DetalleGravada = 0
                DetalleGravadaNeta = 0
                DetalleIva = 0
            Else
                DetalleExenta = 0
                DetalleGravada = Base

                DetalleGravadaNeta = sentfuncion.Ajuste(preciobrutociva * Cantidad, canDecimales)
                ' With a sale type of 1 the price loses its tax part. Example: price 121 and 10
                ' percent discount give 108.9, and with CoefIva 1.21 this becomes 90.
                If CDbl(TxtTipoventa.Text) = 1 Then
                    precioSinImp = precioSinImp / CoefIva

                    ' The second division of the price and the division of both costs happen only
                    ' when the first quotient is exactly 1 and Entrar_OpciondeMenu grants the user
                    ' the option set just before.
                    If precioSinImp = 1 Then

                        ModuloCodigo = "PRECIO DE VENTA"
                        If sentfuncion.Entrar_OpciondeMenu(UsuCodigo, Principal.ModuloCodigo, EmpCodigo, NumSistemas) Then
                            precioSinImp = sentfuncion.Ajuste(precioSinImp / CoefIva, 5)
                            ultimocosto = sentfuncion.Ajuste(ultimocosto / CoefIva, 5)
                            CostoPromedio = sentfuncion.Ajuste(CostoPromedio / CoefIva, 5)
                        End If

                    End If

                End If

                ' IVA is the part of the discounted base that is tax, taken from BaseNeta computed
                ' before any division by the coefficient. Example: quantity 2 at 108.9 gives
                ' 217.8, and 217.8 - 217.8 / 1.21 = 37.8.
                DetalleIva = BaseNeta - (BaseNeta / CoefIva)
            End If



            ' All stored amounts are rounded to DecimalesSet2. DetalleExentaNeta is not in this
            ' pass; it is formatted through NewNetaPrecio at canDecimales instead.
            Base = sentfuncion.Ajuste(Base, DecimalesSet2)
            DescUnitario = sentfuncion.Ajuste(DescUnitario, DecimalesSet2)
            Descuento = sentfuncion.Ajuste(Descuento, DecimalesSet2)
            precioSinImp = sentfuncion.Ajuste(precioSinImp, DecimalesSet2)
            DetalleExenta = sentfuncion.Ajuste(DetalleExenta, DecimalesSet2)
            DetalleGravada = sentfuncion.Ajuste(DetalleGravada, DecimalesSet2)
            DetalleGravadaNeta = sentfuncion.Ajuste(DetalleGravadaNeta, DecimalesSet2)
            DetalleIva = sentfuncion.Ajuste(DetalleIva, DecimalesSet2)
            BaseNeta = sentfuncion.Ajuste(BaseNeta, DecimalesSet2)

            ' These boxes may now hold costs divided by the coefficient, and the row copies its
            ' cost columns from them.
            TxtMoneda18.Text = ultimocosto
            TxtMoneda30.Text = CostoPromedio

            Dim NewGravadaNeta As New TxtMoneda.TxtMoneda
            NewGravadaNeta.TxtMonedaDecimales = canDecimales
            NewGravadaNeta.TextoSQL(DetalleGravadaNeta)

            Dim NewNetaPrecio As New TxtMoneda.TxtMoneda
            NewNetaPrecio.TxtMonedaDecimales = canDecimales
            NewNetaPrecio.TextoSQL(DetalleExentaNeta)


            ' The Exentabruta and GravadaBruta columns read these boxes' Text, so these calls must
            ' come before the row is written.
            TxtDetalleExenta.TextoSQL(DetalleExenta)
            TxtDetalleGravada.TextoSQL(DetalleGravada)

            '-- Tanto si es Nuevo Registro o luego de varias Lineas
            If EstadoDetalle = 2 Then ' Edicion

                ' Existe
                detVentas.Rows(Linea - 1)("Codigo") = TxtProducto.Text
                detVentas.Rows(Linea - 1)("Descripcion") = TxtProductoDescripcion.Text
                detVentas.Rows(Linea - 1)("precioventabruto") = TxtProductoPrecio.Text
                ' The tax-inclusive discounted price and the net taxable amount are stored as the
                ' formatted text of the helper controls, not as decimals.
                detVentas.Rows(Linea - 1)("precioventanetoiva") = NewPrecio.Text
                detVentas.Rows(Linea - 1)("GravadaNeta") = NewGravadaNeta.Text
                detVentas.Rows(Linea - 1)("GravadaBruta") = TxtDetalleGravada.Text

                detVentas.Rows(Linea - 1)("Cantidad") = TxtCantidad.Text
                detVentas.Rows(Linea - 1)("Descuento") = Descuento
                detVentas.Rows(Linea - 1)("precioventaneto") = precioSinImp
                detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
                detVentas.Rows(Linea - 1)("Exentabruta") = TxtDetalleExenta.Text
                detVentas.Rows(Linea - 1)("ExentaNeta") = NewNetaPrecio.Text
                detVentas.Rows(Linea - 1)("Iva") = DetalleIva
                detVentas.Rows(Linea - 1)("PorIva") = PorIva
                detVentas.Rows(Linea - 1)("CoefIva") = CoefIva
                detVentas.Rows(Linea - 1)("PorDesc") = PorcDesc

                detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
                detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda30.Text

                detVentas.Rows(Linea - 1)("Eliminado") = 0


                detVentas.Rows(Linea - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(Linea - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(Linea - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(Linea - 1)("FACTURAR") = "NO"

                ' ultimaLinea keeps the zero-based index of the row just edited, and it must be
                ' set before Linea is cleared.
                ultimaLinea = Linea - 1
                Linea = 0
                EstadoDetalle = 0

            Else ' Nueva Linea

                Dim ultimo As Integer
                Dim NewRow As DataRow
                ultimo = detVentas.Rows.Count + 1

                NewRow = detVentas.NewRow
                ' As in MakeDataSet, the new line's number is the row count plus one, and
                ' Rows(ultimo - 1) is the row just appended.
                NewRow("Lin") = ultimo
                detVentas.Rows.Add(NewRow)

                detVentas.Rows(ultimo - 1)("Codigo") = TxtProducto.Text
                detVentas.Rows(ultimo - 1)("Descripcion") = TxtProductoDescripcion.Text
                detVentas.Rows(ultimo - 1)("Cantidad") = TxtCantidad.Text

                detVentas.Rows(ultimo - 1)("precioventabruto") = TxtProductoPrecio.Text
                detVentas.Rows(ultimo - 1)("precioventanetoiva") = NewPrecio.Text
                detVentas.Rows(ultimo - 1)("GravadaNeta") = NewGravadaNeta.Text
                detVentas.Rows(ultimo - 1)("GravadaBruta") = TxtDetalleGravada.Text

                detVentas.Rows(ultimo - 1)("Descuento") = Descuento
                detVentas.Rows(ultimo - 1)("precioventaneto") = precioSinImp
                detVentas.Rows(ultimo - 1)("precioventalista") = precioventalista
                detVentas.Rows(ultimo - 1)("Exentabruta") = TxtDetalleExenta.Text
                detVentas.Rows(ultimo - 1)("ExentaNeta") = NewNetaPrecio.Text
                detVentas.Rows(ultimo - 1)("Iva") = DetalleIva
                detVentas.Rows(ultimo - 1)("PorIva") = PorIva
                detVentas.Rows(ultimo - 1)("CoefIva") = CoefIva
                detVentas.Rows(ultimo - 1)("PorDesc") = PorcDesc

                detVentas.Rows(ultimo - 1)("UltimoCosto") = TxtMoneda18.Text 'que trae de productos
                detVentas.Rows(ultimo - 1)("Costopromedio") = TxtMoneda30.Text 'que trae de productos

                detVentas.Rows(ultimo - 1)("Eliminado") = 0

                detVentas.Rows(ultimo - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(ultimo - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(ultimo - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                detVentas.Rows(ultimo - 1)("FACTURAR") = "NO"

                ' A new line sets ultimaLinea to 0 instead of to its own index.
                ultimaLinea = 0

            End If

            ' Totals are recomputed from the updated table after either branch.
            MakeTotales2022()

        End Sub

#End Region

    End Class

End Namespace
