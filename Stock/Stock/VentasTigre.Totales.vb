' Computes a sales voucher's totals from its detail lines, and handles entry of a product line
' when its barcode box validates. TextBox9_Validated checks the user, line limit, inventory date,
' offer and active state. It then binds the product's data, derives price, costs and stock
' availability, and fills the line amount. MakeTotales walks detVentas to fill the total boxes,
' and relies on creaTablaDescuento rebuilding TablaDescuento first so per-rate bases restart at
' zero. Both read shared form state such as detVentas, EstadoDetalle, canDecimales and TextBox11,
' which when 1 adds IVA to the line price and makes totals take IVA out of gravada instead of
' adding it.
Option Compare Text

Imports System.Data.SqlClient

Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sums the detail lines into exenta, gravada, IVA, discount and quantity, spreads the line
    ''' bases over the rates of TablaIva and TablaDescuento, and writes the results to the total
    ''' boxes; TablaIva is reloaded and TablaDescuento rebuilt on each call, so their IMPORTE sums
    ''' start again.
    ''' </summary>
    Private Sub MakeTotales()
        ' descuentogra and descuentoexe are form-level and only accumulate in the loop, so they
        ' are reset before it.
        descuentogra = 0
        descuentoexe = 0
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        dsDescuento = sentVentas.DsDescuento(EmpCodigo)
        ' Must run before the loop, which only adds to discount rows that already exist and never
        ' creates them.
        creaTablaDescuento()
        Dim exenta, gravada, totalgravadas, Iva, iva5, iva10, descuento, cantidad, montoDesc, montoDescgra As Decimal
        Dim I, indice As Integer
        Dim largo As Integer = detVentas.Rows.Count
        Dim largoIva, largodesc As Integer
        Dim dato As Decimal

        ' Rows are read at I - 1 because the loop counts from 1; an empty detVentas leaves every
        ' total at 0.
        For I = 1 To largo
            dato = detVentas.Rows(I - 1).Item("Exenta")
            exenta += dato

            dato = detVentas.Rows(I - 1).Item("Gravada")
            gravada = gravada + dato

            dato = detVentas.Rows(I - 1).Item("Iva")
            Iva += dato

            ' A line's discount counts as gravada discount when the line carries IVA, otherwise as
            ' exenta discount.
            If detVentas.Rows(I - 1).Item("Iva") > 0 Then
                descuentogra += detVentas.Rows(I - 1).Item("Descuento")
            Else
                descuentoexe += detVentas.Rows(I - 1).Item("Descuento")
            End If

            dato = detVentas.Rows(I - 1).Item("Descuento")
            descuento += dato

            dato = detVentas.Rows(I - 1).Item("cantidad")
            cantidad += dato

            dato = 0
            largoIva = TablaIva.Rows.Count
            indice = 1
            ' Adds the line's Gravada to the IMPORTE of every TablaIva row whose PORCENTAJEIVA
            ' equals the line's Poriva; a line whose rate is missing from the table adds to none.
            While indice <= largoIva
                If detVentas.Rows(I - 1).Item("Poriva") = TablaIva.Rows(indice - 1).Item("PORCENTAJEIVA") Then
                    dato = TablaIva.Rows(indice - 1).Item("IMPORTE")
                    TablaIva.Rows(indice - 1).Item("IMPORTE") = dato + detVentas.Rows(I - 1).Item("Gravada")
                End If
                indice = indice + 1
            End While

            dato = 0
            largodesc = TablaDescuento.Rows.Count
            indice = 1

            While indice <= largodesc
                ' The base per discount rate takes Gravada plus Exenta, e.g. a line with 1000
                ' exenta and 4000 gravada at PorDesc 5 adds 5000 to the rate-5 row; IMPORTE is a
                ' String column, so the running sum round-trips through text.
                If detVentas.Rows(I - 1).Item("PorDesc") = TablaDescuento.Rows(indice - 1).Item("PORCENTAJEDESCUENTO") Then
                    dato = TablaDescuento.Rows(indice - 1).Item("IMPORTE")
                    TablaDescuento.Rows(indice - 1).Item("IMPORTE") = dato + detVentas.Rows(I - 1).Item("Gravada") + detVentas.Rows(I - 1).Item("Exenta")
                End If
                indice = indice + 1
            End While
        Next

        dato = exenta + gravada
        TxtMoneda9.Text = dato
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = exenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        TxtMoneda8.Text = gravada
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)

        TxtMoneda26.Text = cantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        Dim total As Decimal = 0
        largodesc = TablaDescuento.Rows.Count
        indice = 1

        ' Total discount is the sum over rates of round(base * rate / 100, canDecimales), e.g.
        ' 5000 at 5 gives 250 and 1200 at 10 gives 120, total 370; rows with rate or base 0 add
        ' nothing, and this value replaces the per-line discount summed in the loop.
        While indice <= largodesc
            If TablaDescuento.Rows(indice - 1).Item("PORCENTAJEDESCUENTO") > 0 Then
                montoDesc = TablaDescuento.Rows(indice - 1).Item("PORCENTAJEDESCUENTO")
                montoDescgra = TablaDescuento.Rows(indice - 1).Item("IMPORTE")

                If montoDescgra > 0 Then
                    total = total + System.Math.Round(((montoDescgra * montoDesc) / 100), canDecimales)
                End If
            End If
            indice = indice + 1
        End While
        descuento = total

        descuento = System.Math.Round(descuento, canDecimales)
        TxtMoneda10.Text = descuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        ' When TextBox11 is 0 the adjusted IVA is shown and later added to the total; any other
        ' value shows 0 and leaves iva5 at 0, so the total adds no IVA.
        If TextBox11.Text = 0 Then
            Iva = sentFuncion.Ajuste(Iva, canDecimales)
            TxtMoneda11.Text = Iva
            iva5 = Iva
        Else
            TxtMoneda11.Text = 0
            iva5 = 0
        End If
        TxtMoneda11.Text = iva5
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        ' The Tag takes the IVA summed from the lines at their own rates; the visible text keeps
        ' iva5.
        Iva = sentFuncion.Ajuste(Iva, canDecimales)
        ' Turns number text with "." thousands and "," decimals into plain text for the Tag, e.g.
        ' "1.234,50" becomes "1234.50".
        Dim txtiva As String = Iva
        txtiva = txtiva.Replace(".", "")
        txtiva = txtiva.Replace(",", ".")
        TxtMoneda11.Tag = txtiva

        Dim totalg10 As Decimal
        ' When TextBox11 is 1 the line prices had IVA added, so the gravada Tag takes it out, e.g.
        ' 11000 gravada with 1000 IVA gives 10000.
        If TextBox11.Text = 1 Then
            totalg10 = gravada - Iva
        Else
            totalg10 = gravada
        End If

        totalg10 = sentFuncion.Ajuste(totalg10, canDecimales)
        Dim txtg10 As String = totalg10
        txtg10 = txtg10.Replace(".", "")
        txtg10 = txtg10.Replace(",", ".")
        TxtMoneda8.Tag = txtg10

        ' E.g. 1000 exenta + 5000 gravada + 500 iva5 - 370 discount gives 6130.
        dato = (exenta + gravada) + iva5 - descuento
        TxtMoneda12.Text = dato
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub

    ''' <summary>
    ''' Replaces TablaDescuento with a table listing each distinct PorDesc of detVentas once, in
    ''' order of first appearance, with Lin numbered from 1 and IMPORTE 0; MakeTotales reaches the
    ''' Importe column as "IMPORTE" because DataTable column lookup ignores case.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim Cn As New DataColumn("Lin")
        Cn.DataType = System.Type.GetType("System.Int64")
        Dim Cs As New DataColumn("PORCENTAJEDESCUENTO")
        Cs.DataType = System.Type.GetType("System.String")
        Dim Cs2 As New DataColumn("Importe")
        Cs2.DataType = System.Type.GetType("System.String")

        TablaDescuento.Columns.Add(Cn)
        TablaDescuento.Columns.Add(Cs)
        TablaDescuento.Columns.Add(Cs2)

        Dim largotabla, i, largotabla2, k As Integer
        Dim vali As Boolean = False
        Dim fila As DataRow

        largotabla = detVentas.Rows.Count
        i = 1
        While i <= largotabla
            vali = False

            ' Every existing row is scanned without stopping; vali only records whether the rate
            ' is already listed, so PorDesc 5, 0, 5 yields two rows, Lin 1 for 5 and Lin 2 for 0.
            If TablaDescuento.Rows.Count > 0 Then
                largotabla2 = TablaDescuento.Rows.Count
                k = 1
                While k <= largotabla2
                    If (detVentas.Rows(i - 1).Item("PorDesc")) = (TablaDescuento.Rows(k - 1).Item("PORCENTAJEDESCUENTO")) Then
                        vali = True
                    End If
                    k = k + 1
                End While
            End If

            If vali = False Then
                ' The new row is appended last, so index numFila - 1 addresses it when its values
                ' are set after Add.
                Dim numFila As Integer = (TablaDescuento.Rows.Count + 1)
                fila = Me.TablaDescuento.NewRow()
                fila("Lin") = numFila
                Me.TablaDescuento.Rows.Add(fila)
                TablaDescuento.Rows(numFila - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(numFila - 1).Item("IMPORTE") = 0
            End If

            i = i + 1
        End While

    End Sub


    ''' <summary>
    ''' Looks up the product by barcode and runs a chain of checks, most of which clear the entry
    ''' and return, before binding its data and deriving price, cost, line amount and stock;
    ''' EstadoDetalle 0 marks a new line, and only then do the 20-line limit, duplicate check,
    ''' default quantity of 1 and existence check apply.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' A payment condition is required before any detail line is loaded.
        If TextBox20.Text.Trim.Length = 0 Then
            Mensaje("Debe ingresar la Condición de Pago antes de cargar el detalle de la venta")
            TextBox20.Focus()
            limpiarDetalle()
            Exit Sub
        End If

        If TextBox9.Text <> "" Then
            ' prod is 0 when no product has this barcode; that case only clears the line in the
            ' final Else branch.
            Dim prod As Long = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            If prod <> 0 Then

                Dim rub1 As Long = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "13", EmpCodigo, True)
                Dim rub2 As Long = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "USUARIO1", EmpCodigo, True)
                Dim rub3 As Long = sentFuncion.Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODPRODUCTO", prod, EmpCodigo, True)
                ' Products in the rubro whose NUMRUBRO is "13" may be sold only by the user whose
                ' DESUSUARIO is "USUARIO1"; any other UsuCodigo is refused.
                If rub1 = rub3 Then
                    If UsuCodigo <> rub2 Then
                        Mensaje("No puede vender este producto con su Usuario.")
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

                ' Once a product is entered TextBox6 is locked; its Tag is the currency code used
                ' below for codmoneda and for cost conversion.
                TextBox6.ReadOnly = True
                ' The limit applies only to new lines, so an existing line can still be edited
                ' when the voucher already has 20.
                If detVentas.Rows.Count = 20 And EstadoDetalle = 0 Then
                    MsgBox("Ha llegado al lìmite de lineas: " + vbCrLf + "** 20 líneas de detalle" + vbCrLf + "grabe este comprobante.!!!", vbCritical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                Else
                    Dim i As Integer
                    If EstadoDetalle = 0 Then
                        Dim dato As Decimal
                        dato = 1
                        TxtMoneda3.Text = dato
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                    For i = 1 To detVentas.Rows.Count
                        ' Only new lines are checked, so editing a line with the same code passes.
                        If detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
                            Mensaje("Este producto ya fue ingresado")
                            TextBox9.Text = ""
                            TextBox10.Text = ""
                            TxtMoneda3.Text = ""
                            TxtMoneda4.Text = ""
                            TxtMoneda5.Text = ""
                            TxtMoneda6.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Next

                    Dim ds, dsig As DataSet
                    ds = New DataSet
                    dsig = New DataSet

                    TextBox9.Tag = prod
                    ultimoinventario = ""
                    ' The voucher date in TextBox5 may not precede the last inventory date
                    ' returned for this product and TextBox17.Tag; an empty result skips the
                    ' check.
                    ultimoinventario = sentFuncion.fechaUltimoInventario(TextBox9.Tag, TextBox17.Tag)
                    If ultimoinventario <> "" Then
                        If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                            Mensaje("Fecha de comprobante menor a fecha de ultimo inventario...!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If

                    ds.Dispose()
                    ds.Clear()
                    ds = sentVentas.Productos_Datos(prod, EmpCodigo, SucCodigo, tipocliente, TextBox6.Tag)
                    ' Old bindings are cleared before binding to the new DataSet, since adding a
                    ' second binding to the same control property throws; the bound controls show
                    ' the first row of "Table".
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()

                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()
                    TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", ds, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEDESCUENTO"))
                    TextBox19.DataBindings.Add(New Binding("Text", ds, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", ds, "Table.PRODUCTOACTIVO"))
                    TxtMoneda30.DataBindings.Add(New Binding("Text", ds, "Table.COSTOPP"))

                    'buscar si se debe buscar existencia 
                    actualizaStockTxt.Text = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo, True)

                    ' A product whose state text is "OFE" is refused when porcen is above 0.
                    If TextBox19.Text.Trim = "OFE" Then
                        If porcen > 0 Then
                            Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If


                    ' A PRODUCTOACTIVO of 0 rejects the product.
                    If TextBox19.Tag = 0 Then
                        Mensaje("Este producto ya está INACTIVO...")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    DecimalCotizacionProducto()

                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)

                    ' For a client marked exempt both IVA fields are zeroed, so the line amount
                    ' later goes to the exenta box.
                    If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                        TxtMoneda19.Text = 0
                        TxtMoneda20.Text = 0
                    End If

                    Dim cant, ultimoPrecio As Decimal
                    Dim ivaporc As Decimal

                    ' A new line starts with price 0 before SugerirPrecio runs.
                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        ultimoPrecio = TxtMoneda4.Text
                    End If

                    SugerirPrecio(prod)

                    codmoneda = TextBox6.Tag
                    CotizacionMonedaProducto()

                    ' The list price gets IVA added, with the rate from TxtMoneda19 when CALCIVA
                    ' is 0, else TxtMoneda22, and 0 for an exempt client, e.g. 10000 at 10 gives
                    ' 11000 before Ajuste; ivaporc is set only here, so otherwise it stays 0.
                    If TextBox11.Text = 1 Then
                        Dim preciolista, iva, preciosiniva As Decimal
                        preciolista = precioventalista

                        If CALCIVA = 0 Then
                            iva = TxtMoneda19.Text
                            ivaporc = TxtMoneda19.Text
                        Else
                            iva = TxtMoneda22.Text
                            ivaporc = TxtMoneda22.Text
                        End If

                        If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                            iva = 0
                        End If

                        preciosiniva = CDec(preciolista) + ((CDec(preciolista) * CDec(iva)) / 100)
                        preciosiniva = sentFuncion.Ajuste(preciosiniva, canDecimales)

                        TxtMoneda4.TextoSQL(CStr(preciosiniva))
                    End If

                    ' precioventalista takes the displayed price, which the ModificaPrecio check
                    ' below compares against.
                    precioventalista = TxtMoneda4.Text
                    ultimocosto = TxtMoneda18.Text
                    ' When the product's CODMONEDA (TextBox10.Tag) differs from TextBox6.Tag, the
                    ' cost is converted as cost * TxtMoneda15 / TxtMoneda1, e.g. 2 * 7000 / 1 =
                    ' 14000.
                    If TextBox10.Tag <> TextBox6.Tag Then
                        ultimocosto = sentFuncion.Ajuste(((ultimocosto * TxtMoneda15.Text) / TxtMoneda1.Text), canDecimales)
                    End If

                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                    costopro = TxtMoneda30.Text
                    If TextBox10.Tag <> TextBox6.Tag Then
                        costopro = sentFuncion.Ajuste(((costopro * TxtMoneda15.Text) / TxtMoneda1.Text), canDecimales)
                    End If

                    ' ultimocostociva adds ivaporc percent to costopro, e.g. 14000 at 10 gives
                    ' 15400; with ivaporc 0 it equals costopro.
                    ultimocostociva = costopro + ((CDec(costopro) * ivaporc) / 100)
                    ultimocostociva = sentFuncion.Ajuste(ultimocostociva, canDecimales)
                    TxtMoneda30.Text = costopro
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)

                    dr = sentVentas.Producto_Sucursal(TextBox9.Tag, TextBox17.Tag)
                    Dim CantPro As Decimal
                    CantPro = CDec(TxtMoneda3.Text)
                    Dim pro_cant As Decimal
                    ' Stock is checked only when ACTUALIZARSTOCK is "1", and only while
                    ' StockNegativo is 0; zero stock, or a quantity above the branch stock, clears
                    ' the line.
                    If actualizaStockTxt.Text = "1" Then
                        While dr.Read()
                            pro_cant = dr("cantidad")
                            If ((pro_cant = 0) And (StockNegativo = 0)) Then
                                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            Else
                                If TxtMoneda3.Text > pro_cant And StockNegativo = 0 Then
                                    Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                    limpiarDetalle()
                                    TextBox9.Focus()
                                End If
                            End If
                        End While
                    End If
                    ' The reader is closed whether or not the stock check ran.
                    dr.Close()

                    If cmdGrabar.Enabled = True Then
                        If TxtMoneda3.Text <> "" Then
                            Dim cantidad As Decimal
                            Dim preciolista As Decimal
                            Dim porciva As Decimal
                            Dim importe As Decimal
                            cantidad = TxtMoneda3.Text
                            preciolista = TxtMoneda4.Text
                            ' With ModificaPrecio 2 a price below precioventalista is reset to it
                            ' and focus returns to the price box.
                            If ModificaPrecio = 2 Then
                                If preciolista < precioventalista Then
                                    Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    TxtMoneda4.Focus()
                                End If
                            End If

                            ' The line amount, rounded to no decimals, goes to TxtMoneda5 when the
                            ' IVA rate is 0 and to TxtMoneda6 otherwise, with the other set to 0;
                            ' e.g. 3 × 1250.40 = 3751.2 becomes 3751.
                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(System.Math.Round(CDec(cantidad * preciolista), 0).ToString)
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(System.Math.Round(CDec(cantidad * preciolista), 0).ToString)
                            End If

                            cotizacionMP = TxtMoneda1.Text
                            ' A price whose product with TxtMoneda1 is 100 or less counts as no
                            ' price, e.g. 0.5 × 150 = 75 is rejected.
                            If preciolista * cotizacionMP <= 100 Then
                                Mensaje("Este producto no tiene precio...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                    End If
                    ' verexistencias runs only for new lines of stock-tracked products with a
                    ' found product code.
                    If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                        If actualizaStockTxt.Text = "1" Then
                            verexistencias(TextBox9.Tag)
                        End If
                    End If
                End If
            Else
                ' An unknown barcode clears the line fields.
                limpiarDetalle()
                Exit Sub
            End If
        Else
            ' An empty barcode also clears the line fields.
            limpiarDetalle()
        End If
    End Sub

End Class
End Namespace
