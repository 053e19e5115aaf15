' Handles the entry events of a sales quote form, mostly for one detail line at a time. A barcode
' typed in TextBox9 is looked up, and its price, VAT and state data are bound into hidden fields.
' That data is checked, converted into the quote's currency, and turned into a line amount in
' either the exempt or the taxed column. Most handlers act only while cmdGrabar is enabled, and
' some only while its caption is "&Grabar" or "&GrabarMod.". Module-level values are shared
' between handlers: EstadoDetalle, precioventalista and porcen, plus ModificaPrecio and the other
' settings that CargarPresupuestoConfig reads from the configuration row. The rest handles
' arrow-key navigation between header fields, keeps the radio buttons in step with the 0/1 flags
' in TextBox11 and TextBox13, and runs the print prompt.
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports FacturacionElectronica
Imports System.Data.Sql
Namespace stock
Partial Public Class PresupuestoVenta
    Inherits System.Windows.Forms.Form
#Region "Eventos del Formulario..."
    ''' <summary>
    ''' Runs when the barcode field loses focus, and only while saving is enabled and TextBox4,
    ''' TextBox5 and TextBox7 hold values, so a detail line cannot be priced before the header is
    ''' filled.
    ''' </summary>
    Private Sub TextBox9_Validated(sender As Object, e As System.EventArgs) Handles TextBox9.Validated
        Dim codprod As Long
        Dim cant As Integer
        If Me.cmdGrabar.Enabled = True And TextBox4.Text <> "" And TextBox5.Text <> "" And TextBox7.Text <> "" Then
            ' A product is only looked up when at least one of TextBox6, TxtMoneda1 or TxtMoneda2
            ' has a value; if all three are empty the user is sent back to TextBox6.
            If TextBox6.Text = "" And TxtMoneda1.Text = "" And TxtMoneda2.Text = "" Then
                Mensaje("Ingrese una cotización por favor")
                TextBox6.Focus()
            Else
                If TextBox9.Text <> "" Then
                    ' Looks up CODPRODUCTO in PRODUCTOS by barcode for the current company; a
                    ' result of 0 is treated as "not found" and falls to the Else branch that
                    ' clears the line.
                    codprod = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                    If codprod <> 0 Then
                        ' Once a valid product is accepted, the currency field is locked, so later
                        ' lines are priced in the same currency.
                        TextBox6.ReadOnly = True
                        Dim descuento As Decimal
                        ' EstadoDetalle 0 is the new-line mode, where quantity starts at 1; in any
                        ' other mode the quantity already on screen is kept.
                        If EstadoDetalle = 0 Then
                            cant = 1
                            TxtMoneda3.Text = cant
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        End If
                        Dim totfilasdet As Integer
                        totfilasdet = detPresupuestoVentas.Rows.Count
                        ' Rows are scanned for the same barcode in the codigo column. Duplicates
                        ' are rejected only in new-line mode, so editing an existing row does not
                        ' collide with itself.
                        For n = 1 To totfilasdet  'Controla que no se dimite el mismo codigo dos veces...
                            If detPresupuestoVentas.Rows(n - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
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
                        Dim dsvalidaprecio As New DataSet
                        Dim dsventa As New DataSet
                        ' Keeps the internal product code on the barcode box, separate from the
                        ' barcode text the user typed.
                        TextBox9.Tag = codprod
                        dsvalidaprecio.Dispose()
                        dsvalidaprecio.Clear()
                        ' Product data depends on product, company, branch, customer type and the
                        ' currency code held in TextBox6.Tag, so the same product can return
                        ' different prices for different customers or currencies.
                        dsvalidaprecio = sentPresupuestoVenta.Productos_Datos(codprod, EmpCodigo, SucCodigo, tipocliente, TextBox6.Tag)
                        ' Existing bindings must be removed before the Add calls below, because
                        ' DataBindings.Add throws when a control property already has a binding.
                        LimpiarDatabindsMoneda()
                        LimpiarDatabinds()
                        estadotxt.DataBindings.Clear()
                        ' Each binding points at the first row of "Table". TextBox10.Tag receives
                        ' the product's own currency code, which is compared with the quote
                        ' currency further down.
                        TextBox10.DataBindings.Add(New Binding("Text", dsvalidaprecio, "Table.DESPRODUCTO"))
                        TextBox10.DataBindings.Add(New Binding("Tag", dsvalidaprecio, "Table.CODMONEDA"))
                        TxtMoneda18.DataBindings.Add(New Binding("Text", dsvalidaprecio, "Table.ULTIMOCOSTO"))
                        TxtMoneda19.DataBindings.Add(New Binding("Text", dsvalidaprecio, "Table.PORCENTAJEIVA"))
                        TxtMoneda20.DataBindings.Add(New Binding("Text", dsvalidaprecio, "Table.COHEFICIENTEIVA"))
                        TxtMoneda21.DataBindings.Add(New Binding("Text", dsvalidaprecio, "Table.PORCENTAJEDESCUENTO"))
                        TextBox19.DataBindings.Add(New Binding("Text", dsvalidaprecio, "Table.NUMESTADOPRODUCTO"))
                        TextBox19.DataBindings.Add(New Binding("Tag", dsvalidaprecio, "Table.PRODUCTOACTIVO"))
                        ' "OFE" in the product state marks an offer. While a discount percentage
                        ' (porcen) is set, such a product is refused and the barcode is cleared.
                        If TextBox19.Text.Trim = "OFE" Then
                            If porcen > 0 Then
                                Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                                TextBox9.Text = ""
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                        ' PRODUCTOACTIVO 0 means the product is inactive, and it cannot be added.
                        If TextBox19.Tag = 0 Then
                            Mensaje("Este producto ya está INACTIVO...")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If
                        DecimalCotizacionProducto()
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        ' For a VAT-exempt customer, both the VAT percentage and the coefficient
                        ' are forced to 0. This makes the amount calculation below put the line in
                        ' the exempt column.
                        If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo) = 1 Then
                            TxtMoneda19.Text = 0
                            TxtMoneda20.Text = 0
                        End If
                        ' preciolista only receives a value in edit mode, taken from the price
                        ' already on screen before SugerirPrecio runs.
                        Dim preciolista As Decimal ' Lo utilizo en promociones
                        If EstadoDetalle = 0 Then
                            TxtMoneda4.Text = 0
                        Else
                            preciolista = TxtMoneda4.Text ' Lo utilizo en promociones
                        End If

                        SugerirPrecio(codprod)
                        ' The suggested price is captured here as the minimum allowed price that
                        ' the ModificaPrecio checks compare against.
                        precioventalista = TxtMoneda4.Text
                        codmoneda = TextBox6.Tag
                        CotizacionMonedaProducto()
                        ' TextBox11 = 1 means prices are entered including VAT, so the list price
                        ' is grossed up. For example, price 100 with rate 10 gives 100 +
                        ' 100*10/100 = 110, rounded by Ajuste to canDecimales. CALCIVA 0 takes the
                        ' rate from TxtMoneda19, and any other value takes it from TxtMoneda22.
                        If TextBox11.Text = 1 Then
                            Dim pruducto As Decimal
                            Dim preciolistconiva As Decimal
                            Dim pcoheficienteiva As Decimal
                            pruducto = TxtMoneda4.Text
                            If CALCIVA = 0 Then
                                pcoheficienteiva = TxtMoneda19.Text
                            Else
                                pcoheficienteiva = TxtMoneda22.Text
                            End If
                            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo) = 1 Then
                                pcoheficienteiva = 0
                            End If

                            preciolistconiva = pruducto + ((pruducto * pcoheficienteiva) / 100)
                            preciolistconiva = sentFuncion.Ajuste(preciolistconiva, canDecimales)
                            TxtMoneda4.TextoSQL(preciolistconiva)
                        End If
                        ' Read again after the gross-up, so the minimum-price check compares like
                        ' with like when prices include VAT.
                        precioventalista = TxtMoneda4.Text
                        ultimocosto = TxtMoneda18.Text

                        ' When the product's currency differs from the quote currency, the last
                        ' cost is rescaled as cost × TxtMoneda15 / TxtMoneda1 and then rounded.
                        ' For example, cost 10 with 8 and 2 gives 40. A TxtMoneda1 of 0 makes the
                        ' Decimal division throw.
                        If TextBox10.Tag <> TextBox6.Tag Then 'Esto se pone por si cambia la moneda original del Producto
                            ultimocosto = sentFuncion.Ajuste((ultimocosto * TxtMoneda15.Text) / TxtMoneda1.Text, canDecimales)
                        End If
                        TxtMoneda18.Text = ultimocosto
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                        '*******************Calculo de Importe Neto**************************
                        If Me.cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then   'Esto se pone por si cambio la moneda original del detalle del comprobante
                            ' Line amount is quantity × price, for example 3 × 20 = 60. It goes to
                            ' TxtMoneda5 when the VAT percentage is 0, and to TxtMoneda6
                            ' otherwise. The other column is zeroed so a line never counts in
                            ' both.
                            Dim prod As Decimal = TxtMoneda3.Text
                            Dim prec As Decimal = TxtMoneda4.Text
                            ' With ModificaPrecio = 2, a price below the suggested list price is
                            ' replaced by that list price and focus returns to the price box.
                            If ModificaPrecio = 2 Then 'Para que no pueda ingresar precio menor al sugerido si lo tengo configurado
                                If prec < precioventalista Then
                                    Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    TxtMoneda4.Focus()
                                End If
                            End If

                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL((prod * prec))
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL((prod * prec))
                            End If
                        End If
                        '*****************Fin calculo Importe **********************
                    Else
                        ' Unknown barcode: the detail line is cleared before the message is shown.
                        limpiarDetalle()
                        Mensaje("El codigo de producto no existe")
                        TextBox9.Focus()
                    End If
                Else
                    ' An empty barcode clears the detail line without any message.
                    limpiarDetalle()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recalculates the line amount whenever the price is edited. Empty quantity or price are
    ''' turned into 0 first, so the Decimal conversions below do not fail on blank text.
    ''' </summary>
    Private Sub txtmoneda4_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda4.Validated
        Dim prod As Decimal
        Dim prec As Decimal
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                'si no ingreso el stock calculado lo deja en 0
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                'si no ingreso el precio  lo deja en 0
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                prod = TxtMoneda3.Text
                prec = TxtMoneda4.Text


                ' Same minimum-price rule as in the barcode handler. Here the local price is also
                ' reset, so the amount below uses the corrected price.
                If ModificaPrecio = 2 Then 'Para que no pueda ingresar precio menor al sugerido si lo tengo configurado
                    If prec < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.Text = precioventalista
                        prec = precioventalista
                        TxtMoneda4.Focus()

                    End If
                End If
                ' Same split as the barcode handler: a VAT percentage of 0 puts quantity × price
                ' in TxtMoneda5, and any other value puts it in TxtMoneda6.
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoText(prod * prec)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoText(prod * prec)
                End If

                ' The price is multiplied by the rate in TxtMoneda1, and a result of 195 or less
                ' clears the whole line. For example, 50 × 3 = 150 is rejected, while 100 × 3 =
                ' 300 passes.
                cotizacionMP = TxtMoneda1.Text
                If (prec * cotizacionMP) <= 195 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Enter (13) moves focus to TxtMoneda11. A key code of 0 marks the key as handled so nothing
    ''' is typed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda11.Focus() 'saltar al proximo texbox          
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Totals are rebuilt each time this field is left, so they follow the value just entered.
    ''' </summary>
    Private Sub txtmoneda10_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda10.Validated

        MakeTotales()
    End Sub
#End Region
    ''' <summary>
    ''' Builds a fresh detCobranza table on each call, replacing any earlier one and its rows.
    ''' Importe and Vencimiento are stored as text, not as numbers or dates.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim ColCuota As DataColumn
        Dim ColLin As DataColumn
        Dim ColVto As DataColumn
        Dim ColImporte As DataColumn
        ColLin = New DataColumn("Lin", GetType(System.Int64))
        ColCuota = New DataColumn("Cuota", GetType(System.Int64))
        ColImporte = New DataColumn("Importe", GetType(System.String))
        ColVto = New DataColumn("Vencimiento", GetType(System.String))
        detCobranza.Columns.Add(ColLin)
        detCobranza.Columns.Add(ColCuota)
        detCobranza.Columns.Add(ColImporte)
        detCobranza.Columns.Add(ColVto)

    End Function
    ''' <summary>
    ''' Up and Down arrows move between header fields. Each header box has its own handler defining
    ''' the field above and below it.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up ' se va al codido de venta
                TextBox17.Focus()
            Case Keys.Down ' se va a la cotizacion de la moneda1
                TextBox4.Focus()
        End Select

    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up ' se va al codigo de la moneda 
                TextBox3.Focus()
            Case Keys.Down ' se va a fechaentrada 
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Checked only while saving is enabled. A valid date is rewritten through CDate, so the box
    ''' shows it in the current culture's date format.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
                Exit Sub
            End If
        End If
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'se va a fecha de venta
                TextBox5.Focus()
            Case Keys.Down ' se va al codigo del cliente
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up ' se va al codigo de la moneda 
                TextBox4.Focus()
            Case Keys.Down ' se va a cotizacion2 
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes to the discount field only when the seller is allowed to edit it (not read-only);
    ''' otherwise it skips to the date field.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up ' se va al codigo de la moneda cotizacion1
                If TxtMoneda17.ReadOnly = False Then 'Si permito que el vendedor modifique el descuento
                    TxtMoneda17.Focus()
                Else
                    TextBox5.Focus()
                End If

            Case Keys.Down ' se va al codvendedor
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Each exchange-rate radio button keeps its rate in Tag. Checking one copies that rate into
    ''' the matching rate box and reformats it. This happens only while editing, so loading a saved
    ''' quote does not overwrite the stored rate.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled Then

            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

        End If
    End Sub
    Private Sub rbCotizacion1Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Venta.CheckedChanged

        If Me.cmdGrabar.Enabled Then

            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion2Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled Then

            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)

        End If

    End Sub
    Private Sub rbCotizacion2Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled Then

            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub
    Private Sub TxtMoneda13_TextChanged(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Disables the same four containers that HabilitarPaneles re-enables, so the two must be kept
    ''' in step when the layout changes.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False

    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True
    End Sub
    ''' <summary>
    ''' Enter moves to the discount field. '*' (42) opens the seller lookup, and the chosen key in
    ''' Campo_clave_tablas is used to fill the seller number into the box and the seller name into
    ''' Label29. Setting KeyAscii to 0 keeps the '*' out of the text.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda17.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            buscar_tabla("VENDEDOR", "DESVENDEDOR",
                                                                            "CODVENDEDOR", "NUMVENDEDOR")
            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR",
                                                               "CODVENDEDOR", Campo_clave_tablas, Principal.EmpCodigo)
            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR",
                                                                "CODVENDEDOR", Campo_clave_tablas, Principal.EmpCodigo)
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case Keys.Up  'Se va al codigo de la moneda cotizacion 2
                TextBox2.Focus()
            Case Keys.Down ' Se va al descuento
                TxtMoneda17.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The seller code is upper-cased before validation. Label29 is cleared so a stale name never
    ''' stays next to a new code. The validation result is then shown through Mensaje.
    ''' </summary>
    Private Sub TextBox7_Validated(sender As Object, e As System.EventArgs) Handles TextBox7.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""

                Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR",
                                                                         EmpCodigo))
            End If

        End If
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdGrabar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in the discount field hands focus to txtFocus.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up  'Se va al vendedor 
                TextBox7.Focus()
            Case Keys.Down  'Se va al detalledet - producto
                TextBox9.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The VAT-included flag (TextBox11 = 1 when RadioButton3 is checked) is only written while the
    ''' detail is empty. Once rows exist, the prices already entered depend on it, and the user only
    ''' gets a message.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        Dim filas As Integer
        If Me.cmdGrabar.Enabled And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton3.Checked Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                filas = detPresupuestoVentas.Rows.Count
                If filas > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of RadioButton3: checking RadioButton4 writes 0 to TextBox11, under the same
    ''' empty-detail rule.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        Dim filas As Integer

        If Me.cmdGrabar.Enabled And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton4.Checked Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                filas = detPresupuestoVentas.Rows.Count
                If filas > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")

                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' TextBox13 ends up 1 when RadioButton2 is the checked option and 0 when RadioButton1 is.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If Me.cmdGrabar.Enabled Then

            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
            Else
                TextBox13.Text = "1"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps the radio pair in step when TextBox11 is set from code or data. Val turns any
    ''' non-numeric text into 0, which selects RadioButton4.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged

        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False

        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True

        End If

    End Sub

    ''' <summary>
    ''' Same mirroring for TextBox13: 1 selects RadioButton2, and anything else selects
    ''' RadioButton1.
    ''' </summary>
    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True

        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False

        End If
    End Sub
    ''' <summary>
    ''' Loads the company's quote settings into module fields; if several rows come back, the last
    ''' one read wins. Any read or conversion error is swallowed and leaves the earlier values in
    ''' place, while the reader is closed in Finally. The outer Try covers a failure in
    ''' BuscarConfiguracion itself.
    ''' </summary>
    Public Sub CargarPresupuestoConfig()

        Try
            dr = sentPresupuestoVenta.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")

                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up ' Se va al precio
                TxtMoneda4.Focus()
            Case Keys.Down ' se va al importe con iva
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'se va a cotizacion 
                TextBox4.Focus()
            Case Keys.Down 'se va a codigo de la moneda cotizacion2
                TextBox6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' A blank quantity becomes 0, so later Decimal conversions of this box do not fail.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation before printing. When a discount is set, confirmarImpresiondescuento
    ''' runs first, after sino is reset. The printer comes from the last row returned for this
    ''' document type, machine IP, company and branch. A blank printer name stops printing with a
    ''' message. The dialog form is disposed on both answers.
    ''' </summary>
    Private Sub ImprimirPresupuesto()
        Dim Form As New frmMensaje
        Form.lblMensaje.Text = "Desea imprimir este Presupuesto ??"
        Form.ShowDialog()
        If Form.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            nomImpresora = ""
            Try
                dr = sentdetpc.Ultimo(Me.TextBox3.Tag, Principal.IpMaquinaImp, EmpCodigo, SucCodigo)
                Try
                    While dr.Read
                        nomImpresora = dr("impresora")
                    End While
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")

            Else
                ImpPresupuesto(nomImpresora)
            End If
        End If
        Form.Dispose()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarPresupuestoXNumero()
    End Sub

    ''' <summary>
    ''' Opens the product search, then rebinds TextBox9 to the NUMCODIGO column of the row keyed by
    ''' Campo_clave_tablas. The bindings are cleared first, because a second Text binding on the box
    ''' would throw.
    ''' </summary>
    Public Sub buscar()
        Dim dsventa As New DataSet
        buscar_producto()
        TextBox9.DataBindings.Clear()
        dsventa.Dispose()
        dsventa.Clear()
        dsventa = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", dsventa, "Table.NUMCODIGO"))
    End Sub
End Class
End Namespace
