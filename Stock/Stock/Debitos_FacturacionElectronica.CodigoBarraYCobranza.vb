' Handles product entry and installment rows on the electronic-invoice debit form. A code typed
' into TextBox9 is looked up and its product data is bound into the detail controls. The handler
' then checks stock in the sale's branch and fills price, tax split, discount and commission. A
' weighed-item label is split by CodigoBarra into an item code and a quantity, and the short code
' is fed back through the same validator. EstadoDetalle and Linea hold whether the entry is a new
' line or an edit of an existing detVentas row. MakeTableFpago builds detCobranza, which must
' exist before MakeDataSetCobranza attaches it to myDataSet2 and adds or edits a row.
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        ' These four amount controls are set to 4 decimals on every validation, before any early
        ' exit, so even an empty code leaves them at 4.
        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4

        If TextBox9.Text <> "" Then
            If TextBox9.Text.Length = 13 Then
                ' A 13-character code starting with "20" is a weighed-item label. CodigoBarra
                ' rewrites TextBox9 to the 5-character item code and re-runs this handler, which
                ' validates that short code itself.
                If TextBox9.Text.Substring(0, 2) = "20" Then
                    CodigoBarra()
                    Exit Sub
                End If
            End If

            ' A result of 0 is treated as an unknown code: the Else branch clears the detail and
            ' reports that the product does not exist.
            Dim codigo As Long = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            If codigo <> 0 Then
                ' TextBox6 is locked once a valid product is entered, because its Tag is passed to
                ' Productos_Datos and compared below with the product's CODMONEDA.
                TextBox6.ReadOnly = True
                ' The line limit applies only to a new line (EstadoDetalle 0) on a FAC document,
                ' so an existing line can still be edited when the grid is full.
                If detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And txtTipoComprobante.Text = "FAC" Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If
                Dim cant As Decimal
                Dim canI As Decimal
                Dim cantLinea As Decimal
                Dim canLinea As Decimal
                Dim lin As Integer
                Dim cantidad As Decimal
                Dim dsProducto As DataSet
                Dim ds_P As DataSet
                ' Unless etiquetaPesable holds "20", a new line starts with quantity 1; an edit
                ' keeps the quantity already in TxtMoneda3.
                If etiquetaPesable <> "20" Then
                    If EstadoDetalle = 0 Then
                        cantidad = 1
                        TxtMoneda3.Text = cantidad
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                End If

                ' Looks for the scanned code among the existing rows. On a match it switches to
                ' edit mode (EstadoDetalle 2), keeps the 1-based row in Linea, resets TxtMoneda3
                ' to 1 and loads the row's gross price. For example, with codes A and B on the
                ' grid, scanning B in state 0 sets Linea to 2.
                For lin = 1 To detVentas.Rows.Count
                    ' While a line is being edited, that line itself is skipped, so only another
                    ' row with the same code can move the edit to it.
                    If EstadoDetalle = 2 And lin <> Linea Then
                        If detVentas.Rows(lin - 1).Item("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Linea = lin
                            cantLinea = detVentas.Rows(lin - 1).Item("Cantidad")
                            canLinea = CDec(TxtMoneda3.Text)
                            TxtMoneda3.Text = "1"
                            TxtMoneda4.Text = detVentas.Rows(lin - 1).Item("precioventabruto")
                            Exit For
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detVentas.Rows(lin - 1).Item("codigo") = TextBox9.Text Then
                                EstadoDetalle = 2
                                Linea = lin
                                cantLinea = detVentas.Rows(lin - 1).Item("Cantidad")
                                canLinea = CDec(TxtMoneda3.Text)
                                TxtMoneda3.Text = "1"
                                TxtMoneda4.Text = detVentas.Rows(lin - 1).Item("precioventabruto")
                                Exit For
                            End If
                        End If
                    End If

                Next lin
                dsProducto = New DataSet
                ds_P = New DataSet
                ' The product key is kept in TextBox9.Tag and is read back by the branch stock
                ' query below.
                TextBox9.Tag = codigo
                dsProducto.Dispose()
                dsProducto.Clear()
                dsProducto = sentVentas.Productos_Datos(codigo, Principal.EmpCodigo, Principal.SucCodigo, 1, TextBox6.Tag)

                ' The previous product's bindings are cleared before rebinding, because WinForms
                ' rejects a second binding to the same property of a control.
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                estadotxt.DataBindings.Clear()
                activotxt.DataBindings.Clear()
                'DATOS PRODUCTOS
                TextBox10.DataBindings.Add(New Binding("Text", dsProducto, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", dsProducto, "Table.CODMONEDA"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", dsProducto, "Table.ULTIMOCOSTO"))
                TxtMoneda28.DataBindings.Add(New Binding("Text", dsProducto, "Table.COSTOPP"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", dsProducto, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", dsProducto, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", dsProducto, "Table.PORCENTAJEDESCUENTO"))

                TextBox19.DataBindings.Add(New Binding("Text", dsProducto, "Table.NUMESTADOPRODUCTO"))
                TextBox19.DataBindings.Add(New Binding("Tag", dsProducto, "Table.PRODUCTOACTIVO"))
                ' For an exempt customer the bound tax rate is overridden with 0 and the
                ' coefficient with 1. A 0 rate later routes the line amount to TxtMoneda5 instead
                ' of TxtMoneda6.
                If ClienteExento = 1 Then
                    TxtMoneda19.Text = "0"
                    TxtMoneda20.Text = "1"
                End If

                ' TextBox19.Tag is bound to PRODUCTOACTIVO; a value of 0 stops the entry and
                ' empties the code box.
                If TextBox19.Tag = 0 Then
                    Mensaje("Este producto ya está INACTIVO...")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If

                DecimalCotizacionProducto()
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                Dim precio_Ori As Decimal
                ' A new line starts at price 0 so that SugerirPrecio decides it; an edited line
                ' keeps its loaded price.
                If EstadoDetalle = 0 Then
                    TxtMoneda4.Text = 0
                Else
                    precio_Ori = TxtMoneda4.Text
                End If
                SugerirPrecio(codigo, listaprecio)
                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()
                ' When TextBox11 is 1, the price is rebuilt as precioventalista plus tax. The rate
                ' comes from TxtMoneda19 when Principal.CALCIVA is 0, otherwise from TxtMoneda22.
                ' For example, 100 at 21% gives 121, which is then adjusted to 2 places and
                ' rounded to canDecimales.
                If TextBox11.Text = 1 Then
                    Dim PrecioSinLista As Decimal
                    PrecioSinLista = precioventalista
                    Dim poraca As Decimal
                    If Principal.CALCIVA = 0 Then
                        poraca = TxtMoneda19.Text
                    Else
                        poraca = TxtMoneda22.Text
                    End If
                    PrecioSinLista += PrecioSinLista * poraca / 100
                    PrecioSinLista = sentFuncion.Ajuste(PrecioSinLista, 2)
                    PrecioSinLista = Math.Round(PrecioSinLista, canDecimales)
                    TxtMoneda4.Text = PrecioSinLista
                    TxtMoneda4.TextoSQL(PrecioSinLista)
                End If
                ' From here precioventalista holds the shown price, which is the floor enforced
                ' when ModificaPrecio is 2.
                precioventalista = CDec(TxtMoneda4.Text)
                ' An empty last cost is forced to 0 so the CDec below does not fail.
                If TxtMoneda18.Text = "" Then
                    TxtMoneda18.Text = 0
                End If

                ultimocosto = CDec(TxtMoneda18.Text)
                ' When the product's currency differs from the sale's, the cost is scaled by
                ' TxtMoneda15 / TxtMoneda1. For example, cost 10 with 7 and 1 gives 70.
                If TextBox10.Tag <> TextBox6.Tag Then
                    ultimocosto = sentFuncion.Ajuste((ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text), 2)
                End If
                TxtMoneda18.Text = ultimocosto
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                costopro = TxtMoneda28.Text
                ' costoproorigen keeps the average cost before any currency conversion.
                costoproorigen = TxtMoneda28.Text
                If TextBox10.Tag <> TextBox6.Tag Then
                    costopro = sentFuncion.Ajuste((costopro * TxtMoneda15.Text / TxtMoneda1.Text), 2)
                End If
                TxtMoneda28.Text = costopro
                TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                'Cargo el datareader con la cantidad de Stock que tiene el producto en la sucursal de la venta
                dr = sentVentas.Producto_Sucursal(CLng(TextBox9.Tag), CLng(txtNumSucursal.Tag))
                cant = CDec(TxtMoneda3.Text)
                ' With StockNegativo at 0, no rows, zero stock or a requested quantity above stock
                ' each call agregarNuevoDetalle and show a message; the rest of the handler still
                ' runs. canI keeps the last row's quantity, or 0 when there are no rows, and that
                ' value is shown in TxtMoneda31 at the end.
                If dr.HasRows Then
                    While dr.Read
                        canI = dr.Item("cantidad")
                        If canI = 0 And StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                        ElseIf cant > canI And StockNegativo = 0 Then
                            men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                        End If
                    End While
                Else
                    If StockNegativo = 0 Then
                        men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                        agregarNuevoDetalle()
                        TextBox9.Focus()
                        MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                    End If

                End If
                dr.Close()
                ' The provisional line amount is quantity × price with no discount. A 0 tax rate
                ' puts it in TxtMoneda5, any other rate in TxtMoneda6. For example, 2 × 50 at 21%
                ' puts 100 in TxtMoneda6.
                If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                    cantidad = CDec(TxtMoneda3.Text)
                    Dim precio As Decimal = CDec(TxtMoneda4.Text)
                    If ModificaPrecio = 2 Then
                        If precio < precioventalista Then
                            Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                            TxtMoneda4.TextoSQL(precioventalista)
                            TxtMoneda4.Focus()
                        End If
                    End If

                    If CDbl(TxtMoneda19.Text) = 0 Then
                        TxtMoneda5.TextoSQL(cantidad * precio)
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(cantidad * precio)
                    End If
                End If

                ' For state "NOR", commission comes from the vendor and the product's discount
                ' percentage is shown and editable. For "OFERTA", both come from the product. In
                ' any other state, porcen is refreshed but TxtMoneda29 and comision keep their
                ' earlier values.
                If TextBox19.Text.Trim = "NOR" Then
                    TxtMoneda29.ReadOnly = False
                    TxtMoneda30.ReadOnly = False
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                    Dim coddescu As Long = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                    porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddescu, Principal.EmpCodigo)
                    TxtMoneda29.Text = porcen
                Else
                    TxtMoneda29.ReadOnly = True
                    Dim est As Decimal = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                    Dim Desestado As String = Principal.funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", est, Principal.EmpCodigo)
                    If Desestado = "OFERTA" Then
                        TxtMoneda30.ReadOnly = True
                        comision = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                        Dim coddescu As Long = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                        porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddescu, Principal.EmpCodigo)
                        TxtMoneda29.Text = porcen
                    Else
                        Dim coddescu As Decimal = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                        porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddescu, Principal.EmpCodigo)
                    End If

                End If

                ' The commission is written back whatever branch ran above.
                TxtMoneda30.Text = comision

                TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)

                'cargo la cantidad de existencia en el kardex
                TxtMoneda31.Text = canI
                TxtMoneda31.TextoSQL(TxtMoneda31.Text)
            Else
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
        End If
    End Sub
    ''' <summary>
    ''' A weighed label holds "20" at positions 0–1, the item code at 2–6 and the weight in
    ''' thousandths at 7–11. For example, "2012345012508" gives item code "12345" and quantity 01250
    ''' / 1000 = 1.25.
    ''' </summary>
    Private Sub CodigoBarra()

        Dim CodBarra, cod As String
        Dim Codigo As Long
        Dim precio, Cantidad As Decimal
        CodBarra = TextBox9.Text
        cod = CodBarra.Substring(2, 5)
        Dim et As String = CodBarra.Substring(0, 2)
        If et = "20" Then
            Cantidad = CodBarra.Substring(7, 5)
            Cantidad = Cantidad / 1000
            ' The 5-character code fails the length test of 13 in TextBox9_Validated, so the
            ' re-run below looks it up directly instead of coming back here.
            TextBox9.Text = cod
            TxtMoneda3.TextoSQL(Cantidad)
            ' Both validators are called directly with Nothing; TextBox9_Validated does not read
            ' sender or e.
            TextBox9_Validated(Nothing, Nothing)
            TxtMoneda3_Validated(Nothing, Nothing)
            ' An empty quantity after the quantity validator means the line was rejected, so the
            ' detail is cleared.
            If TxtMoneda3.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
            Else
            End If
        Else
        End If

    End Sub
    ''' <summary>
    ''' Recomputes the line amount when the price is changed, but only while cmdGrabar is enabled
    ''' with the caption "&amp;Grabar" or "&amp;GrabarMod.". Empty fields are forced to 0 first so
    ''' the CDec calls succeed.
    ''' </summary>
    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated

        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                Dim cantidad, precio, porDescuento As Decimal
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda29.Text.Length = 0 Then
                    TxtMoneda29.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                Dim cant As Decimal
                Dim can As Decimal
                Dim lin As Integer
                ' If the code is already on the grid, the row's quantity is added to the one
                ' entered. For example, 3 on the row plus 2 typed gives 5.
                For lin = 1 To detVentas.Rows.Count
                    If detVentas.Rows(lin - 1).Item("codigo") = TextBox9.Text Then
                        cant = detVentas.Rows(lin - 1).Item("Cantidad")
                        can = CDec(TxtMoneda3.Text)
                        TxtMoneda3.Text = cant + can
                        Exit For
                    End If
                Next lin
                cantidad = CDec(TxtMoneda3.Text)
                precio = CDec(TxtMoneda4.Text)
                porDescuento = CDec(TxtMoneda29.Text)
                ' With ModificaPrecio 2, a price below the suggested list price is put back to it,
                ' and the local precio is raised as well so the amount below uses the floor.
                If ModificaPrecio = 2 Then
                    If precio < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                Dim prov As Decimal
                ' The discount is subtracted per unit before multiplying. For example, 2 × (100 −
                ' 10%) = 180. On the taxed path the per-unit discount is rounded to canDecimales
                ' first.
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cantidad * (precio - (precio * porDescuento / 100)), canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidad * (precio - (Math.Round((precio * porDescuento / 100), canDecimales))), canDecimales))
                    prov = Math.Round(cantidad * (precio - (precio * porDescuento / 100)), canDecimales)
                End If
                cotizacionMP = CDec(TxtMoneda1.Text)
                ' A price that is zero or negative once multiplied by the exchange rate rejects
                ' the line.
                If precio * cotizacionMP <= 0 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If

            End If
        End If
    End Sub
    Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves focus to TxtMoneda11.
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Resets every installment input and returns focus to NumericUpDown1.
    ''' </summary>
    Private Sub LimpiaFormaPago()

        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        NumericUpDown1.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the three fields that MakeDataSetCobranza reads for Cuota, Importe and
    ''' Vencimiento.
    ''' </summary>
    Private Sub Limpiardetallepago()

        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    ''' <summary>
    ''' textfocus2's text works as a step marker. "linea" first calls agregarNuevaCuota; if that
    ''' returns True, the text changes and the second If in the same pass runs agregarcuotas at
    ''' once.
    ''' </summary>
    Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            If agregarNuevaCuota() Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            End If
        End If

        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new, empty detCobranza with Lin and Cuota as Int64 and Importe and Vencimiento as
    ''' strings, replacing any earlier table reference.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim column As DataColumn

        column = New DataColumn("Lin", GetType(System.Int64))
        Dim Cuota = New DataColumn("Cuota", GetType(System.Int64))
        Dim Importe = New DataColumn("Importe", GetType(System.String))
        Dim Vencimiento = New DataColumn("Vencimiento", GetType(System.String))

        detCobranza.Columns.Add(column)
        detCobranza.Columns.Add(Cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Vencimiento)


    End Function
    Private Function MakeDataSetCobranza()
        ' The name check avoids a second Add, which DataSet rejects for a duplicate table name.
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If

        ' Linea_2 is 1-based, so the row edited is Linea_2 − 1. Both markers go back to 0 so the
        ' next call appends.
        If EstadoDetalle2 = 2 Then 'Edicion de la linea
            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else


            ' The new row's Lin is the row count plus 1. An empty Cuota defaults to that number,
            ' so with 2 rows the new row gets Lin 3 and Cuota 3.
            Dim i As Integer = detCobranza.Rows.Count + 1
            Dim dir As DataRow = detCobranza.NewRow()
            dir.Item("Lin") = i
            detCobranza.Rows.Add(dir)


            detCobranza.Rows(i - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", i, TxtMoneda16.Text)
            detCobranza.Rows(i - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(i - 1).Item("Vencimiento") = TextBox25.Text

        End If
    End Function

End Class

End Namespace
