' Event handlers for a Windows form that builds quote lines and their payment data. Validating a
' barcode in TextBox9 looks the product up, applies the user, duplicate, discontinued, offer,
' active and stock rules, binds the product data to the line fields, derives the gross price with
' IVA and a discount-adjusted net price, converts the last cost when the currencies differ, and
' fills the line amount. Editing the price in TxtMoneda4 reapplies the list-price floor, checks
' the discounted price against ultimocostociva and refills the amounts, so it relies on form
' fields such as precioventalista, ultimocostociva and cotizacionMP left by the last barcode
' validation. The rest handles arrow-key focus moves, a vendor lookup on '*', exchange-rate radio
' buttons, date validation, panel enabling and the detCobranza table layout. Option Compare Text
' makes every string comparison here case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Resources

Imports Funcion.vb2db

Imports BD

Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Runs only while saving is enabled and TextBox4, TextBox5 and TextBox7 are filled;
        ' otherwise leaving the barcode field does nothing at all.
        If Me.cmdGrabar.Enabled And TextBox4.Text <> "" And TextBox5.Text <> "" And TextBox7.Text <> "" Then
            ' A line needs some rate or currency: only when TextBox6, TxtMoneda1 and TxtMoneda2
            ' are all empty is the user sent back to TextBox6.
            If (TextBox6.Text = "" And TxtMoneda1.Text = "" And TxtMoneda2.Text = "") Then
                Mensaje("Ingrese una cotización por favor")
                TextBox6.Focus()
            Else
                If TextBox9.Text <> "" Then
                    ' Validar_Tabla returns the product key for the barcode; a result of 0 falls
                    ' to the Else branch further down, which reports that the code does not exist.
                    Dim codproducto As Long = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                    ' The Long is converted to Boolean, so any nonzero key counts as found.
                    If codproducto Then
                        ' Products whose rubro key matches the rubro numbered 13 may only be sold
                        ' by the one user whose description matches the fixed text below; any
                        ' other user gets the line cleared.
                        Dim rubro13 As Long = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "13", Principal.EmpCodigo, True)
                        Dim perfilAutorizado As Long = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "ROBERTO", Principal.EmpCodigo, True)
                        Dim rubroprod As Long = sentFuncion.Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODPRODUCTO", CStr(codproducto), Principal.EmpCodigo, True)
                        If rubro13 = rubroprod Then
                            If Principal.UsuCodigo <> perfilAutorizado Then
                                Mensaje("No puede vender este producto con su Usuario.")
                                Call limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                        ' From the first accepted product on, the document currency field can no
                        ' longer be edited.
                        TextBox6.ReadOnly = True
                        ' New lines stop at 20 rows; when EstadoDetalle is nonzero the limit check
                        ' is skipped.
                        If detPresupuestoVentas.Rows.Count = 20 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al lìmite de lineas: " & vbNewLine _
                                   & "** 20 líneas de detalle " & vbNewLine & _
                                   "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If
                        ' A new line starts with a quantity of 1, which the stock and amount
                        ' checks below then use.
                        If EstadoDetalle = 0 Then
                            Dim canNueva As Decimal = "1"
                            TxtMoneda3.Text = canNueva
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        End If
                        Dim i As Integer = detPresupuestoVentas.Rows.Count
                        For itemslinea = 1 To i
                            ' Duplicate check compares each row's "codigo" column with the typed
                            ' barcode, and applies only when EstadoDetalle is 0.
                            If detPresupuestoVentas.Rows(itemslinea - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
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
                        Dim discontinuado As Long = sentFuncion.Validar_Tabla("DISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                        ' A discontinued product only produces a warning with its discontinuation
                        ' date; the line still goes on.
                        If discontinuado = 1 Then
                            MessageBox.Show("Este producto está discontinuado desde: " & sentFuncion.Obtener_Fecha("FECHADISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo), "Producto Discontinuado")
                        End If
                        Dim ds As New DataSet
                        Dim dt As New DataSet
                        ' The product key is kept in TextBox9.Tag; the COSTOPP lookup, the stock
                        ' query and verexistencias below all read it from there.
                        TextBox9.Tag = codproducto
                        ds.Dispose()
                        ds.Clear()
                        ' With presupuestoboutique off, the boutique argument is True only when
                        ' TextBox17.Tag equals 24; with it on, the two flags are passed as True
                        ' and False.
                        If presupuestoboutique = False Then
                            Dim esboutique As Boolean = If(TextBox17.Tag = 24, True, False)
                            ds = sentPresupuestoVenta.Productos_Datos(codproducto, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, TextBox6.Tag, False, esboutique)
                        Else
                            ds = sentPresupuestoVenta.Productos_Datos(codproducto, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, TextBox6.Tag, True, False)
                        End If

                        Dim dtProd = ds.Tables(0)

                        ' An empty first table means no product is available for this branch, so
                        ' the line fields are cleared and focus returns to the barcode.
                        If Not dtProd.Rows.Count > 0 Then
                            Mensaje("No se encontro ningun producto o es exclusivo de otra sucursal")
                            TextBox9.Text = ""
                            TextBox10.Text = ""
                            TxtMoneda6.Text = ""
                            TxtMoneda5.Text = ""
                            TxtMoneda4.Text = ""
                            TxtMoneda3.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If

                        ' Bindings are cleared first because adding a second binding to the same
                        ' property of a control throws; without this a second barcode validation
                        ' would fail.
                        LimpiarDatabindsMoneda()
                        LimpiarDatabinds()
                        estadotxt.DataBindings.Clear()
                        TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.DESPRODUCTO"))
                        TextBox10.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                        TxtMoneda18.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                        TxtMoneda19.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEIVA"))
                        TxtMoneda20.DataBindings.Add(New Binding("Text", ds, "Table.COHEFICIENTEIVA"))
                        TxtMoneda21.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEDESCUENTO"))
                        TextBox19.DataBindings.Add(New Binding("Text", ds, "Table.NUMESTADOPRODUCTO"))
                        TextBox19.DataBindings.Add(New Binding("Tag", ds, "Table.PRODUCTOACTIVO"))
                        '*************estado****************
                        If TextBox19.Text.Trim = "OFE" Then
                            If porcen > 0 Then
                                Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                                TextBox9.Text = ""
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If

                        ' The bound PRODUCTOACTIVO value in the Tag equal to 0 means the product
                        ' is inactive, and the line is refused.
                        If TextBox19.Tag = 0 Then
                            Mensaje("Este producto ya está INACTIVO...")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If
                        Dim preciounitario As Decimal
                        Call DecimalCotizacionProducto()
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        ' For an exempt client the IVA percentage and coefficient are forced to 0,
                        ' which also sends the amount to TxtMoneda5 in the split further down.
                        Dim exento As Long = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CStr(TextBox2.Tag), Principal.EmpCodigo, True)
                        If (exento = 1) Then
                            TxtMoneda19.Text = 0
                            TxtMoneda20.Text = 0
                        End If
                        ' A new line starts the price at 0 before SugerirPrecio; when
                        ' EstadoDetalle is nonzero the price already on screen is kept in
                        ' preciounitario.
                        If EstadoDetalle = 0 Then
                            TxtMoneda4.Text = 0 ' será el precio sugerido, si es lista bajarlo a la grilla
                        Else
                            preciounitario = TxtMoneda4.Text
                        End If
                        SugerirPrecio(codproducto)
                        ' precioventalista is taken right after the suggestion, before any IVA is
                        ' added, and is the floor both price handlers enforce when ModificaPrecio
                        ' is 2.
                        precioventalista = TxtMoneda4.Text
                        codmoneda = TextBox6.Tag
                        Call CotizacionMonedaProducto()
                        'actualizar el precio segun cotizacion 
                        'ponemos la bruta final
                        Dim totser As Decimal
                        Dim tototros As Decimal
                        Dim porcendev As Decimal
                        Dim porcendesc As Decimal
                        Dim preciofinal As Decimal
                        Dim totdesc As Decimal
                        Dim ivacosto As Decimal
                        '************MODIFICAR PRECIO SEGUN COTIZACION*************
                        If TextBox11.Text = 1 Then
                            totser = TxtMoneda4.Text
                            If Principal.CALCIVA = 0 Then
                                tototros = TxtMoneda19.Text
                                ivacosto = TxtMoneda19.Text
                            Else
                                tototros = TxtMoneda22.Text
                                ivacosto = TxtMoneda22.Text
                            End If
                            '*********EXENTO*********
                            Dim veces As Long = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CStr(TextBox2.Tag), Principal.EmpCodigo, True)
                            ' Exempt clients get no IVA on the price even when the product rate is
                            ' set.
                            If veces = 1 Then
                                tototros = 0
                            End If
                            'neto para el descuento y el preciofinal
                            preciounitario = totser + (totser * tototros) / 100
                            preciobrutosiva = sentFuncion.Ajuste(preciounitario, canDecimales)
                            porcendev = TxtMoneda17.Text
                            porcendesc = TxtMoneda21.Text 'Porc desc LISt
                            preciofinal = TxtMoneda3.Text

                            ' CALCDESC 1 takes the discount from TxtMoneda17; any other value uses
                            ' the product's list discount from TxtMoneda21.
                            If Principal.CALCDESC = 1 Then
                                totdesc = porcendev
                            Else
                                totdesc = porcendesc
                            End If
                            ' Example: gross 121 with a 10 percent discount gives 121 - 12.1 =
                            ' 108.9 as precionetociva.
                            precionetociva = sentFuncion.Ajuste(preciobrutosiva - ((preciobrutosiva * totdesc) / 100), canDecimales)
                            TxtMoneda4.Text = preciobrutosiva
                            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        End If
                        ' Read back from the field so preciobrutosiva is the on-screen price
                        ' whether or not the IVA branch ran.
                        preciobrutosiva = TxtMoneda4.Text
                        ultimocosto = TxtMoneda18.Text

                        ' When the product currency (the CODMONEDA bound to TextBox10.Tag) differs
                        ' from the document currency in TextBox6.Tag, the last cost is rescaled by
                        ' TxtMoneda15 over TxtMoneda1; for example 50 with 2 and 4 gives 25.
                        If TextBox10.Tag <> TextBox6.Tag Then
                            ultimocosto = sentFuncion.Ajuste(ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text, canDecimales)
                        End If
                        TxtMoneda18.Text = ultimocosto
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                        Dim ultimoneto = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), Principal.EmpCodigo)
                        ' ivacosto is only set in the TextBox11 branch; otherwise it stays at its
                        ' default 0 and the cost with IVA equals COSTOPP. Example: 80 at 21 gives
                        ' 96.8.
                        ultimocostociva = ultimoneto + ((ultimoneto * ivacosto) / 100)
                        ultimocostociva = sentFuncion.Ajuste(ultimocostociva, canDecimales)
                        '***********MODIFICAR PRECIO SEGUN COTIZACION*************
                        dr = sentPresupuestoVenta.Producto_Sucursal(TextBox9.Tag, Principal.SucCodigo)
                        Dim cantidad As Decimal
                        Dim canCargada As Decimal
                        canCargada = TxtMoneda3.Text
                        ' Stock is checked only when StockNegativo is 0: a quantity of zero, or
                        ' less than the quantity asked for in TxtMoneda3, clears the line.
                        Do While dr.Read() = True
                            cantidad = dr.Item("cantidad")
                            If cantidad = 0 And StockNegativo = 0 Then
                                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                Call limpiarDetalle()
                                TextBox9.Focus()
                            Else
                                If TxtMoneda3.Text > cantidad And StockNegativo = 0 Then
                                    Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                    Call limpiarDetalle()
                                    TextBox9.Focus()
                                End If
                            End If
                        Loop
                        dr.Close()
                        ' The line amount is quantity times unit price, recalculated here because
                        ' the price and quantity may have changed above.
                        If Me.cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                            Dim c As Decimal = TxtMoneda3.Text
                            Dim d As Decimal = TxtMoneda4.Text
                            ' With ModificaPrecio 2 a price under the list price is raised back to
                            ' precioventalista before the amount is computed.
                            If ModificaPrecio = 2 Then
                                If d < precioventalista Then
                                    Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    d = precioventalista
                                    TxtMoneda4.Focus()
                                End If
                            End If
                            ' A zero IVA rate puts the amount in TxtMoneda5 and zeroes TxtMoneda6;
                            ' any other rate does the reverse. Example: quantity 3 at 10 gives 30
                            ' in one field and 0 in the other.
                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(c * d)
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(c * d)
                            End If
                            cotizacionMP = TxtMoneda1.Text
                            ' The dollar price is converted with TxtMoneda1; a converted unit
                            ' price of 100 or less is treated as no price. Example: 0.5 at 150
                            ' gives 75, so the line is cleared.
                            If d * cotizacionMP <= 100 Then 'el monto total viene en dolar
                                Mensaje("Este producto no tiene precio...Verifique!!!")
                                Call limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                        ' Stock details are shown only for new lines with a product key.
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            Call verexistencias(CLng(TextBox9.Tag))
                        End If
                    Else
                        ' Reached when the barcode lookup returned 0.
                        Call limpiarDetalle()
                        Mensaje("El codigo de producto no existe")
                        TextBox9.Focus()
                    End If

                Else
                    ' Clearing the barcode field clears the whole line.
                    Call limpiarDetalle()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the line after a manual price change, only while the save button shows one of the
    ''' two save captions; these compare case-insensitively.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                ' Empty quantity or price is set to 0 first, because converting an empty string to
                ' Decimal throws.
                If Me.TxtMoneda3.Text.Length = 0 Then
                    Me.TxtMoneda3.Text = 0
                End If
                If Me.TxtMoneda4.Text.Length = 0 Then
                    Me.TxtMoneda4.Text = 0
                End If
                Dim c As Decimal = Me.TxtMoneda3.Text
                Dim d As Decimal = Me.TxtMoneda4.Text
                ' Same list-price floor as in the barcode handler, but the field is reset through
                ' Text rather than TextoSQL.
                If ModificaPrecio = 2 Then
                    If d < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        Me.TxtMoneda4.Text = precioventalista
                        d = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If

                ' The final price is the entered price less the TxtMoneda17 percent, rounded to
                ' canDecimales. Example: 200 with 10 gives 180, then compared with ultimocostociva
                ' from the last barcode validation.
                If Me.TxtMoneda4.Text > 0 Then
                    preciofinal = Me.TxtMoneda4.Text - (Me.TxtMoneda4.Text * Me.TxtMoneda17.Text / 100)
                    preciofinal = Math.Round(preciofinal, canDecimales)
                    If preciofinal < ultimocostociva Then

                        ' Selling below cost asks for confirmation; an answer of "NO" or no answer
                        ' sets Linea to 1 and calls EliminarDetalle2.
                        Call mensajecosto()
                        If sino = "NO" Or sino = "" Then
                            Me.Linea = 1
                            Call EliminarDetalle2()
                        Else
                        End If

                    End If

                End If

                ' Splits the amount by IVA rate exactly as the barcode handler does, using
                ' TextoText for display.
                If Me.TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoText(c * d)
                    Me.TxtMoneda6.Text = 0
                Else
                    Me.TxtMoneda5.Text = 0
                    TxtMoneda6.TextoText(c * d)
                End If

                ' Same minimum-price rule as the barcode handler: unit price times TxtMoneda1 must
                ' exceed 100.
                cotizacionMP = TxtMoneda1.Text
                If d * cotizacionMP <= 100 Then 'el monto total viene en dolar
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    Call limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If


        End If
    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        ' Enter moves focus on to TxtMoneda11; only a key code of 0 is swallowed.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Windows.Forms.Keys.Enter Then
            Me.TxtMoneda11.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        ' Any change to this field refreshes the totals through MakeTotales.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Each call replaces detCobranza with a new, empty table, so rows already held are dropped;
    ''' Importe and Vencimiento hold strings, so callers store formatted text rather than numbers
    ''' and dates.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim col1 As DataColumn = New DataColumn("Lin", GetType(Long)) ' 0
        Dim col2 As DataColumn = New DataColumn("Cuota", GetType(Long)) ' 1
        Dim col3 As DataColumn = New DataColumn("Importe", GetType(String)) ' 2
        Dim col4 As DataColumn = New DataColumn("Vencimiento", GetType(String)) ' 3
        detCobranza.Columns.Add(col1)
        detCobranza.Columns.Add(col2)
        detCobranza.Columns.Add(col3)
        detCobranza.Columns.Add(col4)
    End Function

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Up and Down move focus between header fields; Up goes to TextBox6 and Down to TextBox7.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' Up moves to TextBox17 and Down to TextBox4.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        ' Up moves to TextBox3 and Down to TextBox5.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    'fecha comprobante
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Checked only while saving is enabled; a valid date is rewritten through CDate so the
        ' field holds the date as formatted by the current culture.
        If Me.cmdGrabar.Enabled Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If

            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If
    End Sub


    'moneda

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        ' Up moves to TextBox5 and Down to TextBox2.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    'Cotizacion 1
    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        ' Up moves to TextBox4 and Down to TextBox5.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    'Cotizacion 2
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up goes to TxtMoneda17 only when it can be edited; otherwise focus goes to
                ' TextBox5.
                If TxtMoneda17.ReadOnly = False Then
                    TxtMoneda17.Focus()
                Else
                    TextBox5.Focus()
                End If

            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub


    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        ' The first rate is copied from the chosen button's Tag, and only while saving is enabled,
        ' so browsing a saved record leaves it unchanged.
        If Me.cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        ' Same as the buy-rate button, but copies the sell rate from this button's Tag.
        If Me.cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        ' The second rate field follows the same rule, taking the Tag of the chosen button.
        If Me.cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        ' Sell-rate counterpart for the second rate field.
        If Me.cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DehabilitarPaneles()
        ' Disables the same four containers that HabilitarPaneles enables, so the two must be kept
        ' in step.
        Me.GroupBox1.Enabled = False
        Me.GroupBox3.Enabled = False
        Me.GroupBox4.Enabled = False
        Me.Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        ' Re-enables exactly the containers DehabilitarPaneles turns off.
        Me.GroupBox1.Enabled = True
        Me.GroupBox3.Enabled = True
        Me.GroupBox4.Enabled = True
        Me.Panel2.Enabled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Enter moves on to TxtMoneda17; '*' opens the vendor lookup instead of being typed.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Windows.Forms.Keys.Enter Then
            TxtMoneda17.Focus()
        End If
        If tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means nothing was chosen, so the field keeps its vendor; otherwise the
            ' key goes to the Tag, the number to the Text and the name to Label29.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Setting tecla to 0 makes the check below swallow the '*' so it never reaches the
            ' field.
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        ' Up moves to TextBox2 and Down to TxtMoneda17.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub


End Class
End Namespace
