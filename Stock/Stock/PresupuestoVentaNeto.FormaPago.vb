' Builds and prices one detail line of a sales quote, and handles the header's payment and
' exchange-rate inputs. When a barcode is validated, the product is looked up and checked against
' user restrictions, the 20-line cap, duplicates, discontinued, offer and inactive status, and
' branch stock. It is then bound to the detail controls and priced with VAT and currency
' conversion. Form fields such as precioventalista, preciobrutosiva, ultimocostociva and
' cotizacionMP carry values from the barcode handler to the price handler, so the barcode must be
' validated before the price. The other handlers move focus with arrow keys, copy exchange rates
' into the cotización boxes, define the installments table and toggle the input panels.
Option Compare Text

Imports CrystalDecisions.CrystalReports.Engine
Imports MetroFramework
Imports System.Math

Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form


    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Try

            ' Runs only while the form is editable (save button enabled) and header boxes 4, 5 and
            ' 7 are filled; otherwise leaving the barcode box does nothing.
            If Me.cmdGrabar.Enabled = True And TextBox4.Text <> "" And TextBox5.Text <> "" And TextBox7.Text <> "" Then
                ' At least one of the three cotización boxes must hold a value before a line can
                ' be priced.
                If TextBox6.Text = "" And TxtMoneda1.Text = "" And TxtMoneda2.Text = "" Then
                    Mensaje("Ingrese una cotización por favor")
                    TextBox6.Focus()
                    Exit Sub
                Else

                End If

                Dim codpro As Long
                If TextBox9.Text <> "" Then
                    ' Resolves the barcode to the internal product code for the current company; a
                    ' zero result falls to the unknown-code branch near the end.
                    codpro = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)

                    If codpro <> 0.0 Then
                        Dim rub As Long
                        Dim rub2 As Long
                        Dim usu As Long
                        Dim usu2 As Long
                        Dim rub3 As Long
                        Dim lin3 As Long

                        ' Looks up the ids of rubro "13", linea "02" and two users by description,
                        ' plus the scanned product's own rubro and linea, so the checks below
                        ' compare ids.
                        rub = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "13", Principal.EmpCodigo, True)
                        rub2 = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", "02", Principal.EmpCodigo, True)
                        usu = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "PEDRO", Principal.EmpCodigo, True)
                        usu2 = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "VENTAS TIGRE", Principal.EmpCodigo, True)
                        rub3 = sentFuncion.Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODPRODUCTO", codpro, Principal.EmpCodigo, True)
                        lin3 = sentFuncion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODPRODUCTO", codpro, Principal.EmpCodigo, True)

                        ' The first looked-up user has no restriction. The second may only sell
                        ' products whose linea and rubro both match; a rubro-13 product in another
                        ' linea fails because lin3 <> rub2. Every other user is refused any
                        ' rubro-13 product.
                        If Principal.UsuCodigo = usu Then

                        ElseIf Principal.UsuCodigo = usu2 Then
                            If lin3 <> rub2 Or rub3 <> rub Then
                                Mensaje("VENTAS TIGRE; solo puede vender productos de Línea 02 y Rubro 13.")
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        Else
                            If rub = rub3 Then
                                Mensaje("No puede vender este producto con su Usuario.")
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If

                        ' Once a product is accepted, TextBox6 is locked; its Tag is the currency
                        ' code passed to the product query and stored in codmoneda.
                        TextBox6.ReadOnly = True

                        ' The 20-line cap and the duplicate check below only apply when
                        ' EstadoDetalle is 0; with any other value the current rows are not
                        ' checked.
                        If detPresupuestoVentas.Rows.Count() = 20 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al lìmite de lineas: " + vbCrLf + "** 20 líneas de detalle " + vbCrLf + "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Exit Sub

                        End If

                        ' When EstadoDetalle is 0, quantity defaults to 1 before prices are
                        ' computed.
                        If EstadoDetalle = 0 Then
                            Dim numero1 As Decimal = "1"

                            TxtMoneda3.Text = numero1

                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)

                        End If

                        Dim cant_detalle As Integer

                        cant_detalle = detPresupuestoVentas.Rows.Count()

                        For i = 1 To cant_detalle
                            ' Compares each row's "codigo" column with the barcode text; Option
                            ' Compare Text makes the match case-insensitive.
                            If detPresupuestoVentas.Rows(i - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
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

                        Dim disc As Long

                        disc = sentFuncion.Validar_Tabla("DISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                        ' A discontinued product only raises a warning with its discontinuation
                        ' date; processing continues.
                        If disc = 1 Then
                            System.Windows.Forms.MessageBox.Show("Este producto está discontinuado desde: " & sentFuncion.Obtener_Fecha("FECHADISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo), "Producto Discontinuado")
                        End If

                        Dim ds As New DataSet
                        Dim ds2 As New DataSet

                        ' The product code kept in the Tag is reused later for the average cost,
                        ' branch stock and verexistencias lookups.
                        TextBox9.Tag = codpro

                        ds.Dispose()
                        ds.Clear()

                        ' Boutique quotes call the product query with True and False in the last
                        ' two arguments. Otherwise the last argument is True only when
                        ' TextBox17.Tag is 24.
                        If presupuestoboutique = False Then

                            ds = sentPresupuestoVenta.Productos_Datos(codpro, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, TextBox6.Tag, False, If(TextBox17.Tag = 24, True, False))
                        Else

                            ds = sentPresupuestoVenta.Productos_Datos(codpro, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, TextBox6.Tag, True, False)
                        End If

                        Dim tabla As DataTable

                        tabla = ds.Tables(0)

                        ' An empty first table means the product was not returned for this
                        ' company, branch, client type and currency.
                        If tabla.Rows.Count <= 0 Then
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

                        ' Existing bindings are cleared first, because WinForms refuses a second
                        ' binding to the same property of a control.
                        LimpiarDatabindsMoneda()
                        LimpiarDatabinds()
                        estadotxt.DataBindings.Clear()
                        ' "Table.X" binds to column X of the first table's current row, so each
                        ' control shows the fetched product's value.
                        TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.DESPRODUCTO"))
                        TextBox10.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

                        TxtMoneda18.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                        TxtMoneda19.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEIVA"))
                        TxtMoneda20.DataBindings.Add(New Binding("Text", ds, "Table.COHEFICIENTEIVA"))
                        TxtMoneda21.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEDESCUENTO"))

                        TextBox19.DataBindings.Add(New Binding("Text", ds, "Table.NUMESTADOPRODUCTO"))
                        TextBox19.DataBindings.Add(New Binding("Tag", ds, "Table.PRODUCTOACTIVO"))

                        ' An offer product ("OFE") is rejected when a discount percentage (porcen)
                        ' is already set.
                        If TextBox19.Text.Trim() = "OFE" Then
                            If porcen > 0 Then
                                Mensaje("Este producto está en oferta, no puede otorgar descuentos")

                                TextBox9.Text = ""
                                TextBox9.Focus()
                                Exit Sub
                            End If

                        End If

                        ' PRODUCTOACTIVO is bound to the Tag; a value of 0 rejects the product.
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

                        ' For a VAT-exempt client, the VAT percentage and coefficient boxes are
                        ' zeroed, so line amounts later go to the exempt column.
                        If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, True) = 1 Then
                            TxtMoneda19.Text = 0
                            TxtMoneda20.Text = 0
                        End If
                        Dim treintaytres As Decimal
                        ' When EstadoDetalle is 0, the price box is reset to 0 before
                        ' SugerirPrecio fills it; otherwise the existing price is read first.
                        If EstadoDetalle = 0 Then
                            TxtMoneda4.Text = 0
                        Else
                            treintaytres = TxtMoneda4.Text
                        End If

                        SugerirPrecio(codpro)

                        ' precioventalista first takes the net suggested price. codmoneda must be
                        ' set before CotizacionMonedaProducto runs.
                        precioventalista = TxtMoneda4.Text
                        codmoneda = TextBox6.Tag
                        CotizacionMonedaProducto()

                        Dim nunoacohe As Decimal

                        ' When TextBox11 is 1, the net price is grossed up by VAT. The rate comes
                        ' from TxtMoneda19 when CALCIVA is 0, otherwise from TxtMoneda22.
                        ' nunoacohe keeps that rate for the cost calculation further down, even
                        ' after cohe is zeroed for an exempt client.
                        If TextBox11.Text = 1 Then

                            Dim nIva As Decimal
                            Dim nunoaIva As Decimal
                            Dim cohe As Decimal
                            Dim desculi As Decimal
                            Dim descuen, dep As Decimal

                            nunoaIva = TxtMoneda4.Text
                            If Principal.CALCIVA = 0 Then
                                cohe = TxtMoneda19.Text

                                nunoacohe = TxtMoneda19.Text
                            Else
                                cohe = TxtMoneda22.Text
                                nunoacohe = TxtMoneda22.Text
                            End If


                            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, True) = 1 Then
                                cohe = 0
                            End If

                            ' For example, a net price of 100 at 21 gives 100 + 100*21/100 = 121.
                            Dim cuatroaIva As Decimal = nunoaIva + ((nunoaIva * cohe) / 100)

                            ' The gross price is rounded twice to canDecimales; preciobrutosiva
                            ' takes the second result.
                            cuatroaIva = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(cuatroaIva, canDecimales)

                            preciobrutosiva = sentFuncion.Ajuste(cuatroaIva, canDecimales)

                            desculi = TxtMoneda17.Text
                            descuen = TxtMoneda21.Text
                            dep = TxtMoneda3.Text
                            Dim desculiyofe As Decimal

                            ' When CALCDESC is 1, the discount comes from the line discount box
                            ' TxtMoneda17; otherwise it is the product's own PORCENTAJEDESCUENTO.
                            ' With 121 and 10, precionetociva = 121 - 12.1 = 108.90, rounded to 2
                            ' decimals.
                            If Principal.CALCDESC = 1 Then
                                desculiyofe = desculi
                            Else
                                desculiyofe = descuen
                            End If

                            precionetociva = sentFuncion.Ajuste(preciobrutosiva - ((preciobrutosiva * desculiyofe) / 100), 2)
                            TxtMoneda4.Text = cuatroaIva

                            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        End If

                        ' From here precioventalista holds the VAT-inclusive price, so the
                        ' minimum-price checks here and in txtmoneda4_Validated compare gross
                        ' prices.
                        precioventalista = preciobrutosiva

                        ultimocosto = TxtMoneda18.Text

                        ' When the product's currency (TextBox10.Tag) differs from the quote's
                        ' (TextBox6.Tag), cost is scaled by TxtMoneda15 / TxtMoneda1. For example,
                        ' 10 * 800 / 1 = 8000.
                        If TextBox10.Tag <> TextBox6.Tag Then
                            ultimocosto = sentFuncion.Ajuste(ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text, canDecimales)
                        End If

                        TxtMoneda18.Text = ultimocosto

                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                        Dim cscp As Decimal

                        ' The COSTOPP cost is converted the same way and then raised by nunoacohe.
                        ' For example, 50 at 21 gives 60.5. The result, ultimocostociva, is the
                        ' floor checked in txtmoneda4_Validated.
                        cscp = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)

                        If TextBox10.Tag <> TextBox6.Tag Then
                            cscp = sentFuncion.Ajuste(cscp * TxtMoneda15.Text / TxtMoneda1.Text, canDecimales)
                        End If
                        ultimocostociva = cscp + ((cscp * nunoacohe) / 100)
                        ultimocostociva = sentFuncion.Ajuste(ultimocostociva, canDecimales)

                        Dim acac As Decimal


                        dr = sentPresupuestoVenta.Producto_Sucursal(TextBox9.Tag, Principal.SucCodigo)

                        acac = TxtMoneda3.Text

                        ' Only when StockNegativo is 0: a zero branch quantity, or a requested
                        ' quantity above it, clears the detail and returns focus to the barcode.
                        While dr.Read
                            Dim cant As Decimal

                            cant = dr.Item("cantidad")
                            If (cant = 0 And StockNegativo = 0) Then
                                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            ElseIf (TxtMoneda3.Text > cant And StockNegativo = 0) Then
                                Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End While
                        dr.Close()

                        ' Line amount is quantity times gross price. It goes to TxtMoneda5 when
                        ' the VAT percentage is 0 and to TxtMoneda6 otherwise; for example, 3 x
                        ' 121 = 363 lands in TxtMoneda6.
                        If Me.cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                            Dim cantidad, precio1 As Decimal

                            cantidad = TxtMoneda3.Text
                            precio1 = preciobrutosiva

                            ' With ModificaPrecio 2, a price below precioventalista is replaced by
                            ' it.
                            If ModificaPrecio = 2 Then

                                If precio1 < precioventalista Then
                                    Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    precio1 = precioventalista
                                    TxtMoneda4.Focus()
                                End If
                            End If

                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(cantidad * precio1)

                                TxtMoneda6.Text = 0

                            Else
                                TxtMoneda5.Text = 0

                                TxtMoneda6.TextoSQL(cantidad * precio1)

                            End If
                            cotizacionMP = TxtMoneda1.Text


                            ' A price whose value times cotizacionMP is at most 100 is treated as
                            ' missing. For example, 0.5 at 150 gives 75, which is rejected.
                            If precio1 * cotizacionMP <= 100 Then
                                Mensaje("Este producto no tiene precio...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End If

                        ' Stock display via verexistencias only runs for a resolved product on a
                        ' line where EstadoDetalle is 0.
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If

                    Else
                        ' A barcode that resolved to code 0 clears the line.
                        limpiarDetalle()
                        Mensaje("El codigo de producto no existe")
                        TextBox9.Focus()
                    End If
                Else
                    ' An empty barcode box clears the line.
                    limpiarDetalle()
                End If
            End If


        Catch ex As Exception
            ' Any exception in the steps above ends here with the same not-found message. This
            ' includes converting an empty text box to Decimal.
            Mensaje("No se encontro el producto")
        End Try
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        ' Acts only in edit mode and while the save button reads "&Grabar" or "&GrabarMod.".
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                ' Empty quantity or price boxes become 0 so the Decimal conversions below do not
                ' throw.
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                Dim canti As Decimal
                Dim preciu As Decimal

                canti = TxtMoneda3.Text
                preciu = TxtMoneda4.Text

                ' With ModificaPrecio 2, a lower price is reset to precioventalista, while a
                ' higher one becomes the new precioventalista. After raising the price, a later
                ' decrease is therefore measured against the raised value. In other modes, any
                ' changed price simply becomes the new precioventalista.
                If ModificaPrecio = 2 Then
                    If preciu < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.Text = precioventalista
                        preciu = precioventalista
                        TxtMoneda4.Focus()
                    ElseIf preciu <> precioventalista Then
                        precioventalista = TxtMoneda4.Text
                    End If
                ElseIf preciu <> precioventalista Then
                    precioventalista = TxtMoneda4.Text
                End If

                ' The discounted price uses TxtMoneda17 and is rounded to canDecimales. For
                ' example, 121 less 10% is 108.9; if ultimocostociva is 110, mensajecosto asks for
                ' confirmation. An answer of "NO" or no answer sets Linea to 1 and calls
                ' EliminarDetalle2.
                If TxtMoneda4.Text > 0 Then
                    preciofinal = TxtMoneda4.Text - (TxtMoneda4.Text * TxtMoneda17.Text / 100)
                    preciofinal = Round(preciofinal, canDecimales)
                    If preciofinal < ultimocostociva Then
                        mensajecosto()
                        If sino = "NO" Or sino = "" Then
                            Linea = 1
                            EliminarDetalle2()
                        Else

                        End If
                    End If
                End If

                ' Same exempt/taxed split as in the barcode handler, but formatted with TextoText
                ' and using the price as typed.
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoText(canti * preciu)

                    TxtMoneda6.Text = 0

                Else
                    TxtMoneda5.Text = 0

                    TxtMoneda6.TextoText(canti * preciu)

                End If
                cotizacionMP = TxtMoneda1.Text


                ' Same missing-price threshold as in the barcode handler, applied to the typed
                ' price.
                If preciu * cotizacionMP <= 100 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter moves to TxtMoneda11.
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()

        End If

        ' A key whose code is 0 is marked handled, so the box ignores it.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated

        ' Totals are recalculated each time this box is left.
        MakeTotales()

    End Sub


    Private Function MakeTableFpago()
        ' Each call replaces detCobranza with a new empty table. Lin and Cuota are Long columns;
        ' Importe and Vencimiento hold text.
        detCobranza = New DataTable("detCobranza")

        Dim existe As Long

        Dim cl1 As DataColumn = New DataColumn("Lin", GetType(Long))

        Dim col1 As DataColumn = New DataColumn("Cuota", GetType(Long))

        Dim col2 As DataColumn = New DataColumn("Importe", GetType(String))
        Dim col3 As DataColumn = New DataColumn("Vencimiento", GetType(String))

        detCobranza.Columns.Add(cl1)
        detCobranza.Columns.Add(col1)
        detCobranza.Columns.Add(col2)
        detCobranza.Columns.Add(col3)

    End Function


    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        ' Up and Down arrows move focus between header boxes in a fixed order. The handlers below
        ' follow the same pattern for their own boxes.
        Select Case e.KeyCode
        Case Keys.Up

            TextBox6.Focus()

        Case Keys.Down

            TextBox7.Focus()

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

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        ' In edit mode, an empty date warns and returns focus. A valid date is rewritten through
        ' CDate in the current culture's format. An invalid one only shows a message.
        If Me.cmdGrabar.Enabled = True Then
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

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up goes to the line discount box only when it is editable; otherwise it goes to
                ' the date box.
                If Not TxtMoneda17.ReadOnly Then
                    TxtMoneda17.Focus()
                Else
                    TextBox5.Focus()
                End If
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged

        ' Each radio button's Tag holds an exchange rate. In edit mode, the rate is copied into
        ' its cotización box and reformatted with TextoText.
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If

    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Disables the same four containers that HabilitarPaneles enables.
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
End Class
End Namespace
