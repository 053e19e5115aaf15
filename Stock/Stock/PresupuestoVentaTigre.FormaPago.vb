' Handles the detail-line entry and header fields of a sales budget form. Validating a barcode in
' TextBox9 looks up the product and runs it through user, line-limit, duplicate, offer, inactive
' and stock checks. It then binds the product data to the detail boxes and computes a price:
' suggested, optionally raised by IVA, converted by exchange rate, and compared with cost. Editing
' the price in TxtMoneda4 repeats the list-price floor, cost and minimum-amount checks. Most
' handlers act only while cmdGrabar is enabled, and they share form-level state such as
' precioventalista, ultimocostociva, EstadoDetalle and the rate in TxtMoneda1. Option Compare Text
' makes every string comparison here, such as "OFE" or the duplicate-code test, case-insensitive.
Option Compare Text
Imports vb = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports BaseDeDatos.ClsSentencias
Imports System.Math
Namespace stock
Partial Public Class PresupuestoVentaTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one detail line from the barcode typed in TextBox9, filling description, quantity,
    ''' price, cost and the amount boxes; each rejection shows a message, clears or refocuses the
    ''' entry and stops, so later steps assume every earlier check passed.
    ''' </summary>
    Private Sub TextBox9_Validated(sender As Object, e As System.EventArgs) Handles TextBox9.Validated
        Dim codigoproducto As Long
        Dim codigorubro As Long
        Dim codigousuario As Long
        Dim ProductoUsuario As Long
        Dim PrecioVenta As Decimal
        Dim dtDetalle As DataSet
        Dim dtProductoUS As DataSet
        Dim correlativo As String

        Dim cantidad As Decimal
        Dim cantidadOriginal As Decimal
        Dim pu As Decimal
        Dim cartidadcosto As Decimal
        Dim ivaAdic As Decimal
        Dim ivaProd As Decimal

        ' Nothing happens unless saving is enabled and the header boxes TextBox4, TextBox5 and
        ' TextBox7 are filled; at least one of the currency or rate boxes must then be set before
        ' a product is accepted.
        If cmdGrabar.Enabled = True And TextBox4.Text <> "" And TextBox5.Text <> "" And TextBox7.Text <> "" Then
            If TextBox6.Text = "" And TxtMoneda1.Text = "" And TxtMoneda2.Text = "" Then
                Mensaje("Ingrese una cotización por favor")
                TextBox6.Focus()
            Else

                If Not TextBox9.Text = Nothing Then
                    ' Validar_Tabla maps the barcode to CODPRODUCTO; a result of 0 means no
                    ' product matched and sends control to the "does not exist" branch at the end.
                    codigoproducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True) '"CODPRODUCTO"
                    If codigoproducto <> 0 Then
                        ' Products whose rubro is the one numbered 13 may only be sold by the user
                        ' found under DESUSUARIO "USUARIOA"; any other logged-in UsuCodigo is
                        ' refused.
                        codigorubro = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", 13, EmpCodigo, True)
                        codigousuario = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "USUARIOA", EmpCodigo, True)
                        ProductoUsuario = sentFuncion.Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODPRODUCTO", CStr(codigoproducto), EmpCodigo, True)
                        If codigorubro = ProductoUsuario Then
                            If Not UsuCodigo = codigousuario Then
                                Mensaje("No puede vender este producto con su Usuario.")
                                Call limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                        ' Once a product is being loaded, the document currency in TextBox6 is
                        ' locked, so all lines share the same currency and the conversions below
                        ' stay consistent.
                        TextBox6.ReadOnly = True


                        ' The 20-line cap applies only when adding (EstadoDetalle = 0); modifying
                        ' an existing line at the cap is still allowed.
                        If detPresupuestoVentas.Rows.Count = 20 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "** 20 líneas de detalle " & vbCrLf & "grabe este comprobante.!!!", vb.MsgBoxStyle.Critical, "Ventas")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If

                        ' New lines start with quantity 1; in modify mode the quantity already
                        ' shown in TxtMoneda3 is kept.
                        If EstadoDetalle = 0 Then
                            Dim cantidadInicial As Decimal = 1
                            TxtMoneda3.Text = CStr(cantidadInicial)
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)

                        End If

                        'busca si ya lo cargo
                        Dim fila As Integer
                        ' Rows are indexed from 0, hence fila - 1; the duplicate check compares
                        ' the "codigo" column with the barcode text and, like the cap, is skipped
                        ' in modify mode.
                        For fila = 1 To detPresupuestoVentas.Rows.Count
                            If detPresupuestoVentas.Rows(fila - 1)("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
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
                        dtDetalle = New DataSet 'define nuevo Dataset 
                        dtProductoUS = New DataSet 'define nuevo Dataset 
                        TextBox9.Tag = codigoproducto
                        dtDetalle.Dispose() 'borra la tabla 
                        dtDetalle.Clear() 'elimina las filas de la tabla
                        ' Fetches the product row priced for the customer type (tipocliente) and
                        ' the document currency held in TextBox6.Tag; the bindings below read
                        ' column values from its "Table".
                        dtDetalle = sentPresupuestoVenta.Productos_Datos(codigoproducto, EmpCodigo, SucCodigo, tipocliente, TextBox6.Tag, False, False) 'trae datos

                        ' Existing bindings are removed first because WinForms throws when a
                        ' second binding is added for the same property of a control, and this
                        ' handler runs once per product.
                        LimpiarDatabindsMoneda() 'BORRA LOS DATABIND 
                        LimpiarDatabinds() 'BORRA LOS DATABIND 
                        estadotxt.DataBindings.Clear() 'la MATA de la DETAIL
                        TextBox10.DataBindings.Add(New Binding("Text", dtDetalle, "Table.DESPRODUCTO")) 'conecta con el DT
                        TextBox10.DataBindings.Add(New Binding("Tag", dtDetalle, "Table.CODMONEDA")) 'conecta con el DT

                        '''cotizacion
                        'moneda ultimo costo
                        TxtMoneda18.DataBindings.Add(New Binding("Text", dtDetalle, "Table.ULTIMOCOSTO")) 'conecta con el DT
                        'moneda porcentaje iva
                        TxtMoneda19.DataBindings.Add(New Binding("Text", dtDetalle, "Table.PORCENTAJEIVA")) ' conecta con el DT
                        'moneda coeficientte iva
                        TxtMoneda20.DataBindings.Add(New Binding("Text", dtDetalle, "Table.COHEFICIENTEIVA")) ' conecta con el DT
                        'moneda porcentaje descuento
                        TxtMoneda21.DataBindings.Add(New Binding("Text", dtDetalle, "Table.PORCENTAJEDESCUENTO")) ' conecta con el DT

                        TextBox19.DataBindings.Add(New Binding("Text", dtDetalle, "Table.NUMESTADOPRODUCTO")) 'conecta con el DT de estado prducto
                        TextBox19.DataBindings.Add(New Binding("Tag", dtDetalle, "Table.PRODUCTOACTIVO")) 'conecta con el DT de estado prducto

                        ' An offer product cannot be combined with a global discount: when porcen
                        ' is above zero the line is rejected.
                        If TextBox19.Text.Trim = "OFE" Then
                            If porcen > 0 Then
                                Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                                TextBox9.Text = ""
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                        ' Processing stops after this message.
                        If TextBox19.Tag = 0 Then
                            ' TextBox19.Tag is bound to PRODUCTOACTIVO, so a 0 there stops the
                            ' line before any price is computed.
                            Mensaje("Este producto ya está INACTIVO...")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If
                        Call DecimalCotizacionProducto()
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                        '19/01/2018
                        'Validar si el cliente es exento
                        If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CStr(TextBox2.Tag), EmpCodigo, True) = 1 Then
                            ' For an exempt customer both the IVA percentage and its coefficient
                            ' are cleared, which also sends the line amount to TxtMoneda5 further
                            ' down.
                            TxtMoneda19.Text = CStr(0)
                            TxtMoneda20.Text = CStr(0)
                        End If


                        ' A new line starts with price 0 so SugerirPrecio supplies it; in modify
                        ' mode the current price is read first.
                        If EstadoDetalle = 0 Then
                            TxtMoneda4.Text = CStr(0)
                        Else 'modificar detalle

                            PrecioVenta = CDec(TxtMoneda4.Text)
                        End If


                        Call SugerirPrecio(codigoproducto) 'compara el precio original con el de lista segun Cliente y Moneda 
                        ' The value left in TxtMoneda4 after SugerirPrecio becomes
                        ' precioventalista, the floor later enforced when ModificaPrecio is 2.
                        precioventalista = TxtMoneda4.Text 'para verificación 
                        codmoneda = TextBox6.Tag
                        ' comprueba la cotizacion del precio de lista respecto pesos 
                        Call CotizacionMonedaProducto()

                        'cotizacion 1
                        If TextBox11.Text = 1 Then
                            ' TextBox11 is set to 1 by RadioButton3 before any detail exists; in
                            ' that case the price is grossed up by IVA here.
                            Dim Precio As Decimal
                            Dim preciofinal As Decimal
                            Dim iva As Decimal
                            Precio = TxtMoneda4.Text

                            '19/01/2018
                            'Verificar si calcular iva modifica precio
                            'Cotizacion
                            If CALCIVA = 0 Then
                                ' ivaAdic always gets the rate, even for exempt customers, because
                                ' it is used below to add IVA to the cost; only iva is zeroed for
                                ' exemption.
                                iva = TxtMoneda19.Text
                                ivaAdic = TxtMoneda19.Text
                            Else ' de MONEDA 22  calculo de iva incluido 
                                iva = TxtMoneda22.Text
                                ivaAdic = TxtMoneda22.Text
                            End If

                            'Validar si el cliente es exento
                            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CStr(TextBox2.Tag), EmpCodigo, True) = 1 Then
                                iva = 0
                            End If

                            ' Example: Precio 100 and iva 21 give 100 + 2100/100 = 121, then
                            ' Ajuste rounds it to canDecimales.
                            preciofinal = Precio + (Precio * iva) / 100

                            preciofinal = sentFuncion.Ajuste(preciofinal, canDecimales)
                            TxtMoneda4.TextoSQL(preciofinal)

                        End If


                        'Costo pp
                        precioventalista = TxtMoneda4.Text
                        ' The precioventalista capture is repeated because the IVA step may have
                        ' changed TxtMoneda4. When the product currency (TextBox10.Tag, bound to
                        ' CODMONEDA) differs from the document currency, the last cost is rescaled
                        ' as cost × TxtMoneda15 / TxtMoneda1; for example 10 × 300 / 150 = 20.
                        ultimocosto = TxtMoneda18.Text
                        If (TextBox10.Tag <> TextBox6.Tag) Then
                            ultimocosto = sentFuncion.Ajuste((ultimocosto * TxtMoneda15.Text) / TxtMoneda1.Text, canDecimales)
                        End If
                        TxtMoneda18.Text = CStr(ultimocosto)

                        TxtMoneda18.TextoSQL(TxtMoneda18.Text) 'actualiza la moneda ultimo costo


                        Dim ultimocostoPP As Decimal 'variable para restar
                        ' COSTOPP gets the same currency rescaling and then IVA via ivaAdic, e.g.
                        ' 50 at 21% gives 60.5; the result, ultimocostociva, is the cost floor
                        ' checked in txtmoneda4_Validated.
                        ultimocostoPP = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) '"COSTOPP"
                        'cotizacion 1
                        If TextBox10.Tag <> TextBox6.Tag Then
                            ultimocostoPP = sentFuncion.Ajuste((ultimocostoPP * TxtMoneda15.Text) / TxtMoneda1.Text, canDecimales)
                        End If
                        ultimocostociva = ultimocostoPP + (ultimocostoPP * ivaAdic) / 100
                        ultimocostociva = sentFuncion.Ajuste(ultimocostociva, canDecimales)

                        ' Each stock row for this branch is checked; with StockNegativo = 0, a
                        ' zero quantity or a requested quantity above stock clears the line, while
                        ' a nonzero StockNegativo allows selling without stock.
                        dr = sentPresupuestoVenta.Producto_Sucursal(TextBox9.Tag, SucCodigo)
                        cartidadcosto = TxtMoneda3.Text
                        While dr.Read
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
                        End While
                        dr.Close()

                        ' The line amount goes to one of two boxes: TxtMoneda5 when the IVA
                        ' percentage is 0, otherwise TxtMoneda6. For example, quantity 3 at 12.50
                        ' gives 37.50.
                        If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                            Dim cantidaddet As Decimal
                            Dim preciodet As Decimal

                            cantidaddet = TxtMoneda3.Text
                            preciodet = TxtMoneda4.Text
                            ' With ModificaPrecio = 2 a price under the list price is put back to
                            ' precioventalista.
                            If ModificaPrecio = 2 Then ' si  modifica precios 
                                If preciodet < precioventalista Then
                                    Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    TxtMoneda4.Focus()
                                End If
                            End If

                            If TxtMoneda19.Text = 0 Then 'iva incluido
                                TxtMoneda5.TextoSQL(cantidaddet * preciodet)
                                TxtMoneda6.Text = CStr(0)
                            Else
                                TxtMoneda5.Text = CStr(0)
                                TxtMoneda6.TextoSQL(cantidaddet * preciodet)
                            End If
                            cotizacionMP = TxtMoneda1.Text
                            ' A line whose price times the rate in TxtMoneda1 is 100 or less
                            ' counts as unpriced; for example 0.5 × 150 = 75 is rejected, while 1
                            ' × 150 = 150 passes.
                            If preciodet * cotizacionMP <= 100 Then
                                Mensaje("Este producto no tiene precio...Verifique!!!")
                                Call limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                        '01/06/2018 junio
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            ' Stock is displayed only for newly added lines that have a resolved
                            ' product id in TextBox9.Tag.
                            VerExistencias(TextBox9.Tag)
                        End If
                    Else

                        Call limpiarDetalle()
                        Mensaje("El codigo de producto no existe")
                        TextBox9.Focus()

                    End If
                Else
                    Call limpiarDetalle()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-runs the price rules when the user edits the price, but only in the save or
    ''' save-modification modes identified by cmdGrabar's caption.
    ''' </summary>
    Private Sub txtmoneda4_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda4.Validated


        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then

                ' Empty quantity or price boxes become 0 so the Decimal and Double conversions
                ' below do not fail on blank text.
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = CStr(0)
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = CStr(0)
                End If

                Dim cantidaddet As Decimal
                Dim preciodet As Decimal

                cantidaddet = TxtMoneda3.Text 'CANTIDAD
                preciodet = TxtMoneda4.Text 'PRECIO
                If ModificaPrecio = 2 Then   ' si no modifica precios 
                    ' Both the box and preciodet are reset to the list price, so the amounts
                    ' written below use the corrected value.
                    If preciodet < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido") ' no modifica el precio  
                        TxtMoneda4.Text = precioventalista
                        preciodet = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If

                If CDbl(TxtMoneda4.Text) > 0 Then 'busca si tiene precio
                    ' The net price after the percentage in TxtMoneda17 is compared with
                    ' ultimocostociva; for example 200 less 10% is 180, and 180 below a cost of
                    ' 190 triggers mensajecosto.
                    preciofinal = CDbl(TxtMoneda4.Text) - ((CDbl(TxtMoneda4.Text) * CDbl(TxtMoneda17.Text)) / 100)
                    preciofinal = Math.Round(preciofinal, canDecimales)
                    If preciofinal < ultimocostociva Then
                        Call mensajecosto()
                        ' An answer of "NO" or no answer removes the line through
                        ' EliminarDetalle2, with Linea set to 1 first; any other answer keeps the
                        ' below-cost price.
                        If sino = "NO" Or sino = "" Then
                            Linea = 1 : Call EliminarDetalle2()
                        Else
                        End If
                    End If
                End If
                ' The same split as on product entry applies here: with a 0 IVA percentage the
                ' amount goes to TxtMoneda5, otherwise to TxtMoneda6.
                If TxtMoneda19.Text = 0 Then 'iva incluido
                    TxtMoneda5.TextoText(cantidaddet * preciodet)
                    TxtMoneda6.Text = CStr(0)
                Else
                    TxtMoneda5.Text = CStr(0)
                    TxtMoneda6.TextoText(cantidaddet * preciodet)
                End If
                ' This is the same minimum check as on product entry: price times rate must exceed
                ' 100.
                cotizacionMP = TxtMoneda1.Text
                If preciodet * cotizacionMP <= 100 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    Call limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter (13) moves on to TxtMoneda11; a key code of 0 is marked handled so it is not inserted.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        ' Leaving TxtMoneda10 recalculates the document totals through MakeTotales.
        MakeTotales()

    End Sub

    ''' <summary>
    ''' Recreates the form-level detCobranza table on every call, discarding earlier rows. Lin and
    ''' Cuota are Long columns, while Importe and Vencimiento are stored as strings; callers work
    ''' with detCobranza directly.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim dtclm21 As DataColumn
        dtclm21 = New DataColumn("Lin", GetType(Long))
        Dim dtclm22 As DataColumn
        dtclm22 = New DataColumn("Cuota", GetType(Long))
        Dim dtclm23 As DataColumn
        dtclm23 = New DataColumn("Importe", GetType(String))
        Dim dtclm24 As DataColumn
        dtclm24 = New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(dtclm21)
        detCobranza.Columns.Add(dtclm22)
        detCobranza.Columns.Add(dtclm23)
        detCobranza.Columns.Add(dtclm24)
    End Function

    ''' <summary>
    ''' Up and Down arrows move through the header boxes in a fixed order; each KeyDown handler
    ''' below defines its own neighbours.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select

    End Sub


    ''' <summary>
    ''' Requires a date while saving is enabled; a valid entry is rewritten through CDate, so its
    ''' text takes the current culture's date format.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As System.EventArgs) Handles TextBox5.Validated

        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
            If vb.IsDate(TextBox5.Text) = True Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If


    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    Private Sub txtCotizacion1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Up goes to the discount box TxtMoneda17 only when it is editable; otherwise it skips to
    ''' TextBox5.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                If (TxtMoneda17.ReadOnly = False) Then
                    TxtMoneda17.Focus()
                Else
                    TextBox5.Focus()
                End If
            Case Keys.Down
                TextBox7.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Each rate radio button stores its rate in Tag; checking one copies that value into the
    ''' matching rate box, TxtMoneda1 or TxtMoneda2, but only while saving is enabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

        End If

    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)

        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)

        End If
    End Sub

    Private Sub TxtMoneda13_TextChanged(sender As Object, e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Disables the same four containers that HabilitarPaneles enables again, so the two must be
    ''' kept in step when containers are added.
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
    ''' Enter (13) jumps to the barcode box; '*' (42) opens the seller search.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", _
            "", "", "", "", "", "", "", "", "", "")
            ' A nonzero key means a seller was chosen: its key goes to Tag, which
            ' TextBox7_Validated later uses, its number to Text and its description to Label29.
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' The key is cleared so the '*' is not typed into the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select


    End Sub
    ''' <summary>
    ''' Normalises the seller code to upper case, shows the lookup message, and then reads the
    ''' seller state.
    ''' </summary>
    Private Sub TextBox7_Validated(sender As Object, e As System.EventArgs) Handles TextBox7.Validated
        Dim Iestado As Integer

        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""
                Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
                Iestado = 0
                ' ISNULL makes a missing state count as 0; a state of 1 is handled as an inactive
                ' seller, and the whole document is reset with Nuevo.
                Iestado = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)

                If Iestado = 1 Then
                    Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado", MsgBoxStyle.OkOnly)
                    Call Nuevo()
                    Exit Sub
                Else

                End If
            End If
        Else
            Exit Sub
        End If

    End Sub

    Private Sub CheckBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from the discount box moves focus to txtFocus.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The IVA-inclusion flag in TextBox11 can change only while the detail is empty, because lines
    ''' already loaded were priced with the old setting. Once rows exist, only a message is shown in
    ''' the save modes and TextBox11 keeps its value.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If cmdGrabar.Enabled = True And detPresupuestoVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = True Then
                TextBox11.Text = CStr(1)
            Else
                TextBox11.Text = CStr(0)
            End If

        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then

                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If

    End Sub

End Class
End Namespace
