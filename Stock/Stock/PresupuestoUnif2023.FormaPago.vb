' Handles barcode entry on a sales quotation form, plus several header and payment fields.
' TextBox9_Validated checks the product in order: user restriction, 20-line limit, duplicates,
' discontinued, offer or inactive state, then stock. It binds the product's data into the detail
' controls and works out list, gross, net and cost prices. The results are left in form-level
' fields such as precioventalista, preciobrutosiva and ultimocostociva, which txtmoneda4_Validated
' reads when the price is edited. Option Compare Text makes text comparisons such as "OFE" and the
' cmdGrabar captions case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic

Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form


#Region "Properties"
#End Region



#Region "TextChange"
    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        ' Nothing is checked unless cmdGrabar is enabled and TextBox4, the date box TextBox5 and
        ' the salesperson box TextBox7 are filled in.
        If cmdGrabar.Enabled = True And TextBox4.Text <> "" And TextBox5.Text <> "" And TextBox7.Text <> "" Then

            ' At least one of TextBox6, TxtMoneda1 or TxtMoneda2 must be filled in. If all three
            ' are blank, focus returns to TextBox6 and no product lookup runs.
            If TextBox6.Text = "" And TxtMoneda1.Text = "" And TxtMoneda2.Text = "" Then
                Mensaje("Ingrese una cotización por favor")
                TextBox6.Focus()

            Else
                ' An emptied barcode only clears the detail controls.
                If TextBox9.Text <> "" Then

                    ' Validar_Tabla maps the barcode to CODPRODUCTO within the current company. A
                    ' result of 0 means no match and leads to the "no existe" branch at the end.
                    Dim CodArticulo As Int64 = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                    If CodArticulo <> 0 Then
                        ' Validar solo para vendedores
                        ' Verificamos que los artículos de este rubro solo los venda el usuario autorizado
                        Dim CodRubro As Int64 = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "13", Principal.EmpCodigo, True)
                        Dim MiCodUsu As Int64 = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "OPERADOR1", Principal.EmpCodigo, True)
                        Dim CodRubroProducto As Int64 = sentFuncion.Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODPRODUCTO", CodArticulo, Principal.EmpCodigo, True)
                        ' Products whose rubro is the one numbered "13" may only be sold by the
                        ' user described as "OPERADOR1". Any other logged-in user has the detail
                        ' cleared and the handler stops.
                        If CodRubro = CodRubroProducto AndAlso Principal.UsuCodigo <> MiCodUsu Then
                            Mensaje("No puede vender este producto con su Usuario.")
                            limpiarDetalle()
                            TextBox9.Focus()
                            Return
                        End If
                        ' TextBox6 becomes read-only as soon as a valid barcode reaches this
                        ' point, even if a later check rejects the product.
                        TextBox6.ReadOnly = True
                        ' The 20-line cap applies only when EstadoDetalle is 0. With any other
                        ' EstadoDetalle value, a full grid does not block entry.
                        If detPresupuestoVentas.Rows.Count = 20 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "** 20 líneas de detalle " + vbCrLf + "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Return
                        End If

                        If EstadoDetalle = 0 Then
                            Dim ImporteDesc As Decimal = CDec("1")
                            TxtMoneda3.Text = ImporteDesc
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        End If

                        'valida si existe, dar error y borrar
                        For R As Integer = 1 To detPresupuestoVentas.Rows.Count
                            ' Each existing row's "codigo" is compared with the typed barcode. A
                            ' match rejects the product only when EstadoDetalle is 0, and it
                            ' clears the quantity, price and subtotal boxes.
                            If detPresupuestoVentas.Rows(R - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
                                Mensaje("Este producto ya fue ingresado")
                                TextBox9.Text = ""
                                TextBox10.Text = ""
                                TxtMoneda3.Text = ""
                                TxtMoneda4.Text = ""
                                TxtMoneda5.Text = ""
                                TxtMoneda6.Text = ""
                                TextBox9.Focus()
                                Return
                            End If
                        Next


                        ' A discontinued product only shows its discontinuation date. Entry
                        ' continues afterwards.
                        Dim discontinuado As Int64 = sentFuncion.Validar_Tabla("DISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                        If discontinuado = 1 Then
                            MessageBox.Show("Este producto está discontinuado desde: " + sentFuncion.Obtener_Fecha("FECHADISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo), "Producto Discontinuado")
                        End If

                        Dim Ds As New DataSet
                        Dim DsNro As New DataSet
                        ' TextBox9.Tag keeps the product code for later steps: the average cost
                        ' lookup, the branch stock query and verexistencias.
                        TextBox9.Tag = CodArticulo


#Region "Datos de Presupuesto"
                        Ds.Dispose()
                        Ds.Clear()
                        ' Productos_Datos returns the product row priced for tipocliente and for
                        ' the currency held in TextBox6.Tag.
                        Ds = sentPresupuestoVenta.Productos_Datos(CodArticulo, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, TextBox6.Tag, False, False)
                        ' Old bindings must be removed first, because Windows Forms throws if a
                        ' second binding targets the same control property.
                        LimpiarDatabindsMoneda()
                        LimpiarDatabinds()
                        estadotxt.DataBindings.Clear()

                        TextBox10.DataBindings.Add(New Binding("Text", Ds, "Table.DESPRODUCTO"))
                        TextBox10.DataBindings.Add(New Binding("Tag", Ds, "Table.CODMONEDA"))

                        TxtMoneda18.DataBindings.Add(New Binding("Text", Ds, "Table.ULTIMOCOSTO"))
                        TxtMoneda19.DataBindings.Add(New Binding("Text", Ds, "Table.PORCENTAJEIVA"))
                        TxtMoneda20.DataBindings.Add(New Binding("Text", Ds, "Table.COHEFICIENTEIVA"))
                        TxtMoneda21.DataBindings.Add(New Binding("Text", Ds, "Table.PORCENTAJEDESCUENTO"))

                        TextBox19.DataBindings.Add(New Binding("Text", Ds, "Table.NUMESTADOPRODUCTO"))
                        TextBox19.DataBindings.Add(New Binding("Tag", Ds, "Table.PRODUCTOACTIVO"))
                        ' A product marked "OFE" is refused when porcen is above zero, so a
                        ' discount set for the document blocks offer items.
                        If TextBox19.Text.Trim = "OFE" Then
                            If porcen > 0 Then
                                Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                                TextBox9.Text = ""
                                TextBox9.Focus()
                                Return
                            End If

                        End If
                        ' A PRODUCTOACTIVO value of 0 rejects the product and clears the barcode.
                        If TextBox19.Tag = 0 Then
                            Mensaje("Este producto ya está INACTIVO...")
                            TextBox9.Text = ""
                            TextBox9.Focus()
                            Return
                        End If
                        ' The IVA percent, IVA coefficient and discount values bound above are
                        ' re-set through TextoSQL after DecimalCotizacionProducto runs.
                        DecimalCotizacionProducto()
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)

#End Region
                        'Sentencia para tomar el clientes si el cliente es exento
                        Dim Exento As Int64 = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, True)

                        If Exento = 1 Then
                            TxtMoneda19.Text = (0)
                            TxtMoneda20.Text = (0)

                        End If
                        'Precio Lista
                        Dim pr As Decimal
                        If EstadoDetalle = 0 Then
                            ' A new line starts from price 0 so that SugerirPrecio fills
                            ' TxtMoneda4. The suggested value is then kept in precioventalista as
                            ' the reference minimum price.
                            TxtMoneda4.Text = (0) ' no carga en padre a esa variable
                        Else
                            pr = TxtMoneda4.Text
                        End If
                        SugerirPrecio(CodArticulo)
                        precioventalista = TxtMoneda4.Text
                        codmoneda = TextBox6.Tag
                        CotizacionMonedaProducto()
                        Dim PREUNITARIOLISTA As Decimal
                        Dim PRECIOBRUTO As Decimal
                        Dim PRECIONETO As Decimal
                        Dim preciobrutoiva As Decimal
                        Dim preciodescuento As Decimal
                        Dim porcentaje As Decimal
                        Dim coheficiente As Decimal
                        Dim cantidad As Decimal
                        Dim IVA As Decimal
                        ' When TextBox11 is 1, TxtMoneda4 changes from the list price to a price
                        ' that includes IVA. The rate comes from TxtMoneda19 when
                        ' Principal.CALCIVA is 0, otherwise from TxtMoneda22.
                        If TextBox11.Text = 1 Then
                            PREUNITARIOLISTA = TxtMoneda4.Text
                            If Principal.CALCIVA = 0 Then
                                preciobrutoiva = TxtMoneda19.Text
                                IVA = TxtMoneda19.Text
                            Else
                                preciobrutoiva = TxtMoneda22.Text
                                IVA = TxtMoneda22.Text
                            End If
                            'Sentencia para tomar el clientes si el cliente es exento
                            Dim Exento1 As Int64 = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, True)

                            If Exento1 = 1 Then
                                preciobrutoiva = 0
                            End If
                            ' Example: list price 100 with rate 21 gives 100 + 2100/100 = 121,
                            ' rounded by Ajuste to canDecimales. preciobrutosiva keeps the same
                            ' 121.
                            PRECIOBRUTO = PREUNITARIOLISTA + (PREUNITARIOLISTA * preciobrutoiva) / 100
                            PRECIOBRUTO = sentFuncion.Ajuste(PRECIOBRUTO, canDecimales)
                            preciobrutosiva = sentFuncion.Ajuste(PRECIOBRUTO, canDecimales)
                            preciodescuento = TxtMoneda17.Text
                            coheficiente = TxtMoneda21.Text
                            cantidad = TxtMoneda3.Text
                            ' The discount percentage is the document discount in TxtMoneda17 when
                            ' Principal.CALCDESC is 1. Otherwise it is the product discount bound
                            ' into TxtMoneda21.
                            If Principal.CALCDESC = 1 Then
                                porcentaje = preciodescuento
                            Else
                                porcentaje = coheficiente
                            End If
                            ' Continuing the example with 10%: 121 - 12.1 = 108.9. This is stored
                            ' in precionetociva, always rounded to 2 decimals.
                            PRECIONETO = preciobrutosiva - ((preciobrutosiva * porcentaje) / 100)
                            precionetociva = sentFuncion.Ajuste(PRECIONETO, 2)

                            TxtMoneda4.Text = PRECIOBRUTO
                            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        End If
                        ' With Tipoventaneta 1, the minimum-price reference is preciobrutosiva.
                        ' That value is recalculated only when TextBox11 is 1; otherwise it keeps
                        ' whatever an earlier call set.
                        If Tipoventaneta = 1 Then
                            precioventalista = preciobrutosiva
                        Else
                            precioventalista = TxtMoneda4.Text
                        End If
                        'Ultimo Costo
                        ultimocosto = TxtMoneda18.Text
                        ' A product priced in another currency has its last cost converted as cost
                        ' × TxtMoneda15 ÷ TxtMoneda1. For example, 10 × 1000 ÷ 500 = 20.
                        ' TxtMoneda1 must hold a non-zero number, or the division throws.
                        If TextBox10.Tag <> TextBox6.Tag Then
                            ultimocosto = sentFuncion.Ajuste((ultimocosto * TxtMoneda15.Text) / TxtMoneda1.Text, canDecimales)
                        End If
                        TxtMoneda18.Text = ultimocosto
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                        'Costo Promedio
                        Dim CostoPromedio As Decimal = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
                        If TextBox10.Tag <> TextBox6.Tag Then
                            CostoPromedio = sentFuncion.Ajuste((CostoPromedio * TxtMoneda15.Text) / TxtMoneda1.Text, canDecimales)
                        End If
                        ' ultimocostociva is the average cost plus IVA, for example 50 + 50×21/100
                        ' = 60.5. txtmoneda4_Validated compares the discounted price against it.
                        ultimocostociva = CostoPromedio + ((CostoPromedio * IVA) / 100)
                        ultimocostociva = sentFuncion.Ajuste(ultimocostociva, canDecimales)

                        ' Reads this product's stock rows for the current branch. StockNegativo 0
                        ' means the quantity may not exceed what is on hand.
                        dr = sentPresupuestoVenta.Producto_Sucursal(TextBox9.Tag, Principal.SucCodigo)
                        Dim CantidadImportada As Decimal = TxtMoneda3.Text
                        Dim StockProducto As Decimal
                        While dr.Read
                            StockProducto = dr("cantidad")


                            ' With StockNegativo 0, zero stock clears the detail. These branches
                            ' do not return, so the steps after the loop still run.
                            If StockProducto = 0 And StockNegativo = 0 Then
                                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()

                            Else
                                If TxtMoneda3.Text > StockProducto And StockNegativo = 0 Then
                                    Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                    limpiarDetalle()
                                    TextBox9.Focus()

                                End If
                            End If
                        End While
                        dr.Close()
                        ' The subtotal is quantity × unit price. It goes to TxtMoneda5 when the
                        ' IVA percent is 0, otherwise to TxtMoneda6. For example, 3 × 121 = 363 in
                        ' TxtMoneda6.
                        If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                            Dim cantidad1 As Decimal = TxtMoneda3.Text
                            Dim PREUNITARIOLISTA1 As Decimal
                            If Tipoventaneta = 1 Then
                                PREUNITARIOLISTA1 = preciobrutosiva
                            Else
                                PREUNITARIOLISTA1 = TxtMoneda4.Text
                            End If

                            ' ModificaPrecio 2 forbids going below precioventalista. The box is
                            ' reset to that value and refocused.
                            If ModificaPrecio = 2 Then

                                If PREUNITARIOLISTA1 < precioventalista Then

                                    Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    TxtMoneda4.Focus()
                                End If
                            End If
                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(cantidad1 * PREUNITARIOLISTA1)
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(cantidad1 * PREUNITARIOLISTA1)
                            End If
                            cotizacionMP = TxtMoneda1.Text
                            ' The unit price times the TxtMoneda1 rate must exceed 100. For
                            ' example, 0.5 × 150 = 75 is rejected as having no price, while 1 ×
                            ' 150 passes.
                            If PREUNITARIOLISTA1 * cotizacionMP <= 100 Then
                                Mensaje("Este producto no tiene precio...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                        ' verexistencias runs only for new lines (EstadoDetalle 0) with a resolved
                        ' product code.
                        If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                            verexistencias(TextBox9.Tag)
                        End If

                    Else
                        limpiarDetalle()
                        Mensaje("El codigo de producto no existe")
                        TextBox9.Focus()
                    End If

                Else
                    limpiarDetalle()

                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-checks a manually typed unit price, but only while cmdGrabar shows "&amp;Grabar" or
    ''' "&amp;GrabarMod.". It relies on precioventalista and ultimocostociva, which
    ''' TextBox9_Validated set earlier.
    ''' </summary>
    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated
        'Sentencia para cargar el precio de  venta Unitario
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                ' punit holds the quantity box and cantidad holds the price box. Their product is
                ' the same either way, and cantidad is what gets compared to the price floors.
                Dim punit As Decimal = TxtMoneda3.Text
                Dim cantidad As Decimal = TxtMoneda4.Text
                If ModificaPrecio = 2 Then
                    If cantidad < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.Text = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                If TxtMoneda4.Text > 0 Then
                    ' The price after the document discount in TxtMoneda17 is, for example, 121 -
                    ' 121×10/100 = 108.9. If it falls below ultimocostociva, mensajecosto runs,
                    ' and a sino of "NO" or blank deletes the line through EliminarDetalle2 with
                    ' Linea set to 1.
                    preciofinal = TxtMoneda4.Text - (TxtMoneda4.Text * TxtMoneda17.Text) / 100
                    preciofinal = Math.Round(preciofinal, canDecimales)
                    If preciofinal < ultimocostociva Then
                        mensajecosto()
                        If sino = "NO" Or sino = "" Then
                            Me.Linea = 1
                            Call EliminarDetalle2()
                        Else

                        End If
                    End If
                End If

                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoText(punit * cantidad)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoText(punit * cantidad)

                End If
                cotizacionMP = TxtMoneda1.Text
                If cantidad * cotizacionMP <= 100 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Enter moves to TxtMoneda11. A key is swallowed only when its code is 0.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Leaving TxtMoneda10 recomputes the totals through MakeTotales.
    ''' </summary>
    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Replaces detCobranza with an empty payment table. Line and installment number are Int64
    ''' columns, while amount and due date are stored as strings.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim Linea As New DataColumn("Lin", GetType(System.Int64))
        Dim Cuota As New DataColumn("Cuota", GetType(System.Int64))
        Dim Importe As New DataColumn("Importe", GetType(System.String))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(System.String))
        detCobranza.Columns.Add(Linea)
        detCobranza.Columns.Add(Cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Vencimiento)
    End Function
    ''' <summary>
    ''' The arrow-key handlers below move focus along a fixed order of header fields. Up and Down
    ''' are the only keys they handle.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' A blank date shows the blank-date message and then, because IsDate fails on it, the
    ''' invalid-date message too. A valid date is rewritten through CDate in the current culture's
    ''' format.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = True Then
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
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub txtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up goes to the discount box when it is editable, otherwise to the date box.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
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
    ''' Each cotización radio button carries its rate in Tag. Checking one copies that rate into its
    ''' box and reformats it, but only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion1Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

        End If
    End Sub
    Private Sub rbCotizacion2Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)

        End If
    End Sub
    Private Sub rbCotizacion2Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If

    End Sub
    Private Sub TxtMoneda13_TextChanged(sender As Object, e As EventArgs)


    End Sub
    ''' <summary>
    ''' Disables the same four containers that HabilitarPaneles re-enables.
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
    ''' Enter jumps to the discount box. '*' (code 42) opens the salesperson lookup, and a non-zero
    ''' key result fills TextBox7.Tag with the key, TextBox7 with the number and Label29 with the
    ''' name. The '*' itself is never typed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub
#End Region

End Class
End Namespace
