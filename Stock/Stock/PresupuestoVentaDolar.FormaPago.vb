' Validates and prices each detail line of a sales quote, and moves the user between the header
' and detail fields of the form. When TextBox9 is validated, the code turns the barcode into a
' product code, checks the product's category, line limit, duplicates, offer status and active
' state, and loads the product row into bound text boxes. It then applies VAT or client exemption,
' the suggested price and currency conversion, checks branch stock, and fills the line amounts.
' TxtMoneda4_Validated repeats the price rules after a manual price change, using the form fields
' precioventalista, ultimocostociva and cotizacionMP set during product validation. Option Compare
' Text makes every string comparison here case-insensitive, including the "OFE" check and the
' cmdGrabar caption tests.
Option Compare Text
Imports System.Data
Imports System.Data.OleDb


Namespace stock
Partial Public Class PresupuestoVentaDolar
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        ' Detail entry only runs while saving is possible; a disabled cmdGrabar means the quote is
        ' not being edited.
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        ' The header fields TextBox4, TextBox5 and TextBox7 must all be filled before any product
        ' line is processed.
        If TextBox4.Text = "" Or TextBox5.Text = "" Or TextBox7.Text = "" Then Exit Sub
        ' At least one exchange rate or currency must be present, because later price and cost
        ' conversions divide by TxtMoneda1.
        If TextBox6.Text = "" And TxtMoneda1.Text = "" And TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una cotización por favor")
            TextBox6.Focus()
            Exit Sub
        End If

        If TextBox9.Text = "" Then
            limpiarDetalle()
        Else
            Dim repetido As Long 'variable para saber existe el codigo
            Dim rubromcia As Long
            Dim rubroproducto As Long
            Dim usuario As Long
            Dim PrecioVenta As Decimal
            Dim PorcentajeUtilidad As Decimal = 0

            Dim PorcentajeIva As Decimal = 0
            Dim CoherenciaIva As Decimal = 0


            ' Validar_Tabla returns the product code for the typed barcode, or 0 when no product
            ' of this company matches. That code is kept in TextBox9.Tag and used by every later
            ' lookup.
            repetido = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            If repetido = 0 Then
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
                Exit Sub
            End If
            ' Products in the category whose NUMRUBRO is "13" may only be sold by the user whose
            ' DESUSUARIO is "OPERADOR1". Every other user is rejected and the line is cleared.
            rubromcia = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "13", CStr(Principal.EmpCodigo), True)
            usuario = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "OPERADOR1", CStr(Principal.EmpCodigo), True)
            rubroproducto = sentFuncion.Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODPRODUCTO", repetido, CStr(Principal.EmpCodigo), True)
            If rubromcia = rubroproducto Then
                If Principal.UsuCodigo <> usuario Then
                    Mensaje("No puede vender este producto con su Usuario.")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If

            ' Once a product line starts, the quote currency is locked so that prices already
            ' entered stay in one currency.
            TextBox6.ReadOnly = True           ' se dehabilita la moneda del Producto

            ' The limit of 20 detail rows applies only when EstadoDetalle is 0, so editing an
            ' existing row is still allowed on a full quote.
            If detPresupuestoVentas.Rows.Count = 20 And EstadoDetalle = 0 Then
                MsgBox("Ha llegado al lìmite de lineas: " & vbNewLine & "** 20 líneas de detalle " & vbNewLine & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                TextBox9.Text = ""
                TextBox9.Focus()
                Exit Sub
            End If
            Dim cambiodolar As Decimal
            ' With EstadoDetalle at 0 the quantity in TxtMoneda3 starts at 1. Otherwise the
            ' quantity already on screen is kept.
            If EstadoDetalle = 0 Then

                cambiodolar = CDec("1")
                TxtMoneda3.Text = cambiodolar
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)

            End If
            ' Rows are indexed from zero, hence j - 1. The duplicate check is skipped when
            ' EstadoDetalle is not 0, so an existing line can be re-validated without matching
            ' itself.
            For j As Integer = 1 To detPresupuestoVentas.Rows.Count
                If detPresupuestoVentas.Rows.Item(j - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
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

            Dim Discontinuado As Long
            Discontinuado = sentFuncion.Validar_Tabla("DISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            ' A discontinued product only triggers a warning with its discontinuation date; the
            ' line still goes ahead.
            If Discontinuado = 1 Then
                Dim fecha As String = ""
                fecha = sentFuncion.Obtener_Fecha("FECHADISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo))
                MessageBox.Show("Este producto fue descontinuado el: " & fecha)

            End If
            Dim Datos As New DataSet
            Dim rubro As New DataSet

            ' Storing the product code in the Tag lets COSTOPP, branch stock and verexistencias
            ' look it up without searching by barcode again.
            TextBox9.Tag = repetido

            Datos.Dispose()
            Datos.Clear()
            Datos = sentPresupuestoVenta.Productos_Datos(repetido, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, TextBox6.Tag, False, False)
            ' Existing bindings must be removed first, because Windows Forms throws if the same
            ' property of a control is bound twice. Without this, a second product on the same
            ' form would fail.
            LimpiarDatabindsMoneda()                    'Linea recien agregada
            LimpiarDatabinds()
            estadotxt.DataBindings.Clear()
            ' Each bound text box shows the first row of the DataSet table returned by
            ' Productos_Datos, for this product, branch, client type and quote currency.
            TextBox10.DataBindings.Add(New Binding("Text", Datos, "Table.DESPRODUCTO"))
            TextBox10.DataBindings.Add(New Binding("Tag", Datos, "Table.CODMONEDA"))
            TxtMoneda18.DataBindings.Add(New Binding("Text", Datos, "Table.ULTIMOCOSTO")) 'agregar ultimo costo
            TxtMoneda19.DataBindings.Add(New Binding("Text", Datos, "Table.PORCENTAJEIVA"))
            TxtMoneda20.DataBindings.Add(New Binding("Text", Datos, "Table.COHEFICIENTEIVA"))
            TxtMoneda21.DataBindings.Add(New Binding("Text", Datos, "Table.PORCENTAJEDESCUENTO"))
            TextBox19.DataBindings.Add(New Binding("Text", Datos, "Table.NUMESTADOPRODUCTO"))
            TextBox19.DataBindings.Add(New Binding("Tag", Datos, "Table.PRODUCTOACTIVO"))


            ' An offer product cannot take a general discount: if porcen is above zero, the line
            ' is rejected.
            If TextBox19.Text.Trim = "OFE" Then
                If porcen > 0 Then
                    Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                Else
                    'aca se podria haber manejado el control de stock del producto por si está en oferta y hay que bajarle el stock
                End If
            End If

            ' A PRODUCTOACTIVO value of 0 marks the product inactive, so it cannot be quoted.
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
            ' For a VAT-exempt client both VAT fields are zeroed. TxtMoneda19 then being 0 later
            ' routes the line amount into TxtMoneda5 instead of TxtMoneda6.
            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, CStr(Principal.EmpCodigo), True) = 1 Then
                TxtMoneda19.Text = 0
                TxtMoneda20.Text = 0
            End If
            If EstadoDetalle = 0 Then
                TxtMoneda4.Text = 0  'inicializo precio unitario en cero
            Else
                PrecioVenta = TxtMoneda4.Text
            End If
            ' precioventalista is read from TxtMoneda4 after SugerirPrecio and read again after
            ' VAT is added below. The floor enforced when ModificaPrecio is 2 therefore includes
            ' VAT whenever TextBox11 is 1.
            SugerirPrecio(repetido) 'sugiere el precio de venta segun la configuracion
            precioventalista = TxtMoneda4.Text
            codmoneda = TextBox6.Tag
            CotizacionMonedaProducto()
            ' VAT is added to the suggested price only when the rate type is 1. CoherenciaIva is
            ' also set only here, so in the other cases the cost below is computed without VAT.
            If TextBox11.Text = 1 Then 'la cotizacion 1=manual 2=fijadalocal 3=dolar Pta 4=dol Bnco
                Dim PrecioVentaTmp As Decimal = TxtMoneda4.Text
                Dim PorcenIva As Decimal
                ' Principal.CALCIVA picks which VAT field feeds the price: TxtMoneda19 when it is
                ' 0, and TxtMoneda22 otherwise.
                If Principal.CALCIVA = 0 Then    'comparte codigo con el modulo de pedidos
                    PorcenIva = TxtMoneda19.Text
                    CoherenciaIva = TxtMoneda19.Text 'xml
                Else
                    PorcenIva = TxtMoneda22.Text
                    CoherenciaIva = TxtMoneda22.Text 'xml
                End If
                If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, CStr(Principal.EmpCodigo), True) = 1 Then
                    PorcenIva = 0
                End If
                ' Price plus its VAT percentage, rounded to canDecimales. For example, 100 at 21
                ' becomes 100 + 2100 / 100 = 121.
                PrecioVentaTmp = PrecioVentaTmp + ((PrecioVentaTmp * PorcenIva) / 100)
                PrecioVentaTmp = sentFuncion.Ajuste(PrecioVentaTmp, canDecimales)
                TxtMoneda4.TextoSQL(PrecioVentaTmp)
            End If
            precioventalista = TxtMoneda4.Text
            ultimocosto = TxtMoneda18.Text 'agregar
            ' When the product currency in TextBox10.Tag differs from the quote currency, the last
            ' cost is rescaled by TxtMoneda15 divided by TxtMoneda1. For example, 100 * 2 / 4 =
            ' 50.
            If TextBox10.Tag <> TextBox6.Tag Then
                ultimocosto = sentFuncion.Ajuste(CDbl(ultimocosto) * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text), canDecimales)
            End If
            'Debo ajustarlo a la moneda del Presupuesto TxtMoneda18.Tag
            TxtMoneda18.Text = ultimocosto
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            Dim utilidadunitaria As Decimal
            ' COSTOPP plus CoherenciaIva percent gives ultimocostociva. txtmoneda4_Validated uses
            ' it as the minimum acceptable net price.
            utilidadunitaria = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, CStr(Principal.EmpCodigo))
            ultimocostociva = utilidadunitaria + ((utilidadunitaria * CoherenciaIva) / 100)
            ultimocostociva = sentFuncion.Ajuste(ultimocostociva, canDecimales)

            Dim stock As Decimal
            Dim cantidadSucursal As Decimal
            ' Each row returned for this product and branch is compared with the requested
            ' quantity. When StockNegativo is 0, zero stock or a quantity above stock clears the
            ' line.
            dr = sentPresupuestoVenta.Producto_Sucursal(TextBox9.Tag, Principal.SucCodigo)

            stock = TxtMoneda3.Text 'a su vez nos trae el stock del producto en la sucursal.
            Do While dr.Read() 'verifica existencia en la Sucursal
                cantidadSucursal = dr.Item("cantidad")
                If cantidadSucursal = 0 And StockNegativo = 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                Else
                    If CDbl(TxtMoneda3.Text) > cantidadSucursal And StockNegativo = 0 Then
                        Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                        limpiarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            Loop
            dr.Close()

            If Me.cmdGrabar.Enabled = True Then
                If Not TxtMoneda3.Text = "" Then
                    Dim Cantidad As Decimal = TxtMoneda3.Text
                    Dim PrecioUnitario As Decimal = TxtMoneda4.Text
                    ' When ModificaPrecio is 2 a price below the list price is raised back to it,
                    ' and the amounts below use the corrected value.
                    If ModificaPrecio = 2 Then
                        If PrecioUnitario < precioventalista Then
                            Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                            TxtMoneda4.TextoSQL(precioventalista)
                            PrecioUnitario = precioventalista
                            TxtMoneda4.Focus()
                        End If
                    End If
                    ' A line without VAT puts quantity times price into TxtMoneda5; a taxed line
                    ' puts it into TxtMoneda6, and the other field is zeroed. For example, 2 at 50
                    ' with VAT gives TxtMoneda6 = 100 and TxtMoneda5 = 0.
                    If TxtMoneda19.Text = 0 Then
                        TxtMoneda5.TextoSQL(Cantidad * PrecioUnitario)
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Cantidad * PrecioUnitario)
                    End If
                    cotizacionMP = TxtMoneda1.Text
                    ' Unit price converted by the TxtMoneda1 rate must exceed 100, otherwise the
                    ' product counts as unpriced. For example, 0.5 * 150 = 75 is rejected.
                    If PrecioUnitario * cotizacionMP <= 100 Then
                        Mensaje("Este producto no tiene precio...Verifique!!!")
                        limpiarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            End If
            ' Stock details are shown only for a new line with a valid product code.
            If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                verexistencias(TextBox9.Tag)
            End If
        End If
    End Sub
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        ' Price edits are processed only while cmdGrabar shows one of the two save captions, that
        ' is, during new entry or modification.
        If Me.cmdGrabar.Text <> "&Grabar" And Me.cmdGrabar.Text <> "&GrabarMod." Then Exit Sub
        ' Empty quantity or price fields become 0 so that the Decimal conversions below do not
        ' throw.
        If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
        Dim Cantidad As Decimal = TxtMoneda3.Text
        Dim PrecioUnitario As Decimal = TxtMoneda4.Text
        If ModificaPrecio = 2 Then
            If PrecioUnitario < precioventalista Then
                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                TxtMoneda4.Text = precioventalista
                PrecioUnitario = precioventalista
                TxtMoneda4.Focus()
            End If
        End If
        If CDbl(TxtMoneda4.Text) > 0 Then
            ' Net price equals price minus the discount percentage in TxtMoneda17, rounded to
            ' canDecimales. For example, 200 at 10 gives 180; if that is below ultimocostociva,
            ' mensajecosto asks for confirmation.
            preciofinal = CDbl(TxtMoneda4.Text) - ((CDbl(TxtMoneda4.Text) * CDbl(TxtMoneda17.Text)) / 100)
            preciofinal = Math.Round(preciofinal, canDecimales)
            If preciofinal < ultimocostociva Then 'se disminuyó el Precio Unitario por aplicación del % de Descuento
                mensajecosto()
                ' A "NO" or empty answer from mensajecosto sets Linea to 1 and removes the line
                ' through EliminarDetalle2.
                If sino = "NO" Or sino = "" Then
                    Linea = 1
                    EliminarDetalle2()
                End If

            End If
        End If
        ' Line amounts are split between the untaxed and taxed fields in the same way as in
        ' TextBox9_Validated, using the possibly corrected price.
        If CDbl(TxtMoneda19.Text) = 0 Then
            TxtMoneda5.TextoText(Cantidad * PrecioUnitario)
            TxtMoneda6.Text = 0
        Else
            TxtMoneda5.Text = 0
            TxtMoneda6.TextoText(Cantidad * PrecioUnitario)
        End If
        cotizacionMP = TxtMoneda1.Text
        If PrecioUnitario * cotizacionMP <= 100 Then
            Mensaje("Este producto no tiene precio...Verifique!!!")
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        ' Enter (code 13) moves to TxtMoneda11. Only a key whose code is 0 is swallowed; every
        ' other key is typed normally.
        Select Case Asc(e.KeyChar)

            Case 13
                TxtMoneda11.Focus()
        End Select

        If (Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        ' Leaving TxtMoneda10 recalculates the quote totals.
        MakeTotales()
    End Sub
    Private Function MakeTableFpago()
        ' Each call replaces detCobranza with a new, empty table of line, instalment, amount and
        ' due date. Amount and due date are held as strings, so they must be converted before any
        ' arithmetic or date use.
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

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' The Up and Down arrows move between header fields in a fixed order: TextBox6 above
        ' TextBox2, and TextBox7 below it.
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
        If Me.cmdGrabar.Enabled = False Then Exit Sub


        ' A blank date shows its own message and then still reaches the IsDate test, which fails
        ' for blank text as well.
        If TextBox5.Text = "" Then
            Mensaje("La fecha del comprobante no puede quedar en blanco")
            TextBox5.Focus()
        End If

        'Pregunto si la fecha es valida
        If IsDate(TextBox5.Text) = False Then
            Mensaje("La fecha introducida no es válida")
            Exit Sub
        Else
            ' Passing the text through CDate rewrites it in the current culture's short date
            ' format.
            TextBox5.Text = CDate(TextBox5.Text)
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
                ' Up goes to the discount field only when it is editable; otherwise it skips to
                ' TextBox5.
                If TxtMoneda17.ReadOnly = False Then
                    TxtMoneda17.Focus()
                Else : TextBox5.Focus()
                End If
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        ' Each rate radio button keeps its buy or sell rate in Tag. The rate is copied into the
        ' rate box only while the quote is editable.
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

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False
    End Sub
    'Se habilitaran los paneles nuevamente
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Enter (13) moves to the discount field. "*" (42) opens the salesperson lookup, and a
        ' non-zero key from it fills the code, number and name. KeyAscii is then set to 0 so the
        ' asterisk is not typed.
        Dim KeyAscii As Short = Asc(e.KeyChar)

        Select Case KeyAscii

            Case 13
                TxtMoneda17.Focus()

            Case 42
                MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox7.Tag = MdBuscador.Campo_clave_tablas
                    TextBox7.Text = MdBuscador.Campo_numero_tablas
                    Label29.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0

        End Select
        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                ' The salesperson number is upper-cased before lookup.
                ' validacion_codigo_tabla_dependiente fills TextBox7 and Label29 and returns the
                ' message text to show.
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""
                Dim respuesta As String = ""
                respuesta = sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", Principal.EmpCodigo)
                Mensaje(respuesta)
                Dim esta As Integer = 0
                ' ISNULL turns an unset salesperson state into 0, so only an explicit 1 counts as
                ' inactive.
                esta = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, CStr(Principal.EmpCodigo), True)
                'código aquí para validar los vendedores activos o inactivos para que nuestro estado sea new introducido en la tabla 14/04/2010
                If esta = 1 Then
                    Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    ' An inactive salesperson resets the whole form through Nuevo rather than just
                    ' clearing the field.
                    Nuevo()
                Else
                End If

            Else
                Exit Sub
            End If
        Else
        End If
    End Sub


    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Enter moves focus to cmdGrabar.
        Select Case Asc(e.KeyChar)

            Case 13
                Me.cmdGrabar.Focus()

        End Select

        If (Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        ' Enter leaves the discount field for txtFocus.
        Select Case Asc(e.KeyChar)
            Case 13
                txtFocus.Focus()
        End Select
        If (Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up returns to the salesperson field; Down goes to the product code to start a detail line.
    ''' </summary>
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub


End Class
End Namespace
