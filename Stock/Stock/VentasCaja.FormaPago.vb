' Builds one sale detail line and the installment schedule on the cash sale form. When a product
' code is validated, it is looked up by barcode and then by original code, and its data is bound
' from a DataSet. The line is rejected if the product is on offer while a discount is set, or if
' it is inactive. The code then works out the price with VAT, converts costs into the sale
' currency, checks branch stock and fills the taxed or untaxed line amount; editing the price
' afterwards re-runs the price rules and the discount calculation. Installments are kept in the
' in-memory detCobranza table, which MakeTableFpago must create before MakeDataSetCobranza runs,
' and are shown in DgCuotas. The shared EstadoDetalle2 and Linea_2 decide whether the next
' installment overwrites an existing row or adds a new one.
Imports System.Data.SqlClient

Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the typed code to a product code r, where 0 means not found: the barcode is tried
    ''' first, then the original code.
    ''' </summary>
    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        ' The decimal places are set on every validation, before any amount on the line is
        ' written.
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        If TextBox9.Text <> "" Then
            Dim r As Long
            Dim ds2, ds3 As DataSet
            r = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CStr(Principal.EmpCodigo))
            If r = 0 Then
                r = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", Me.TextBox9.Text, CStr(Principal.EmpCodigo))
                If r > 0 Then
                    ' A match by original code replaces the typed text with that product's
                    ' barcode, so the box always ends up holding a barcode.
                    Me.TextBox9.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(r), Principal.EmpCodigo)
                End If
            End If
            If r <> 0 Then
                ' TextBox6's Tag is used below as the sale currency code, so the box is locked
                ' once a valid product is on the line.
                Me.TextBox6.ReadOnly = True
                ' The 32-line limit applies only to new lines (EstadoDetalle 0); editing an
                ' existing line is never blocked by it.
                If detVentas.Rows.Count = 32 And Me.EstadoDetalle = 0 Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "** 32 líneas de detalle" & vbCrLf & "grabe este comprobante.!!!", 16, "Ventas")
                    Me.TextBox9.Text = ""
                    Me.TextBox9.Focus()
                Else
                    Dim cant, precio, subtotal As Decimal
                    ' A new line starts with quantity 1; when editing, the quantity already
                    ' entered is kept.
                    If Me.EstadoDetalle = 0 Then
                        Dim can As Decimal = 1
                        Me.TxtMoneda3.Text = can
                        Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
                    End If
                    ds2 = New DataSet
                    ds3 = New DataSet
                    ' The product code is stored in the Tag because the stock, cost-with-VAT and
                    ' suggested-list-price calls further down read it from there.
                    TextBox9.Tag = r
                    ds2.Dispose()
                    ds2.Clear()
                    ds2 = sentVentas.Productos_Datos(r, Principal.EmpCodigo, Principal.SucCodigo, 1, Me.TextBox6.Tag)
                    Me.TextBox21.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CStr(listaprecio), Principal.EmpCodigo)
                    Me.TextBox21.Tag = listaprecio
                    NUMPRECIOLISTA = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", CStr(listaprecio), Principal.EmpCodigo)
                    ' Old bindings must be removed first: in WinForms, binding the same property a
                    ' second time throws, so the second product entered would fail.
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()
                    Me.estadotxt.DataBindings.Clear()
                    Me.activotxt.DataBindings.Clear()
                    Me.TextBox10.DataBindings.Add(New Binding("Text", ds2, "Table.DESPRODUCTO"))
                    Me.TextBox10.DataBindings.Add(New Binding("Tag", ds2, "Table.CODMONEDA"))
                    Me.TxtMoneda18.DataBindings.Add(New Binding("Text", ds2, "Table.ULTIMOCOSTO"))
                    Me.TxtMoneda28.DataBindings.Add(New Binding("Text", ds2, "Table.COSTOPP"))
                    Me.TxtMoneda19.DataBindings.Add(New Binding("Text", ds2, "Table.PORCENTAJEIVA"))
                    Me.TxtMoneda20.DataBindings.Add(New Binding("Text", ds2, "Table.COHEFICIENTEIVA"))
                    Me.TxtMoneda21.DataBindings.Add(New Binding("Text", ds2, "Table.PORCENTAJEDESCUENTO"))

                    ' Text holds the product state code and Tag the active flag; both are read
                    ' right after binding, by the checks that follow.
                    Me.TextBox19.DataBindings.Add(New Binding("Text", ds2, "Table.NUMESTADOPRODUCTO"))
                    Me.TextBox19.DataBindings.Add(New Binding("Tag", ds2, "Table.PRODUCTOACTIVO"))

                    ' A product on offer is refused while a discount percentage (porcen) is
                    ' already set.
                    If Me.TextBox19.Text.Trim = "OFE" Then
                        If porcen > 0 Then
                            Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                            Me.TextBox9.Text = ""
                            Me.TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                    ' A Tag of 0 marks an inactive product, and the method leaves before any price
                    ' is worked out.
                    If Me.TextBox19.Tag = 0 Then
                        Mensaje("Este producto ya está INACTIVO...")
                        Me.TextBox9.Text = ""
                        Me.TextBox9.Focus()
                        Exit Sub
                    End If
                    DecimalCotizacionProducto()

                    Me.TxtMoneda18.TextoSQL(Me.TxtMoneda18.Text)
                    Me.TxtMoneda28.TextoSQL(Me.TxtMoneda28.Text)
                    Me.TxtMoneda19.TextoSQL(Me.TxtMoneda19.Text)
                    Me.TxtMoneda20.TextoSQL(Me.TxtMoneda20.Text)
                    Me.TxtMoneda21.TextoSQL(Me.TxtMoneda21.Text)

                    ' A new line resets the price to 0 before the suggested price is applied; an
                    ' edited line keeps its current price.
                    If Me.EstadoDetalle = 0 Then
                        Me.TxtMoneda4.Text = 0
                    Else
                        precio = CDec(Me.TxtMoneda4.Text)
                    End If
                    SugerirPrecio(r, listaprecio)

                    codmoneda = Me.TextBox6.Tag
                    CotizacionMonedaProducto()
                    ' When TextBox11 is 1, the price becomes precioventalista plus VAT. The rate
                    ' comes from the bound PORCENTAJEIVA when CALCIVA is 0, otherwise from
                    ' TxtMoneda22. Example: 100 at 21 gives 100 + 2100/100 = 121, rounded to
                    ' canDecimales.
                    If Me.TextBox11.Text = 1 Then
                        Dim precioVtaConIva As Decimal
                        Dim coeficiente, PreciolistaSinIva As Decimal
                        PreciolistaSinIva = precioventalista
                        ' Se calcula el preciolista de la moneda
                        If Principal.CALCIVA = 0 Then coeficiente = Me.TxtMoneda19.Text Else coeficiente = Me.TxtMoneda22.Text
                        precioVtaConIva = PreciolistaSinIva + (PreciolistaSinIva * coeficiente) / 100
                        precioVtaConIva = Math.Round(precioVtaConIva, canDecimales)
                        Me.TxtMoneda4.Text = precioVtaConIva
                        Me.TxtMoneda4.TextoSQL(precioVtaConIva)
                        ' Fin del calculo del precio de lista
                    End If

                    ' The displayed price becomes precioventalista, the minimum that the
                    ' ModificaPrecio = 2 checks enforce here and in txtmoneda4_Validated.
                    Me.precioventalista = CDec(Me.TxtMoneda4.Text)
                    Me.ultimocosto = Me.TxtMoneda18.Text

                    ' When the product currency (CODMONEDA) differs from the sale currency, the
                    ' last cost is multiplied by TxtMoneda15 and divided by TxtMoneda1, then
                    ' rounded to 2 decimals. Example: cost 10 with 350 and 1 gives 3500.
                    If Me.TextBox10.Tag <> Me.TextBox6.Tag Then
                        Me.ultimocosto = Math.Round(Me.ultimocosto * Me.TxtMoneda15.Text / Me.TxtMoneda1.Text, 2)
                    End If
                    Me.TxtMoneda18.Text = ultimocosto
                    Me.TxtMoneda18.TextoSQL(Me.TxtMoneda18.Text)

                    Me.costopro = CDec(Me.TxtMoneda28.Text)
                    ' costoproorigen keeps the average cost in the product's own currency, while
                    ' costopro may be converted on the next line.
                    Me.costoproorigen = CDec(Me.TxtMoneda28.Text)
                    If Me.TextBox10.Tag <> Me.TextBox6.Tag Then
                        Me.costopro = Math.Round(Me.costopro * Me.TxtMoneda15.Text / Me.TxtMoneda1.Text, 2)
                    End If
                    Me.TxtMoneda28.Text = costopro
                    Me.TxtMoneda28.TextoSQL(Me.TxtMoneda28.Text)

                    ' Stock for this product in the branch in TextBox17.Tag is checked only when
                    ' StockNegativo is 0. Zero stock, or a quantity above the stock, clears the
                    ' detail.
                    dr = sentVentas.Producto_Sucursal(CLng(TextBox9.Tag), CLng(TextBox17.Tag))
                    subtotal = CDec(Me.TxtMoneda3.Text)
                    Do While dr.Read()
                        cant = CDec(dr("cantidad"))
                        If cant = 0 And Me.StockNegativo = 0 Then
                            Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            Me.limpiarDetalle()
                            Me.TextBox9.Focus()
                        ElseIf Me.TxtMoneda3.Text > cant And Me.StockNegativo = 0 Then
                            Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                            Me.limpiarDetalle()
                            Me.TextBox9.Focus()
                        End If
                    Loop
                    ' dr is a shared reader, so it is closed before any other command uses it.
                    dr.Close()

                    Me.TxtMoneda31.Text = sentFuncion.TraeCostoMasIva(TextBox9.Tag)
                    Me.TxtMoneda31.TextoSQL(Me.TxtMoneda31.Text)

                    ' listaprecioDetalle gets the code of the price list whose NUMLISTA is 2.
                    Me.listaprecioDetalle = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", CStr(2), CStr(Principal.EmpCodigo))
                    ' Este valor debajo se mostrará como precio de lista sugerido
                    SugerirPrecioLista(TextBox9.Tag, listaprecioDetalle)

                    ' Line amounts are filled only while saving is enabled and a quantity exists.
                    ' A VAT rate of 0 puts quantity × price in TxtMoneda5 and zeroes TxtMoneda6;
                    ' any other rate does the reverse. Example: 2 × 121 puts 242 in TxtMoneda6.
                    If Me.cmdGrabar.Enabled And Me.TxtMoneda3.Text <> "" Then
                        Dim cantLinea, precioLinea As Decimal
                        cantLinea = CDec(Me.TxtMoneda3.Text)
                        precioLinea = CDec(Me.TxtMoneda4.Text)
                        ' With ModificaPrecio 2, a price below precioventalista is put back to the
                        ' list price.
                        If Me.ModificaPrecio = 2 Then
                            If precioLinea < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                Me.TxtMoneda4.TextoSQL(precioventalista)
                                precioLinea = precioventalista
                                Me.TxtMoneda4.Focus()
                            End If
                        End If
                        If Me.TxtMoneda19.Text = 0 Then
                            Me.TxtMoneda5.TextoSQL(cantLinea * precioLinea)
                            Me.TxtMoneda6.Text = 0
                        Else
                            Me.TxtMoneda5.Text = 0
                            Me.TxtMoneda6.TextoSQL(cantLinea * precioLinea)
                            ' ModuloCodigo is a global set as a side effect. If the user does not
                            ' have this option, Entrar_OpciondeMenu returns 0 and the taxed amount
                            ' becomes read-only.
                            Principal.ModuloCodigo = "HABILITAR MODIFICAR PRECIO"
                            If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
                                Me.TxtMoneda6.ReadOnly = True
                            End If
                        End If
                    End If
                End If
            Else
                ' An unknown code clears the detail line.
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                Me.TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Recalculates the line amount after the price is edited, but only while the save button shows
    ''' one of the two save captions.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                Dim cant, precio, descuento, monto As Decimal
                ' Empty boxes are set to 0 so the CDec conversions below do not fail.
                If Me.TxtMoneda3.Text.Length = 0 Then Me.TxtMoneda3.Text = 0
                If Me.TxtMoneda30.Text.Length = 0 Then Me.TxtMoneda30.Text = 0
                If Me.TxtMoneda29.Text.Length = 0 Then Me.TxtMoneda29.Text = 0
                If Me.TxtMoneda4.Text.Length = 0 Then Me.TxtMoneda4.Text = 0
                cant = CDec(Me.TxtMoneda3.Text)
                precio = CDec(Me.TxtMoneda4.Text)
                descuento = CDec(Me.TxtMoneda29.Text)
                Me.porcenPrecio = CDec(Me.TxtMoneda30.Text)
                If Me.ModificaPrecio = 2 Then
                    If precio < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        Me.TxtMoneda4.TextoSQL(precioventalista)
                        precio = precioventalista
                        Me.TxtMoneda4.Focus()
                    End If
                End If
                ' Users without this option cannot price below TxtMoneda18, the last cost already
                ' converted to the sale currency. Unlike the list-price rule, this check only
                ' warns and refocuses; it leaves the price unchanged.
                Principal.ModuloCodigo = "MODIFICAR PRECIO POR DEBAJO DEL COSTO"
                If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
                    If precio < Me.TxtMoneda18.Text Then
                        Mensaje("No puede ingresar precio menor al costo")
                        Me.TxtMoneda4.Focus()
                    End If
                End If
                ' The discount is a percentage of the unit price: quantity × (price − price ×
                ' discount / 100), rounded. Example: 3 × (200 − 20) = 540 for a 10% discount.
                If Me.TxtMoneda19.Text = 0 Then
                    Me.TxtMoneda5.TextoSQL(Math.Round(cant * (precio - ((precio * descuento) / 100)), canDecimales))
                    Me.TxtMoneda6.Text = 0
                Else
                    Me.TxtMoneda5.Text = 0
                    Me.TxtMoneda6.TextoSQL(Math.Round(cant * (precio - ((precio * descuento) / 100)), canDecimales))
                    monto = Math.Round(cant * (precio - ((precio * descuento) / 100)), canDecimales)
                    Principal.ModuloCodigo = "HABILITAR MODIFICAR PRECIO"
                    If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
                        Me.TxtMoneda6.ReadOnly = True
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Enter (code 13) moves focus to TxtMoneda11; a character with code 0 is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        If c = 13 Then
            Me.TxtMoneda11.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Resets the whole installment entry, including the counter and TextBox22, and returns focus
    ''' to the counter.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        Me.NumericUpDown1.Value = 0
        Me.TxtMoneda13.Text = ""
        Me.TxtMoneda14.Text = ""
        Me.TxtMoneda16.Text = ""
        Me.TextBox22.Text = ""
        Me.TextBox25.Text = ""
        Me.NumericUpDown1.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the number, amount and due date of one installment, so a following installment
    ''' can be typed.
    ''' </summary>
    Private Sub Limpiardetallepago()
        Me.TxtMoneda16.Text = ""
        Me.TxtMoneda13.Text = ""
        Me.TextBox25.Text = ""
    End Sub

    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        ' The text acts as a step marker. "linea" adds the installment and, when amount and due
        ' date are filled, switches the marker, so the second check also runs in this same call
        ' and clears the entry fields for the next installment.
        If Me.textfocus2.Text = "linea" Then
            ' completo uses the same two checks as agregarNuevaCuota, so true means a row was
            ' stored. When it is false the marker stays "linea", and the next focus tries again.
            Dim completo As Boolean = Me.TxtMoneda13.Text.Length > 0 And Me.TextBox25.Text.Length > 0
            agregarNuevaCuota()
            If Not completo Then Exit Sub
            Me.textfocus2.Text = "agregarcuotas()"
            Me.textfocus2.Focus()
        End If

        If Me.textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            Me.TxtMoneda16.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Creates a new detCobranza table each time: Lin and Cuota are Int64, while Importe and
    ''' Vencimiento hold text.
    ''' </summary>
    Private Function MakeTableFpago()
        Dim tCobranza As DataColumn
        detCobranza = New DataTable("detCobranza")
        tCobranza = New DataColumn("Lin", GetType(System.Int64))
        detCobranza.Columns.Add(tCobranza)
        tCobranza = New DataColumn("Cuota", GetType(System.Int64))
        detCobranza.Columns.Add(tCobranza)
        tCobranza = New DataColumn("Importe", GetType(System.String))
        detCobranza.Columns.Add(tCobranza)
        tCobranza = New DataColumn("Vencimiento", GetType(System.String))
        detCobranza.Columns.Add(tCobranza)

    End Function
    Private Function MakeDataSetCobranza()
        Dim i As Integer
        ' The table is added to myDataSet2 once, by name; later calls reuse it.
        If Me.myDataSet2.Tables.Contains("detCobranza") = False Then
            Me.myDataSet2.Tables.Add(detCobranza)
        End If
        ' EstadoDetalle2 = 2 is set by cargardetalle2 and means that row Linea_2 (1-based) is
        ' overwritten. Both values are reset afterwards, so the next installment is added as a new
        ' row.
        If EstadoDetalle2 = 2 Then
            Me.detCobranza.Rows(Linea_2 - 1).Item("Cuota") = Me.TxtMoneda16.Text
            Me.detCobranza.Rows(Linea_2 - 1).Item("Importe") = Me.TxtMoneda13.Text
            Me.detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = Me.TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim linea As DataRow
            ' Lin numbers rows from 1: with 2 rows present, the new row gets Lin 3 and sits at
            ' index 2.
            i = Me.detCobranza.Rows.Count + 1
            linea = detCobranza.NewRow()
            linea("Lin") = i
            Me.detCobranza.Rows.Add(linea)
            Me.detCobranza.Rows(i - 1).Item("Cuota") = Me.TxtMoneda16.Text
            Me.detCobranza.Rows(i - 1).Item("Importe") = Me.TxtMoneda13.Text
            Me.detCobranza.Rows(i - 1).Item("Vencimiento") = Me.TextBox25.Text
        End If

    End Function
    ''' <summary>
    ''' The style applies only because MappingName equals the table name. Lin has width 0, so it is
    ''' hidden. Existing styles are cleared first, because adding a second style with the same
    ''' mapping name throws.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        Dim columnTextBox As DataGridTextBoxColumn
        Dim myDataTableStyle As DataGridTableStyle = New DataGridTableStyle
        myDataTableStyle.MappingName = "detCobranza"
        myDataTableStyle.AlternatingBackColor = Color.LightGray
        columnTextBox = New DataGridTextBoxColumn
        columnTextBox.MappingName = "Lin"
        columnTextBox.HeaderText = "Lin"
        columnTextBox.Width = 0
        myDataTableStyle.GridColumnStyles.Add(columnTextBox)
        columnTextBox = New DataGridTextBoxColumn
        columnTextBox.MappingName = "Cuota"
        columnTextBox.HeaderText = "Cuota"
        columnTextBox.Width = 50
        myDataTableStyle.GridColumnStyles.Add(columnTextBox)
        columnTextBox = New DataGridTextBoxColumn
        columnTextBox.MappingName = "Importe"
        columnTextBox.HeaderText = "Importe"
        columnTextBox.Width = 100
        myDataTableStyle.GridColumnStyles.Add(columnTextBox)
        columnTextBox = New DataGridTextBoxColumn
        columnTextBox.MappingName = "Vencimiento"
        columnTextBox.HeaderText = "Vencimiento"
        columnTextBox.Width = 100
        myDataTableStyle.GridColumnStyles.Add(columnTextBox)
        myDataTableStyle.SelectionBackColor = Color.PaleGreen
        Me.DgCuotas.ReadOnly = True
        Me.DgCuotas.TableStyles.Clear()
        Me.DgCuotas.TableStyles.Add(myDataTableStyle)


    End Function
    ''' <summary>
    ''' Clears the installment fields and returns focus to the installment number for the next
    ''' entry.
    ''' </summary>
    Private Function agregarcuotas()
        Limpiardetallepago()
        Me.TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Loads row Linea_2 into the entry boxes and sets EstadoDetalle2 to 2, so the next
    ''' MakeDataSetCobranza overwrites that row. Linea_2 must lie between 1 and the row count.
    ''' </summary>
    Private Function cargardetalle2()

        Me.TxtMoneda16.Text = Me.detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        Me.TxtMoneda13.Text = Me.detCobranza.Rows(Linea_2 - 1).Item("Importe")
        Me.TextBox25.Text = Me.detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        Me.TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function
    ''' <summary>
    ''' Amount is checked before due date. Only when both are present is the row stored, the grid
    ''' restyled and rebound, and the installment totals recalculated.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If Me.TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            Me.TxtMoneda13.Focus()
        Else
            If Me.TextBox25.Text.Length = 0 Then
                Mensaje("Ingrese Fecha de Vencimiento")
                Me.TextBox25.Focus()
            Else

                Me.MakeDataSetCobranza()
                Me.MakeDataStyleCobranza()
                Me.DgCuotas.DataSource = Me.myDataSet2.tables("detCobranza")
                Me.MakeTotalesCobranza()
            End If
        End If
    End Function

End Class
End Namespace
