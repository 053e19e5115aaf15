' Handles product-line entry and installment (cuota) entry on a wholesale sales form. When a
' product code is validated, it is resolved by barcode or by original code, its data is bound from
' a DataSet into the line fields, and stock and price rules are checked. The line total then goes
' into either the untaxed or the taxed total box, depending on the product's VAT percentage;
' editing the price reruns that total with the discount applied. Installments live in the
' detCobranza table, which MakeTableFpago must create before MakeDataSetCobranza adds rows to it
' and attaches it to myDataSet2. GotFocus on textfocus2 stores a row and then clears the fields
' for the next one.
Imports System.Data.SqlClient
Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the product code box loses focus with a valid value. It builds the detail line for
    ''' that product, or clears the line when the code is empty or unknown.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Decimal places are set on the money boxes before any value is written into them, so
        ' every amount below is formatted with canDecimales.
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        If TextBox9.Text <> "" Then
            Dim intComp As Long
            ' The lookup returns the matching CODPRODUCTO, and 0 means no match. A barcode is
            ' tried first; if that fails, the original code is tried and the box is rewritten with
            ' the product's barcode, so later steps always see a barcode.
            intComp = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            If intComp = 0 Then
                intComp = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", TextBox9.Text, EmpCodigo)
                If intComp > 0 Then
                    TextBox9.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", intComp, EmpCodigo)
                End If
            End If
            If intComp <> 0 Then
                TextBox6.ReadOnly = True
                ' The 32-line cap only applies when adding a line (EstadoDetalle 0); editing an
                ' existing line is never blocked by it.
                If detVentas.Rows.Count = 32 And EstadoDetalle = 0 Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbNewLine & "** 32 líneas de detalle" & vbNewLine & "grabe este comprobante.!!!", vbCritical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                Else
                    Dim CantEnvase, CANT As Decimal
                    ' A new line starts with quantity 1, while an edited line keeps the quantity
                    ' already entered.
                    If EstadoDetalle = 0 Then
                        CANT = 1
                        TxtMoneda3.Text = CANT
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                    Dim miDs As New DataSet
                    Dim miDsPr As New DataSet
                    ' The product code kept in the Tag is what the stock and cost lookups further
                    ' down use.
                    TextBox9.Tag = intComp
                    miDs.Dispose()
                    miDs.Clear()
                    miDs = sentVentas.Productos_Datos(intComp, EmpCodigo, SucCodigo, 1, TextBox6.Tag)
                    TextBox21.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                    TextBox21.Tag = listaprecio
                    NUMPRECIOLISTA = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                    ' Every earlier binding is cleared first, because binding the same property of
                    ' a control a second time would fail.
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()
                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()
                    TextBox10.DataBindings.Add(New Binding("Text", miDs, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", miDs, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New Binding("Text", miDs, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New Binding("Text", miDs, "Table.COSTOPP"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", miDs, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", miDs, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", miDs, "Table.PORCENTAJEDESCUENTO"))
                    TextBox19.DataBindings.Add(New Binding("Text", miDs, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", miDs, "Table.PRODUCTOACTIVO"))
                    ' A product whose state is OFE is rejected while porcen is positive. Exiting
                    ' here leaves the new bindings in place but empties the code box.
                    If TextBox19.Text.Trim = "OFE" Then
                        If porcen > 0 Then
                            Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                    ' The Tag is bound to PRODUCTOACTIVO, where 0 marks an inactive product that
                    ' cannot be sold.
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
                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        CantEnvase = CDec(TxtMoneda4.Text)
                    End If
                    SugerirPrecio(intComp, listaprecio)
                    codmoneda = TextBox6.Tag
                    CotizacionMonedaProducto()
                    ' When TextBox11 holds 1, the suggested price includes VAT. The product's own
                    ' rate is used when CALCIVA is 0, and TxtMoneda22 otherwise. Example: list
                    ' price 100 at 21 gives 100 + 21 = 121, rounded to canDecimales.
                    If TextBox11.Text = 1 Then
                        Dim precioSugerido, precioAgregar As Decimal
                        precioSugerido = precioventalista
                        Dim ivaSugerido As Decimal
                        If CALCIVA = 0 Then
                            ivaSugerido = TxtMoneda19.Text
                        Else
                            ivaSugerido = TxtMoneda22.Text
                        End If

                        precioAgregar = precioSugerido + (precioSugerido * ivaSugerido / 100)
                        precioAgregar = Math.Round(precioAgregar, canDecimales)
                        TxtMoneda4.Text = precioAgregar
                        TxtMoneda4.TextoSQL(precioAgregar)

                    End If
                    ' From here on, precioventalista holds whatever price ended up in the box, and
                    ' it is the floor enforced when ModificaPrecio is 2.
                    precioventalista = TxtMoneda4.Text
                    ultimocosto = TxtMoneda18.Text
                    ' TextBox10.Tag holds the product's currency and TextBox6.Tag the sale's. When
                    ' they differ, the cost is scaled by TxtMoneda15 / TxtMoneda1 and rounded to 2
                    ' places. Example: cost 10 with 350 and 1 gives 3500.
                    If TextBox10.Tag <> TextBox6.Tag Then 'si cambia la moneda, calculo el costo
                        ultimocosto = Math.Round(ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text, 2)
                    End If
                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    costopro = TxtMoneda28.Text
                    ' costoproorigen keeps the average cost before any currency conversion, while
                    ' costopro gets the converted value.
                    costoproorigen = TxtMoneda28.Text
                    If TextBox10.Tag <> TextBox6.Tag Then 'si cambia la moneda, calculo el costo
                        costopro = Math.Round(costopro * TxtMoneda15.Text / TxtMoneda1.Text, 2)
                    End If
                    TxtMoneda28.Text = costopro
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    Dim cantProducto As Decimal
                    ' Stock rows for the product in the TextBox17.Tag branch are checked only when
                    ' StockNegativo is 0. A stock of zero, or a quantity above the stock, clears
                    ' the line and returns focus to the code box.
                    dr = sentVentas.Producto_Sucursal(TextBox9.Tag, TextBox17.Tag)
                    CANT = TxtMoneda3.Text
                    While dr.Read
                        cantProducto = dr("cantidad")
                        If cantProducto = 0 And StockNegativo = 0 Then
                            Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            limpiarDetalle()
                            TextBox9.Focus()
                        Else
                            If TxtMoneda3.Text > cantProducto And StockNegativo = 0 Then
                                Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                    End While
                    dr.Close()
                    TxtMoneda31.Text = sentFuncion.TraeCostoMasIva(TextBox9.Tag)
                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                    ' The price list whose NUMLISTA is 2 is looked up, and its code is passed to
                    ' SugerirPrecioLista.
                    listaprecioDetalle = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", 2, EmpCodigo)

                    SugerirPrecioLista(TextBox9.Tag, listaprecioDetalle)
                    ' The line total is only worked out while the save button is enabled.
                    If cmdGrabar.Enabled = True Then
                        If TxtMoneda3.Text <> "" Then
                            Dim cantEnvases, cantVenta As Decimal
                            cantEnvases = CDec(TxtMoneda3.Text)
                            cantVenta = CDec(TxtMoneda4.Text)
                            ' With ModificaPrecio 2, a price below the list price is replaced by
                            ' precioventalista before the total is computed.
                            If ModificaPrecio = 2 Then 'no puede ingresar precios menores
                                If cantVenta < precioventalista Then
                                    Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    cantVenta = precioventalista
                                    TxtMoneda4.Focus()

                                End If
                            End If
                            ' Products with 0% VAT get their total in TxtMoneda5, and that box
                            ' becomes editable; all others use TxtMoneda6. Example: 3 units at 50
                            ' gives 150, with no discount applied at this point.
                            If TxtMoneda19.Text = 0 Then
                                'calculo el total del detalle sin impuesto incluido
                                Dim resultado As Decimal = cantEnvases * cantVenta
                                TxtMoneda5.TextoSQL(resultado)
                                TxtMoneda6.Text = 0

                                TxtMoneda5.ReadOnly = False
                                TxtMoneda6.ReadOnly = True
                            Else
                                'calculo el total del detalle sin impuesto
                                TxtMoneda5.Text = 0
                                Dim resultado As Decimal = cantEnvases * cantVenta
                                TxtMoneda6.TextoSQL(resultado)
                                TxtMoneda5.ReadOnly = True
                                TxtMoneda6.ReadOnly = False
                            End If
                        End If
                    End If

                End If
            Else
                ' A code that matched neither barcode nor original code clears the line.
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            ' An empty code box clears the detail line.
            limpiarDetalle()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the line total after the price is edited, but only while the save button is
    ''' enabled and captioned for saving or saving changes. Empty quantity, price, discount and
    ''' surcharge boxes become 0 first, so the Decimal conversions below always get a number.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda30.Text.Length = 0 Then TxtMoneda30.Text = 0 'porcentaje adic. recargo
                If TxtMoneda29.Text.Length = 0 Then TxtMoneda29.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim cantEnvase, cantVenta, cantDesc As Decimal
                cantEnvase = TxtMoneda3.Text
                cantVenta = TxtMoneda4.Text
                cantDesc = TxtMoneda29.Text
                ' The surcharge percentage is stored in the shared field porcenPrecio; the total
                ' below does not use it.
                porcenPrecio = TxtMoneda30.Text
                If ModificaPrecio = 2 Then 'no puede ingresar precios menores
                    If cantVenta < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        cantVenta = precioventalista
                        TxtMoneda4.Focus()

                    End If
                End If
                ' The total applies the discount percentage from TxtMoneda29 to the unit price.
                ' Example: 2 × (100 − 100 × 10 / 100) = 180, rounded to canDecimales and written
                ' to the box that matches the VAT case.
                If TxtMoneda19.Text = 0 Then
                    'calculo el total del detalle sin impuesto incluido
                    TxtMoneda5.ReadOnly = False
                    TxtMoneda6.ReadOnly = True
                    TxtMoneda5.TextoSQL(Math.Round(cantEnvase * (cantVenta - (cantVenta * cantDesc / 100)), canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.ReadOnly = True
                    TxtMoneda6.ReadOnly = False
                    'calculo el total del detalle sin impuesto
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantEnvase * (cantVenta - (cantVenta * cantDesc / 100)), canDecimales))
                    Dim subTotal = Math.Round(cantEnvase * (cantVenta - (cantVenta * cantDesc / 100)), canDecimales)

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Character 13 (Enter) moves focus to TxtMoneda11, and character code 0 is marked handled so
    ''' it is discarded.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Const LINE_FEED As Short = 13
        Const BACK_SPACE As Short = 0

        Select Case Asc(e.KeyChar)
            Case LINE_FEED
                TxtMoneda11.Focus()
            Case BACK_SPACE
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Leaving this box refreshes the footer totals.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        'calculo los totales del footer
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Resets the whole payment entry, including the installment count, and puts focus back on the
    ''' count.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        NumericUpDown1.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the single-installment fields, so TxtMoneda14 and TextBox22 keep their values
    ''' between rows.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    ''' <summary>
    ''' The text of textfocus2 acts as a state flag. When it is "linea", the installment row is
    ''' stored and the text switches, so the second check runs in this same call and clears the
    ''' fields for the next installment.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Creates a fresh, empty detCobranza that replaces any earlier one; it must run before
    ''' MakeDataSetCobranza. Importe and Vencimiento are string columns, so values are kept exactly
    ''' as typed.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")

        Dim column As DataColumn
        column = New DataColumn("Lin", GetType(Long))
        detCobranza.Columns.Add(column)
        column = New DataColumn("Cuota", GetType(Long))
        detCobranza.Columns.Add(column)
        column = New DataColumn("Importe", GetType(String))
        detCobranza.Columns.Add(column)
        column = New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(column)
    End Function
    Private Function MakeDataSetCobranza()
        ' The table is attached to myDataSet2 only once, checked by its name.
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If
        ' Edit mode (EstadoDetalle2 = 2) overwrites row Linea_2 − 1, since Linea_2 counts from 1,
        ' and then returns the state to add mode.
        If EstadoDetalle2 = 2 Then 'Modo Modificar
            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else 'Modo Agregar
            Dim fila As DataRow
            Dim nrolinea As Integer
            'obtengo la proxima linea para cargar en el datatable
            nrolinea = detCobranza.Rows.Count + 1

            fila = detCobranza.NewRow
            fila("Lin") = nrolinea
            detCobranza.Rows.Add(fila)

            detCobranza.Rows(nrolinea - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", nrolinea, TxtMoneda16.Text)
            detCobranza.Rows(nrolinea - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(nrolinea - 1).Item("Vencimiento") = TextBox25.Text

        End If
    End Function
    ''' <summary>
    ''' Builds the grid style for detCobranza. Lin has width 0, so it stays in the data but is
    ''' hidden.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        'Styles Detalle Cobranza
        Dim TableStyle1 As New DataGridTableStyle

        TableStyle1.MappingName = "detCobranza"
        TableStyle1.AlternatingBackColor = Color.LightGray
        Dim TextCol2 As New DataGridTextBoxColumn
        TextCol2.MappingName = "Lin"
        TextCol2.HeaderText = "Lin"
        TextCol2.Width = 0
        TableStyle1.GridColumnStyles.Add(TextCol2)

        TextCol2 = New DataGridTextBoxColumn
        TextCol2.MappingName = "Cuota"
        TextCol2.HeaderText = "Cuota"
        TextCol2.Width = 50
        TableStyle1.GridColumnStyles.Add(TextCol2)

        TextCol2 = New DataGridTextBoxColumn
        TextCol2.MappingName = "Importe"
        TextCol2.HeaderText = "Importe"
        TextCol2.Width = 100
        TableStyle1.GridColumnStyles.Add(TextCol2)

        TextCol2 = New DataGridTextBoxColumn
        TextCol2.MappingName = "Vencimiento"
        TextCol2.HeaderText = "Vencimiento"
        TextCol2.Width = 100
        TableStyle1.GridColumnStyles.Add(TextCol2)

        TableStyle1.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        ' Existing styles are cleared so that repeated calls never add a second style mapped to
        ' the same table name.
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(TableStyle1)
    End Function
    Private Function agregarcuotas()
        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Loads row Linea_2 into the entry fields; Linea_2 must already lie between 1 and the row
    ''' count. Setting EstadoDetalle2 to 2 makes the next store overwrite this row instead of
    ''' appending.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")

        TxtMoneda16.Focus()
        EstadoDetalle2 = 2 'modifi
    End Function
    ''' <summary>
    ''' An installment needs both an amount and a due date. Only then is the row stored, the grid
    ''' restyled and rebound, and the installment totals recomputed.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
            Exit Function
        End If
        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        End If
        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        MakeTotalesCobranza()
    End Function
End Class
End Namespace
