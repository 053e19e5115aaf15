' Event handlers for a sales quote form in dollars. When a barcode is entered on the detail line,
' the form loads the product through data bindings, works out its list price with or without VAT
' and in the header currency, and checks user restrictions, duplicates, the line limit, offers,
' inactive state, stock and a minimum price before line totals are filled. Editing the price
' recomputes those totals. Other handlers move focus between header fields with arrow keys, and
' keep radio buttons in step with the flag text boxes TextBox11 and TextBox13. Most handlers act
' only while cmdGrabar is enabled, and several also require its caption to be "&Grabar" or
' "&GrabarMod.". Option Compare Text makes every string comparison here case-insensitive,
' including the "OFE" check and the duplicate-code check.
Option Compare Text
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Emailer.CEmail

Namespace stock
Partial Public Class PresupuestoVentaDolarTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled and TextBox4, TextBox5 and TextBox7 are filled. Each
    ''' rejection shows a message, clears or refocuses the detail and exits, except the stock and
    ''' minimum-price checks, which let the method carry on.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim vartextbox9 As Long
        Dim varrubrocobros As Long
        Dim varusuario As Long
        Dim varcoddeposito As Decimal

        Dim Ds As New DataSet
        Dim Dt As New DataSet
        Dim joven As Long

        If Me.cmdGrabar.Enabled And TextBox4.Text <> "" And TextBox5.Text <> "" And TextBox7.Text <> "" Then
            'si esta editando el encabezado (cmdgrabar.enabled) no pasara por aqui
            'y Solo se Grabara si esta ingresando detalles 

            'Controla que ingrese Cotizaciones
            If TextBox6.Text = "" And TxtMoneda1.Text = "" And TxtMoneda2.Text = "" Then
                Mensaje("Ingrese una cotización por favor")
                TextBox6.Focus()
                Exit Sub
            End If
            'controlo que ingrese algun codigo CODIGOBARRA en el detalle
            If TextBox9.Text <> "" Then

                ' Validar_Tabla maps the typed barcode to CODPRODUCTO. For a Long, comparing with
                ' Nothing is comparing with 0, so a product code of 0 is treated the same as a
                ' missing one and sent to the "does not exist" branch.
                vartextbox9 = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
                If vartextbox9 <> Nothing Then 'controlo que el codigo ingresado exista

                    ' varusuario ends up holding the product's CODRUBRO, not a user. If it equals
                    ' the rubro with NUMRUBRO 13, only the user whose code matches joven may sell
                    ' the product.
                    varrubrocobros = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "13", EmpCodigo, True)
                    joven = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "MARCOS", EmpCodigo, True)
                    varusuario = sentFuncion.Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODPRODUCTO", vartextbox9, EmpCodigo, True)
                    If varrubrocobros = varusuario Then
                        If UsuCodigo <> joven Then
                            Mensaje("No puede vender este producto con su Usuario.")
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If


                    'fija la moneda de la primera linea para todas
                    TextBox6.ReadOnly = True
                    ' The 20-line cap applies only when adding a line (EstadoDetalle = 0). Editing
                    ' a line in a quote that already has 20 rows still passes.
                    If detPresupuestoVentas.Rows.Count() = 20 And EstadoDetalle = 0 Then
                        MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "** 20 líneas de detalle " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ventas")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If

                    Dim vartxtmoneda4 As Decimal
                    Dim vartxtmoneda3 As Decimal
                    Dim auxtxtmone6 As Decimal

                    ' A new line starts with quantity 1. An edited line keeps the quantity already
                    ' shown.
                    If EstadoDetalle = 0 Then
                        'si es nueva linea el focus marca en el txttmoneda3
                        auxtxtmone6 = "1"
                        TxtMoneda3.Text = auxtxtmone6
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                    'manualmente en la tabla ya que ejecuto un bucle y no habia uso la otra
                    Dim xx As Integer
                    Dim yy As Integer

                    ' Scans every existing row for the typed code. Only new lines are checked, so
                    ' an edited line is not flagged against its own row. With an empty table yy is
                    ' 0 and the loop does not run.
                    yy = detPresupuestoVentas.Rows.Count()
                    For xx = 1 To yy

                        If detPresupuestoVentas.Rows(xx - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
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
                    Ds = New DataSet
                    Dt = New DataSet

                    ' The product code is kept in the Tag because Producto_Sucursal and
                    ' verexistencias read it from there further down.
                    TextBox9.Tag = vartextbox9
                    Ds.Dispose() 'elimina el dataset 
                    Ds.Clear() 'borra las tablas de su contenido 
                    Ds = sentPresupuestoVenta.Productos_Datos(vartextbox9, EmpCodigo, SucCodigo, tipocliente, TextBox6.Tag, False, False)

                    'NO Borro las bindings anteriores, solo las bindings del DETALLE marcador
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()

                    estadotxt.DataBindings.Clear()

                    ' The bindings point to the DataSet's table named "Table". TextBox10.Tag
                    ' receives the product's currency code, which is later compared with the
                    ' header currency in TextBox6.Tag to decide whether the cost is converted.
                    TextBox10.DataBindings.Add(New Binding("Text", Ds, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", Ds, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New Binding("Text", Ds, "Table.ULTIMOCOSTO"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", Ds, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", Ds, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", Ds, "Table.PORCENTAJEDESCUENTO"))
                    TextBox19.DataBindings.Add(New Binding("Text", Ds, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", Ds, "Table.PRODUCTOACTIVO"))

                    ' A product on offer is refused whenever porcen is above 0.
                    If TextBox19.Text.Trim = "OFE" Then
                        If porcen > 0 Then
                            Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                    ' A PRODUCTOACTIVO value of 0 marks the product inactive, and the line is
                    ' refused.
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

                    'buscar si el cliente es exento para no mostrar iva en producto
                    If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                        TxtMoneda19.Text = 0
                        TxtMoneda20.Text = 0
                    End If

                    ' A new line resets the price to 0 before SugerirPrecio fills it. An edited
                    ' line first saves the price the user had typed.
                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        vartxtmoneda4 = TxtMoneda4.Text
                    End If
                    'PRECIO DE LISTA
                    SugerirPrecio(vartextbox9)

                    ' The first snapshot of the list price, taken straight after SugerirPrecio. It
                    ' is taken again below, after VAT may have been added.
                    precioventalista = TxtMoneda4.Text

                    ' CotizacionMonedaProducto reads codmoneda, so the header currency must be set
                    ' here first.
                    codmoneda = TextBox6.Tag
                    'COTIZACION DE LA MONEDA DE CAMBIO
                    CotizacionMonedaProducto()

                    'AHORA CALCULAMOS EL PRECIO CON IVA PARA DESPUES INGRESARSELO A LOS TXT
                    If TextBox11.Text = 1 Then
                        'precio con IVA

                        Dim precionetoproducto, ivaproducto, precioconiva As Decimal
                        precionetoproducto = TxtMoneda4.Text
                        ' CALCIVA 0 takes the VAT percent from the product. Any other value takes
                        ' it from TxtMoneda22.
                        If CALCIVA = 0 Then
                            'calcula iva sobre el producto
                            ivaproducto = TxtMoneda19.Text

                        Else 'calcula iva sobre el producto modificado por el remarco

                            ivaproducto = TxtMoneda22.Text

                        End If
                        ' The exempt check is repeated here because TxtMoneda22 may hold a
                        ' non-zero rate even when TxtMoneda19 was zeroed.
                        If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                            ivaproducto = 0
                        End If
                        ' Worked example: a net price of 100 with 21 percent VAT gives 100 + 100 *
                        ' 21 / 100 = 121, which is then rounded to canDecimales.
                        precioconiva = precionetoproducto + (precionetoproducto * ivaproducto / 100)
                        precioconiva = sentFuncion.Ajuste(precioconiva, canDecimales)
                        TxtMoneda4.TextoSQL(precioconiva)
                    End If
                    ' This value is the minimum price enforced when ModificaPrecio is 2. When
                    ' TextBox11 is 1, it already includes VAT.
                    precioventalista = TxtMoneda4.Text 'precio de lista neto
                    ultimocosto = TxtMoneda18.Text

                    ' When the product currency differs from the header currency, the last cost
                    ' becomes cost * TxtMoneda15 / TxtMoneda1. For example, 10 * 1000 / 500 = 20.
                    ' TxtMoneda1 must be non-zero, because Decimal division by zero raises
                    ' DivideByZeroException.
                    If TextBox10.Tag <> TextBox6.Tag Then
                        'si son distintas se hace la conversion y se guarda en el detalle convertido a la moneda cabecera
                        ultimocosto = sentFuncion.Ajuste(ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text, canDecimales)
                    End If
                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                    'busca datos en productos stock 
                    dr = sentPresupuestoVenta.Producto_Sucursal(TextBox9.Tag, SucCodigo)
                    vartxtmoneda3 = TxtMoneda3.Text
                    ' For every stock row of the branch, if negative stock is not allowed
                    ' (StockNegativo = 0), a stock of 0 or a quantity above the stock clears the
                    ' detail. For example, a quantity of 5 against a stock of 3 is refused. The
                    ' loop and the method keep running afterwards.
                    While dr.Read()
                        varcoddeposito = dr.Item("cantidad")
                        'Si el Stock del producto es 0 
                        If varcoddeposito = 0 And StockNegativo = 0 Then
                            Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            limpiarDetalle()
                            TextBox9.Focus()

                        Else
                            ' The quantity text is converted to a number for this comparison. It
                            ' is not compared as a string.
                            If TxtMoneda3.Text > varcoddeposito And StockNegativo = 0 Then
                                Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                    End While

                    dr.Close()

                    ' Fills the line total only if a quantity is still present, so a detail
                    ' cleared by the stock checks can stop this block.
                    If Me.cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then

                        vartxtmoneda3 = TxtMoneda3.Text
                        vartxtmoneda4 = TxtMoneda4.Text

                        ' ModificaPrecio 2 allows the price to be changed, but never below the
                        ' list price. A lower price is put back to the list price.
                        If ModificaPrecio = 2 Then
                            'si puede modificar no puede ingresar un precio menor al de lista
                            If vartxtmoneda4 < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                vartxtmoneda4 = precioventalista
                                TxtMoneda4.Focus()
                            End If
                        End If
                        'si el precio del producto viene con incluso de iva de inicio 
                        If TxtMoneda19.Text = 0 Then
                            'si el codigo de iva que tiene el producto es 0
                            TxtMoneda5.TextoSQL(vartxtmoneda3 * vartxtmoneda4)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            'si el producto tiene iva de inicio 
                            TxtMoneda6.TextoSQL(vartxtmoneda3 * vartxtmoneda4)
                        End If
                        'verificar si es dolar 1 el del sistema el coti1
                        cotizacionMP = TxtMoneda1.Text
                        ' A price whose value times the first exchange rate is 100 or less is
                        ' refused. At a rate of 1000, a price of 0.05 gives 50 and is cleared,
                        ' while a price of 1 gives 1000 and passes.
                        If vartxtmoneda4 * cotizacionMP <= 100 Then
                            Mensaje("Este producto no tiene precio...Verifique!!!")
                            limpiarDetalle()
                            TextBox9.Focus()
                        End If
                    End If
                    ' Stock per deposit is shown only for new lines that have a valid product
                    ' code.
                    If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                        'busca existencia por deposito
                        verexistencias(TextBox9.Tag)
                    End If
                Else
                    'si el codigo ingresado por el detalle no existe
                    limpiarDetalle()
                    ' Reached when the barcode maps to no product, or to code 0.
                    Mensaje("El codigo de producto no existe")
                    TextBox9.Focus()
                End If
            Else
                'si no ingreso ningun codigo limpia
                limpiarDetalle()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the line total after the price is edited, with the same minimum-price rule, the
    ''' same VAT-column split and the same threshold as the barcode handler. Here the results are
    ''' written with TextoText instead of TextoSQL.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        Dim varcantidad, varprecio As Decimal

        If Me.cmdGrabar.Enabled Then 'si esta editando el encabezado (cmdgrabar.enabled) no pasara por aqui
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then 'Si el Txt no es vacio 
                ' Empty quantity or price text is replaced with 0 before the Decimal conversion,
                ' which would fail on an empty string. As a result, an empty price becomes 0 and
                ' always ends in the "no price" message.
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                varcantidad = TxtMoneda3.Text
                varprecio = TxtMoneda4.Text
                If ModificaPrecio = 2 Then
                    'si puede modificar no puede ingresar un precio menor al de lista
                    If varprecio < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.Text = precioventalista
                        varprecio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                'si el precio del producto viene con incluso de iva de inicio 
                If TxtMoneda19.Text = 0 Then
                    'si el codigo de iva que tiene el producto es 0
                    TxtMoneda5.TextoText(varcantidad * varprecio)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    'si el producto tiene iva de inicio 
                    TxtMoneda6.TextoText(varcantidad * varprecio)
                End If
                'verificar si es dolar 1 el del sistema el coti1
                cotizacionMP = TxtMoneda1.Text
                If varprecio * cotizacionMP <= 100 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus to TxtMoneda11. Handled is set only when the typed character has code 0.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Leaving TxtMoneda10 recomputes the totals through MakeTotales.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Replaces detCobranza with a new, empty table. Lin and Cuota are stored as Int64, while
    ''' Importe and Vencimiento are stored as text, so any date or amount arithmetic needs a
    ''' conversion first.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim dc1, dc2, dc3, dc4 As DataColumn
        dc1 = New DataColumn("Lin", GetType(System.Int64))
        dc2 = New DataColumn("Cuota", GetType(System.Int64))
        dc3 = New DataColumn("Importe", GetType(System.String))
        dc4 = New DataColumn("Vencimiento", GetType(System.String))

        detCobranza.Columns.Add(dc1)
        detCobranza.Columns.Add(dc2)
        detCobranza.Columns.Add(dc3)
        detCobranza.Columns.Add(dc4)

    End Function


    ''' <summary>
    ''' Up and Down arrows move focus between the header fields in a fixed chain. Other keys are
    ''' ignored. The chain runs TextBox6 to TextBox2 to TextBox7 to TxtMoneda17 to TextBox9, with a
    ''' second chain from TextBox17 to TextBox3 to TextBox4 to TextBox5.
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


    ''' <summary>
    ''' An empty date shows a message but does not exit. IsDate then fails on the empty text, so a
    ''' second "not valid" message also appears. A valid date is rewritten with CDate, which formats
    ''' it using the current culture.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim fechacomprobante As String
        If Me.cmdGrabar.Enabled Then 'si esta habilitado el encabezado
            '****ESTO ME VALIDA LA FECHA 
            fechacomprobante = TextBox5.Text

            If fechacomprobante = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If

            If IsDate(TextBox5.Text) = True Then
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

    ''' <summary>
    ''' Up skips TxtMoneda17 when that field is read-only and goes to TextBox5 instead.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If TxtMoneda17.ReadOnly = False Then
                    TxtMoneda17.Focus()
                Else
                    TextBox5.Focus()
                End If
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Each quote radio button keeps a rate in its Tag. Selecting the button copies that rate into
    ''' TxtMoneda1 (or TxtMoneda2) and reformats it, but only while the header is editable.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled Then 'si esta editando el encabezado (cmdgrabar.enabled) no pasara por aqui
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled Then 'si esta editando el encabezado (cmdgrabar.enabled) no pasara por aqui
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub


    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled Then 'si esta editando el encabezado (cmdgrabar.enabled) no pasara por aqui
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled Then 'si esta editando el encabezado (cmdgrabar.enabled) no pasara por aqui
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'evento temporal para calcular el iva por cotizacion de moneda
    End Sub

    ''' <summary>
    ''' Disabling these four containers also disables every control inside them, so HabilitarPaneles
    ''' must toggle the same set to undo it.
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
    ''' Enter moves to TxtMoneda17. An asterisk (code 42) opens the seller lookup, and a non-zero
    ''' key from it fills the code into the Tag, the number into the Text and the name into Label29.
    ''' KeyAscii is then set to 0, so the asterisk itself is never typed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda17.Focus()
        End If

        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then

                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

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
    ''' <summary>
    ''' The seller number is uppercased before the lookup, and the lookup's message is shown through
    ''' Mensaje. ESTADOVENDEDOR is read with ISNULL so that a null state counts as 0. A state of 1
    ''' means inactive, shows the warning twice and resets the form with Nuevo.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim varvendedor As Integer

        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                'validad codigo cotizacion de tabla de moneda
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""
                Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
                varvendedor = 0
                varvendedor = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, True)
                If varvendedor = 1 Then
                    Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    Nuevo()
                Else
                End If
            Else
            End If
        Else
        End If

    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to txtFocus.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress

        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' While there are no detail rows, this button sets TextBox11 to 1, meaning prices include VAT.
    ''' Once lines exist, the flag no longer changes and a message is shown, even though the radio
    ''' button's checked state still changes.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If Me.cmdGrabar.Enabled And detPresupuestoVentas.Rows.Count = 0 Then 'si esta editando el encabezado (cmdgrabar.enabled) 
            'no pasara por aqui
            If RadioButton3.Checked = True Then
                ' Changing TextBox11 fires TextBox11_TextChanged, which sets the radio pair again.
                ' The back-and-forth stops because the values already match.
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then 'si esta editando el encabezado (cmdgrabar.enabled) 
                'no pasara por aqui
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The mirror of RadioButton3: when checked, it sets TextBox11 to 0, with the same rule that
    ''' the choice is only allowed before detail rows exist.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If Me.cmdGrabar.Enabled And detPresupuestoVentas.Rows.Count = 0 Then 'si esta editando el encabezado (cmdgrabar.enabled) 
            'no pasara por aqui
            If RadioButton4.Checked = True Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then 'si esta editando el encabezado (cmdgrabar.enabled) 
                'no pasara por aqui
                If detPresupuestoVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' TextBox13 becomes 1 when RadioButton1 is cleared and 0 when it is checked. RadioButton2
    ''' applies the opposite mapping, so both buttons agree on the value.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        'SI SE ACTIVA LA OPCION STOCK POSITIVO=GRABA SALIDA AUTOMATICA DEL COMPROBANTE EN EL DEPOSITO 
        'SI SE ACTIVA LA OPCION STOCK NEGATIVO= EL COMPROBANTE NO GUARDA SALIDA AUTOMATICA DE STOCK
        If Me.cmdGrabar.Enabled Then 'si esta editando el encabezado (cmdgrabar.enabled) 
            'no pasara por aqui
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled Then 'si esta editando el encabezado (cmdgrabar.enabled) 
            'no pasara por aqui
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
            Else
                TextBox13.Text = "1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Val of text that is not numeric returns 0, so anything other than 1 selects RadioButton4.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    'Definimos si se guarda la salida del stock o no
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' Sets the radio buttons from the flag, so loading a value into TextBox13 updates which
        ' option is shown. Any value other than 1 selects RadioButton1.
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

    End Sub

End Class
End Namespace
