' Handles the totals, discount grouping and product-entry steps of the sales quote form, working
' on the shared detPresupuestoVentas detail table. A barcode typed in TextBox9 is checked against
' the database, and its price, cost and stock are loaded into the detail entry fields. The line
' amount is then filed as exempt or taxed according to the product's IVA percentage. MakeTotales
' reads every detail row and rebuilds the footer boxes, and editing the discount box reruns it.
' The shared flags EstadoDetalle, ModificaPrecio, StockNegativo and TextBox11 decide which checks
' and price adjustments apply.
Imports Funcion.sentFuncion
Imports System.Data.SqlClient
Imports MetroFramework
Imports vbWindowsUI
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Stock.BD
Imports Stock.FE
Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm


    ''' <summary>
    ''' Rebuilds every footer total from scratch by walking all rows of detPresupuestoVentas, so it
    ''' can be called again after any change without double counting. It also resets the form-level
    ''' descuentogra and descuentoexe accumulators.
    ''' </summary>
    Private Sub MakeTotales()

        Dim cantlinea As Integer
        Dim TOTALEXENTA, totaliva10, totaliva5, totaltotal, TOTALGRAVADAS, totalexenta10, totalexenta5, totaldescuento, total1 As Decimal
        Dim exentalinea, gravadalinea, ivalinea, totallinea, totaldescuentolinea As Decimal

        ' The two form-level discount sums must be zeroed here because the loop only adds to them;
        ' without this they would grow on every call.
        descuentogra = 0
        descuentoexe = 0
        TOTALEXENTA = 0
        TOTALGRAVADAS = 0
        totaliva10 = 0
        totaliva5 = 0
        total1 = 0
        totaltotal = 0
        totalexenta10 = 0
        totalexenta5 = 0
        totaldescuento = 0
        totaldescuentolinea = 0

        ' Rows are read by zero-based index i - 1 while the counter runs from 1, so an empty table
        ' skips the loop and every total stays 0.
        cantlinea = detPresupuestoVentas.Rows.Count
        For i As Integer = 1 To cantlinea
            exentalinea = detPresupuestoVentas.Rows.Item(i - 1)("Exenta")
            TOTALEXENTA = TOTALEXENTA + exentalinea
            gravadalinea = detPresupuestoVentas.Rows.Item(i - 1)("Gravada")
            TOTALGRAVADAS = TOTALGRAVADAS + gravadalinea
            ivalinea = detPresupuestoVentas.Rows.Item(i - 1)("Iva")
            ' All row IVA goes into totaliva10; totaliva5 is set only later from it, not summed
            ' per row.
            totaliva10 = totaliva10 + ivalinea
            ' Discounts are split by whether the row carries IVA (taxed) or not (exempt). Rows
            ' whose Descuentolinea is exactly 100 are left out of both sums.
            If detPresupuestoVentas.Rows.Item(i - 1)("Iva") > 0 And detPresupuestoVentas.Rows.Item(i - 1)("Descuentolinea") <> 100 Then
                descuentogra = descuentogra + detPresupuestoVentas.Rows.Item(i - 1).Item("Descuento")
            End If
            If detPresupuestoVentas.Rows.Item(i - 1)("Iva") = 0 And detPresupuestoVentas.Rows.Item(i - 1)("Descuentolinea") <> 100 Then
                descuentoexe = descuentoexe + detPresupuestoVentas.Rows.Item(i - 1).Item("Descuento")
            End If
            ' The overall discount uses the same Descuentolinea <> 100 filter, so totaldescuento
            ' equals descuentogra plus descuentoexe except when Iva is negative.
            If detPresupuestoVentas.Rows.Item(i - 1)("descuentolinea") <> 100 Then
                totaldescuentolinea = detPresupuestoVentas.Rows.Item(i - 1)("Descuento")
                totaldescuento = totaldescuento + totaldescuentolinea
            End If
            ' totaltotal sums the cantidad column, so TxtMoneda26 shows the number of units, not
            ' money.
            totallinea = detPresupuestoVentas.Rows.Item(i - 1)("cantidad")
            totaltotal = totaltotal + totallinea
            totallinea = 0
        Next
        TxtMoneda7.Text = TOTALEXENTA
        TxtMoneda8.Text = TOTALGRAVADAS
        TxtMoneda26.Text = totaltotal
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        total1 = 0

        ' The discount is rounded to 2 decimals before it is shown and before it is used in the
        ' subtotal and taxed base below.
        totaldescuento = Math.Round(totaldescuento, 2)
        TxtMoneda10.Text = totaldescuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        totallinea = 0


        ' Subtotal adds the discount back onto exempt plus taxed amounts; e.g. exempt 200, taxed
        ' 1100, discount 50 gives 1350.
        totallinea = TOTALEXENTA + TOTALGRAVADAS + totaldescuento
        TxtMoneda9.Text = CStr(totallinea)

        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        ' When TextBox11 is 0 the IVA is shown and later added to the grand total. Otherwise
        ' prices already had IVA added at entry (see TextBox9_Validated), so IVA is shown as 0 and
        ' not added again.
        If TextBox11.Text = 0 Then
            totaliva10 = sentFuncion.Ajuste(totaliva10, 2)
            TxtMoneda11.Text = totaliva10
            totaliva5 = totaliva10
        Else
            TxtMoneda11.Text = 0
            totaliva5 = 0
        End If
        ' TxtMoneda11 is overwritten with totaliva5, which by now is either the adjusted IVA or 0,
        ' so the assignments inside the If only matter through totaliva5.
        TxtMoneda11.Text = totaliva5
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        ' The Tag keeps the IVA as a dot-decimal string: under a comma-decimal culture "1234,5"
        ' becomes "1234.5". Any dots are removed before commas are changed to dots.
        Dim s As String = totaliva10
        s = s.Replace(".", "")
        s = s.Replace(",", ".")
        Me.TxtMoneda11.Tag = s
        Dim ss, ss2 As String
        Dim ss1 As Decimal
        ' The taxed base in the Tag is taxed total minus IVA plus discount, rounded to whole
        ' units; e.g. 1100 - 100 + 0 = 1000.
        ss1 = CDec(TxtMoneda8.Text) - totaliva10 + totaldescuento
        ss = CStr(ss1)
        TxtMoneda8.Tag = Math.Round(CDec(ss), 0)
        ' The exempt total's Tag is the same value rounded to 0 decimals, with no IVA or discount
        ' adjustment.
        ss1 = CDec(TxtMoneda7.Text)
        ss2 = CStr(ss1)
        TxtMoneda7.Tag = Math.Round(CDec(ss2), 0)
        ' Grand total is exempt plus taxed plus totaliva5, so IVA only adds here when TextBox11
        ' was 0. E.g. 200 + 1100 + 100 = 1400, or 1300 when the IVA was zeroed.
        totallinea = TOTALEXENTA + TOTALGRAVADAS + totaliva5
        TxtMoneda12.Text = totallinea
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

    End Sub


    ''' <summary>
    ''' Builds TablaDescuento with one row per distinct PorDesc value found in the detail table.
    ''' Rows are numbered 1, 2, 3… in Lin in order of first appearance, each with Importe 0. An
    ''' empty detail gives an empty table, and the table is recreated on every call.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim LINEA As New DataColumn("Lin", GetType(Long))
        Dim PORCENTAJEDESCUENTO As New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim IMPORTE As New DataColumn("Importe", GetType(String))


        TablaDescuento.Columns.Add(LINEA)
        TablaDescuento.Columns.Add(PORCENTAJEDESCUENTO)
        TablaDescuento.Columns.Add(IMPORTE)
        Dim encontrado As Boolean = False
        Dim fila, k, x As Integer

        Dim c As Integer = detPresupuestoVentas.Rows.Count
        For fila = 1 To c
            Dim R As DataRow
            encontrado = False
            ' Linear search over the rows collected so far. It does not stop at the first match,
            ' but the result only depends on whether any match occurred.
            If TablaDescuento.Rows.Count > 0 Then
                x = TablaDescuento.Rows.Count
                For k = 1 To x
                    If detPresupuestoVentas.Rows.Item(fila - 1)("PorDesc") = TablaDescuento.Rows.Item(k - 1)("PORCENTAJEDESCUENTO") Then
                        encontrado = True
                    End If
                Next
            End If
            If encontrado = False Then
                ' The new row's number is also used as its index (LINEA2 - 1), which holds because
                ' rows are only ever appended here.
                Dim LINEA2 As Integer = TablaDescuento.Rows.Count + 1
                R = TablaDescuento.NewRow
                R("Lin") = LINEA2
                TablaDescuento.Rows.Add(R)
                TablaDescuento.Rows.Item(LINEA2 - 1)("PORCENTAJEDESCUENTO") = detPresupuestoVentas.Rows.Item(fila - 1)("PorDesc")
                TablaDescuento.Rows.Item(LINEA2 - 1)("IMPORTE") = 0
            End If
        Next
    End Sub


    ''' <summary>
    ''' Runs when the barcode box loses focus, and only while saving is enabled and TextBox4,
    ''' TextBox5 and TextBox7 are filled. It validates the product and loads its data into the
    ''' detail entry fields. Every rejection clears the barcode or the detail and returns focus to
    ''' TextBox9.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If cmdGrabar.Enabled = True And TextBox4.Text <> "" And TextBox5.Text <> "" And TextBox7.Text <> "" Then
            ' An exchange rate is required first, because the cost conversion and the
            ' minimum-price check below divide or multiply by TxtMoneda1.
            If TextBox6.Text = "" And TxtMoneda1.Text = "" And TxtMoneda2.Text = "" Then
                Mensaje("Ingrese una cotización por favor")
                TextBox6.Focus()
                Exit Sub
            End If
            If TextBox9.Text <> "" Then
                ' Looks up the product code by barcode for the current company; 0 means not found
                ' and goes to the Else branch at the end.
                Dim existe_Producto2 As Long = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo))
                If existe_Producto2 <> 0 Then
                    ' After the first valid product the currency box is locked, so all lines share
                    ' one currency.
                    TextBox6.ReadOnly = True
                    ' The 17-line cap applies only to new lines (EstadoDetalle = 0); editing an
                    ' existing line at the limit is still allowed.
                    If detPresupuestoVentas.Rows.Count = 17 And EstadoDetalle = 0 Then
                        MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "** 17 líneas de detalle " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    If EstadoDetalle = 0 Then
                        Dim cantidad As Decimal = "1"
                        TxtMoneda3.Text = cantidad
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                    ' Repeating a code already in the detail needs confirmation through
                    ' bonificacion. "NO" or a blank answer cancels the entry. Any other answer
                    ' sets the line discount percentage TxtMoneda29 to 100, which makes
                    ' txtmoneda4_Validated compute a line amount of 0.
                    For i As Integer = 1 To detPresupuestoVentas.Rows.Count
                        If detPresupuestoVentas.Rows.Item(i - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
                            bonificacion()
                            If sino = "NO" Or sino = "" Then

                                TextBox9.Text = ""
                                TextBox10.Text = ""
                                TxtMoneda3.Text = ""
                                TxtMoneda4.Text = ""
                                TxtMoneda5.Text = ""
                                TxtMoneda6.Text = ""
                                TextBox9.Focus()
                                Exit Sub

                            Else
                                TxtMoneda29.Text = 100

                                Exit For
                            End If
                        End If
                    Next i

                    Dim dataset1 As New DataSet
                    Dim dataset2 As New DataSet
                    TextBox9.Tag = existe_Producto2
                    dataset1.Dispose()
                    dataset1.Clear()
                    ' Product data is fetched for the company, branch, client type and the quote
                    ' currency held in TextBox6.Tag, together with the price-list name and number.
                    dataset1 = sentPresupuestoVenta.Productos_Datos(existe_Producto2, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, TextBox6.Tag)
                    TextBox21.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, Principal.EmpCodigo)
                    TextBox21.Tag = listaprecio
                    NUMPRECIOLISTA = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, Principal.EmpCodigo)
                    ' Old bindings are cleared before new ones are added; adding a second binding
                    ' to the same property would throw.
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()
                    estadotxt.DataBindings.Clear()
                    TextBox10.DataBindings.Add(New Binding("Text", dataset1, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", dataset1, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New Binding("Text", dataset1, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New Binding("Text", dataset1, "Table.COSTOPP"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", dataset1, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", dataset1, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", dataset1, "Table.PORCENTAJEDESCUENTO"))
                    TextBox19.DataBindings.Add(New Binding("Text", dataset1, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", dataset1, "Table.PRODUCTOACTIVO"))

                    ' Products whose state is "OFE" cannot be entered while the form-level porcen
                    ' is above 0.
                    If TextBox19.Text.Trim = "OFE" Then
                        If porcen > 0 Then
                            Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                    ' A PRODUCTOACTIVO value of 0 rejects the product as inactive.
                    If TextBox19.Tag = 0 Then
                        Mensaje("Este producto ya está INACTIVO...")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    DecimalCotizacionProducto()
                    TxtMoneda19.Text = TxtMoneda19.Text
                    TxtMoneda20.Text = TxtMoneda20.Text
                    TxtMoneda21.Text = TxtMoneda21.Text
                    TxtMoneda28.Text = TxtMoneda28.Text
                    Dim cant, cantidadlinea As Decimal
                    ' New lines start with price 0 and get a suggested list price. Edited lines
                    ' keep the price already in TxtMoneda4.
                    If EstadoDetalle = 0 Then

                        TxtMoneda4.Text = 0
                    Else

                        cantidadlinea = TxtMoneda4.Text
                    End If
                    If EstadoDetalle = 0 Then
                        SugerirPrecio(existe_Producto2, listaprecio)

                    End If
                    precioventalista = TxtMoneda4.Text
                    codmoneda = TextBox6.Tag
                    CotizacionMonedaProducto()

                    If EstadoDetalle = 0 Then
                        ' With TextBox11 = 1 the IVA is added into the unit price. The rate comes
                        ' from the product (TxtMoneda19) when Principal.CALCIVA is 0, otherwise
                        ' from TxtMoneda22; e.g. 100 at 10% becomes 110 before rounding to
                        ' canDecimales.
                        If TextBox11.Text = 1 Then
                            Dim suma3 As Decimal = precioventalista + (precioventalista * If(Principal.CALCIVA = 0, CDec(TxtMoneda19.Text), CDec(TxtMoneda22.Text)) / 100)
                            suma3 = sentFuncion.Ajuste(suma3, canDecimales)
                            TxtMoneda4.Text = suma3
                            TxtMoneda4.TextoSQL(suma3)
                        End If
                        ' precioventalista keeps the final suggested price, which is the floor
                        ' later enforced when ModificaPrecio = 2.
                        precioventalista = TxtMoneda4.Text
                    End If
                    ultimocosto = TxtMoneda18.Text
                    ' When the product currency differs from the quote currency, the last cost is
                    ' converted as cost × TxtMoneda15 / TxtMoneda1; e.g. 10 × 6 / 3 = 20, rounded
                    ' to canDecimales.
                    If TextBox10.Tag <> TextBox6.Tag Then

                        ultimocosto = sentFuncion.Ajuste((Convert.ToDouble(ultimocosto) * TxtMoneda15.Text / TxtMoneda1.Text), canDecimales)

                    End If
                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    costopro = TxtMoneda28.Text
                    ' costoproorigen keeps the average cost before conversion; costopro gets the
                    ' converted value rounded to 2 decimals.
                    costoproorigen = TxtMoneda28.Text
                    If TextBox10.Tag <> TextBox6.Tag Then
                        costopro = sentFuncion.Ajuste((Convert.ToDouble(costopro) * TxtMoneda15.Text / TxtMoneda1.Text), 2)

                    End If
                    TxtMoneda28.Text = costopro
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)

                    Dim existencia, cantidad3 As Decimal
                    ' Reads branch stock for the product. With StockNegativo = 0, zero stock or a
                    ' quantity above stock rejects the line. Any other StockNegativo value skips
                    ' both checks.
                    dr = sentPresupuestoVenta.Producto_Sucursal(TextBox9.Tag, Principal.SucCodigo)
                    cantidad3 = TxtMoneda3.Text
                    While dr.Read()
                        existencia = CDec(dr.Item("cantidad"))
                        If existencia = 0 And StockNegativo = 0 Then
                            Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            limpiarDetalle()
                            TextBox9.Focus()
                        Else
                            If TxtMoneda3.Text > existencia And StockNegativo = 0 Then
                                Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                    End While
                    dr.Close()
                    ' The line amount goes to the exempt box (TxtMoneda5) when the product's IVA
                    ' percentage is 0, otherwise to the taxed box (TxtMoneda6). The other box is
                    ' set to 0.
                    If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then

                        Dim CantidadCancelada As Decimal = TxtMoneda3.Text
                        Dim precio As Decimal = TxtMoneda4.Text

                        If ModificaPrecio = 2 Then
                            If precio < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(CantidadCancelada * precio)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(CantidadCancelada * precio)
                        End If
                        cotizacionMP = TxtMoneda1.Text
                        ' A price that, multiplied by the exchange rate, is 195 or less is treated
                        ' as having no price and the detail is cleared.
                        If precio * cotizacionMP <= 195 Then
                            Mensaje("Este producto no tiene precio...Verifique!!!")
                            limpiarDetalle()
                            TextBox9.Focus()
                        End If
                    End If
                    ' Existing stock is shown only for new lines of a found product.
                    If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                        verexistencias(TextBox9.Tag)
                    End If
                Else

                    limpiarDetalle()
                    Mensaje("El codigo de producto no existe")
                    TextBox9.Focus()
                End If

            Else
                ' An empty barcode simply clears the detail fields.
                limpiarDetalle()


            End If
        End If

    End Sub
    ''' <summary>
    ''' Asks in a modal yes/no dialog whether a repeated product should be entered as a bonus. The
    ''' trimmed, upper-cased answer is stored in the form field sino, which the caller reads after
    ''' the dialog closes.
    ''' </summary>
    Private Sub bonificacion()
        Dim frm = New frmMensajeSiNo()
        frm.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        frm.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Recomputes the line amount after the price is edited, only while saving is enabled and the
    ''' save button reads "&amp;Grabar" or "&amp;GrabarMod.". Empty quantity, discount and price
    ''' boxes are set to 0 first so the Decimal conversions below do not fail.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda29.Text.Length = 0 Then
                    TxtMoneda29.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                Dim CantidadCancelada As Decimal = TxtMoneda3.Text
                Dim precio As Decimal = TxtMoneda4.Text
                Dim porcentaje As Decimal = TxtMoneda29.Text
                ' With ModificaPrecio = 2 the price cannot go below the suggested list price and
                ' is put back to it before the amount is computed.
                If ModificaPrecio = 2 Then
                    If precio < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.Text = precioventalista
                        precio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                ' The amount is quantity × (price − price × percentage / 100), rounded to
                ' canDecimales. E.g. 2 × (100 − 10) = 180 for 10%, and 0 for 100%. It goes to the
                ' exempt or taxed box by the product's IVA percentage.
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(CantidadCancelada * (precio - ((precio * porcentaje) / 100)), canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(CantidadCancelada * (precio - ((precio * porcentaje) / 100)), canDecimales))
                    Dim DEsTotal As Decimal = Math.Round(CantidadCancelada * (precio - ((precio * porcentaje) / 100)), canDecimales)
                End If
                ' Same minimum check as on product entry: price × exchange rate of 195 or less
                ' clears the detail.
                cotizacionMP = TxtMoneda1.Text
                If precio * cotizacionMP <= 195 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the discount box to the IVA box, and a null character (code 0) is
    ''' discarded.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim claves1 As Short = Asc(e.KeyChar)
        If claves1 = 13 Then

            TxtMoneda11.Focus()


        End If
        If claves1 = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any accepted change to the discount box recalculates all footer totals.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Recreates the shared detCobranza table with Lin, Cuota, Importe and Vencimiento columns, the
    ''' last two stored as strings. The returned value is the local tcobranzas, not this table.
    ''' </summary>
    Private Function MakeTableFpago() As Object
        Dim tcobranzas As Object
        detCobranza = New DataTable("detCobranza")
        Dim DTfila As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim DTsecuencia As DataColumn = New DataColumn("Cuota", GetType(Long))
        Dim Importe As DataColumn = New DataColumn("Importe", GetType(String))
        Dim Vencimiento As DataColumn = New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(DTfila)
        detCobranza.Columns.Add(DTsecuencia)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Vencimiento)
        Return tcobranzas
    End Function

    ''' <summary>
    ''' Up and Down arrows move focus between input boxes in a fixed order; these handlers do
    ''' nothing for other keys.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox4.Focus()

        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
End Class
End Namespace
