' Handles the totals, product entry and keyboard navigation of a form that credits goods returned
' from a sale. A product code typed in TextBox9 is looked up, merged with any detail line already
' holding it, and checked against the linked sale's detail (detVentas) to limit the quantity to
' what has not been returned yet. The resulting quantity times price is split into an exempt or
' taxed amount. MakeTotales then sums detNotaCredito into the footer boxes. Form-level state
' (Linea, EstadoDetalle, ModificaPrecioNC, the sale variables) is shared across these handlers,
' and most handlers act only while cmdGrabar is enabled, which is how the form marks editing mode.
#Region "Imports"

Imports Funcion.frmMensajes
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.OleDb

Imports EsquemasFacturacionElectronica
Imports FacturacionElectronica
Imports SentDevolucion
Imports SentMoneda
Imports SentProducto
Imports SentColor
Imports SentEmpresa
Imports SentConfiguracion
Imports SentCiudad
Imports SentComprobante
Imports SentDepartamento
Imports SentSaldoCliente
Imports SentCobrador
Imports SentTalle
Imports SentCuentaBancaria
Imports SentCuentasCaja
Imports SentPagoTarjetas
Imports SentCuentasSucursales
Imports SentDescuentoProducto
Imports System.Drawing.Printing
#End Region
Namespace stock
Partial Public Class NotaCredito
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Delete on the detail grid asks for confirmation first; only a Yes answer reaches the message
    ''' below.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown

        Select Case e.KeyCode
            Case Keys.Delete
                If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Mensaje("Borrando")
                End If


        End Select

    End Sub

    ''' <summary>
    ''' Selects the clicked detail row and loads it into the entry fields for editing.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        Dim dg As DataGrid
        Dim hti As DataGrid.HitTestInfo
        ' Outside editing mode a click only moves focus to the New button.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        ' The catch block is empty, so any exception from the hit test or cell lookup is discarded
        ' and the click does nothing further.
        Try
            dg = CType(sender, DataGrid)
            hti = dg.HitTest(e.X, e.Y)

            ' Column 0 of the clicked row is taken as the line number; CargarLinea relies on Linea
            ' being set before it runs.
            Linea = dgDetalle.Item(hti.Row, 0)

            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch

        Finally
        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds the footer from every row of detNotaCredito. It sums exempt, taxed, IVA, discount
    ''' and quantity, then derives the VAT-free taxed base and the final total.
    ''' </summary>
    Private Sub MakeTotales()
        Dim ExentaNC As Decimal
        Dim TotalNC As Decimal
        Dim i As Integer
        Dim t As Integer
        Dim TotalExenta As Decimal
        Dim TotalGravada As Decimal
        Dim TotalIva As Decimal
        Dim TotalVenta As Decimal
        Dim TotalDescuento As Decimal
        Dim CantidadNC As Decimal
        Dim TotalCantidad As Decimal
        Dim ExentaTexto As String
        Dim IvaTexto As String
        t = detNotaCredito.Rows.Count
        ' Rows are read with a 1-based counter, so each access subtracts one; an empty table
        ' leaves every total at zero.
        For i = 1 To t
            CantidadNC = detNotaCredito.Rows(i - 1).Item("Exenta")
            TotalExenta = TotalExenta + CantidadNC
            CantidadNC = detNotaCredito.Rows(i - 1).Item("Gravada")
            TotalGravada = TotalGravada + CantidadNC

            CantidadNC = detNotaCredito.Rows(i - 1).Item("Iva")
            TotalIva = TotalIva + CantidadNC

            CantidadNC = detNotaCredito.Rows(i - 1).Item("Descuento")
            TotalDescuento = TotalDescuento + CantidadNC

            CantidadNC = detNotaCredito.Rows(i - 1).Item("cantidad")
            TotalCantidad = TotalCantidad + CantidadNC
            CantidadNC = 0

        Next i

        txtmoneda10.Text = TotalDescuento
        TxtMoneda10.TextoSQL(txtmoneda10.Text)
        ' This subtotal ignores the discount; the discount is subtracted only in the final total.
        TotalVenta = TotalExenta + TotalGravada
        txtmoneda9.Text = TotalVenta
        TxtMoneda9.TextoSQL(txtmoneda9.Text)
        txtmoneda7.Text = TotalExenta
        TxtMoneda7.TextoSQL(txtmoneda7.Text)
        txtmoneda8.Text = TotalGravada
        TxtMoneda8.TextoSQL(txtmoneda8.Text)
        txtmoneda26.Text = TotalCantidad
        TxtMoneda26.TextoSQL(txtmoneda26.Text)

        ' IVA is rounded to the form's configured number of decimals before it is shown or stored.
        TotalIva = Math.Round(TotalIva, CanDecimales)
        txtmoneda11.Text = 0
        TotalNC = 0
        ' The amount is turned into text and reshaped so that a comma decimal separator becomes a
        ' dot, e.g. 1234,5 becomes 1234.5; the dot form goes into Tag and the displayed text stays
        ' the rounded sum.
        IvaTexto = TotalIva
        IvaTexto = IvaTexto.Replace(".", "")
        IvaTexto = IvaTexto.Replace(",", ".")
        txtmoneda11.Tag = IvaTexto
        txtmoneda11.Text = IvaTexto

        ' Default base: the taxed total minus the summed IVA of the lines.
        ExentaNC = TotalGravada - TotalIva

        ' When TxtMoneda17 is zero, IVA is taken as the 10% contained in the VAT-inclusive taxed
        ' total. For example, 110000 / 1.1 = 100000, and 10% of that is 10000, leaving a base of
        ' 100000. Only Tag is updated here; the displayed IVA keeps the summed value.
        If Me.TxtMoneda17.Text = 0 Then
            TotalIva = Math.Round(TotalGravada / 1.1 * 10 / 100, CanDecimales)
            ExentaNC = TotalGravada - TotalIva
            IvaTexto = TotalIva
            IvaTexto = IvaTexto.Replace(".", "")
            IvaTexto = IvaTexto.Replace(",", ".")
            txtmoneda11.Tag = IvaTexto
        End If

        ' The base is passed through Ajuste with the same decimal count and stored on
        ' txtmoneda8.Tag in dot-decimal form.
        ExentaNC = Ajuste(ExentaNC, CanDecimales)
        ExentaTexto = ExentaNC
        ExentaTexto = ExentaTexto.Replace(".", "")
        ExentaTexto = ExentaTexto.Replace(",", ".")
        txtmoneda8.Tag = ExentaTexto

        ' TotalNC is always zero at this point, so the total is exempt plus taxed minus discount,
        ' e.g. 5000 + 110000 - 2000 = 113000.
        TotalVenta = TotalExenta + TotalGravada + TotalNC - TotalDescuento

        TxtMoneda12.Text = TotalVenta
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub

    ''' <summary>
    ''' Runs when the product code is confirmed. It resolves the code, merges it with an existing
    ''' detail line, loads the product data, restricts the quantity to what remains returnable from
    ''' the linked sale, and computes the line amount.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' An empty code clears the entry fields and jumps to Save, so leaving the field blank ends
        ' product entry.
        If TextBox9.Text = "" Then
            LimpiarDetalle()
            cmdGrabar.Focus()
            Exit Sub
        End If ' en caso de que el codigo este vacio
        TextBox9.Text = Funcion.Cadenas.Reemplazar(TextBox9.Text.ToString, "-", "/")
        TextBox9.Text = Funcion.Cadenas.AllTrim(TextBox9.Text.ToString)

        Dim CodigoBarra As Long
        ' Looks up the product by its bar code field, limited to the current company and to active
        ' products; zero means no match and leads to the not-found branch at the end.
        CodigoBarra = Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo & " AND PRODUCTOACTIVO = 1")

        If CodigoBarra <> 0 Then

            Dim cantFilas As Integer
            Dim unidades As Decimal
            Dim unidadesAux As Decimal
            Dim lineaAnterior As Integer
            ' EstadoDetalle 0 marks a new line; its quantity starts at 1 before any merge.
            If EstadoDetalle = 0 Then
                txtmoneda3.Text = 1
            End If

            cantFilas = detNotaCredito.Rows.Count

            ' If another line already holds this code, the entry switches to editing that line and
            ' adds its quantity, e.g. existing 2 plus entered 1 gives 3. While editing (state 2),
            ' the line being edited is skipped so it is not counted twice.
            For lineaAnterior = 1 To cantFilas
                If EstadoDetalle = 2 And lineaAnterior <> Linea Then
                    If detNotaCredito.Rows(lineaAnterior - 1).Item("codigo") = TextBox9.Text Then
                        EstadoDetalle = 2
                        Linea = lineaAnterior

                        unidadesAux = detNotaCredito.Rows(lineaAnterior - 1).Item("Cantidad")
                        unidades = txtmoneda3.Text
                        txtmoneda3.Text = unidadesAux + unidades
                        Exit For
                    End If
                Else
                    If EstadoDetalle = 0 Then
                        If detNotaCredito.Rows(lineaAnterior - 1).Item("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Linea = lineaAnterior

                            unidadesAux = detNotaCredito.Rows(lineaAnterior - 1).Item("Cantidad")
                            unidades = txtmoneda3.Text
                            txtmoneda3.Text = unidadesAux + unidades
                            Exit For
                        End If
                    End If
                End If

            Next lineaAnterior


            ' Each product load replaces the bindings: the old ones are removed first so every
            ' control binds once to the new DataSet.
            Dim ds As New DataSet
            TextBox9.Tag = CodigoBarra
            ds.Dispose()
            ds.Clear()
            ds = sentNotaCredito.Productos_Datos(CodigoBarra, Principal.EmpCodigo)
            LimpiarDatabindsMoneda()
            LimpiarDatabinds()
            TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.DESPRODUCTO"))
            txtmoneda4.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))

            TextBox10.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            txtmoneda18.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
            txtmoneda19.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEIVA"))
            txtmoneda20.DataBindings.Add(New Binding("Text", ds, "Table.COHEFICIENTEIVA"))
            txtmoneda21.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEDESCUENTO"))
            txtmoneda27.DataBindings.Add(New Binding("Text", ds, "Table.COSTOPROMEDIO"))
            ' A temporary label reads the product's MODIFICAPRECIONC flag through binding. Giving
            ' it the form as parent gives it a binding context, so Tag is filled before it is
            ' read. Zero means the product may not be credited outside the linked sale.
            Dim myLabel As New Label()
            myLabel.Parent = Me '--> tells the label which control it will be nested in 
            With myLabel
                .DataBindings.Add(New Binding("Tag", ds, "Table.MODIFICAPRECIONC"))
                If .Tag = 0 Then
                    ModificaPrecioNC = 0
                Else
                    ModificaPrecioNC = 1
                End If
                .Dispose() ' --> disposes of the label
            End With


            DecimalCotizacionProducto()
            TxtMoneda18.TextoSQL(txtmoneda18.Text)
            TxtMoneda19.TextoSQL(txtmoneda19.Text)
            TxtMoneda20.TextoSQL(txtmoneda20.Text)
            TxtMoneda21.TextoSQL(txtmoneda21.Text)
            TxtMoneda27.TextoSQL(txtmoneda27.Text)
            SugerirPrecio(CodigoBarra)

            ' Keeps the bound list cost before txtmoneda4 is overwritten with the IVA-inclusive
            ' price below.
            PrecioVentaLista = txtmoneda4.Text
            codmoneda = TextBox6.Tag
            CotizacionMonedaProducto()
            Dim precioIva As Decimal
            Dim cantDevuelta As Decimal
            Dim i As Integer
            Dim cantMax As Integer
            ' Adds IVA to the cost, e.g. 1000 at 10% gives 1000 + 100 = 1100, rounded to the
            ' configured decimals.
            precioIva = txtmoneda4.Text + (txtmoneda4.Text * txtmoneda19.Text) / 100
            precioIva = Math.Round(precioIva, CanDecimales)
            TxtMoneda4.TextoSQL(precioIva)
            'Variables para buscar si el producto se encuentra en el detalle de la venta
            'y obtener sus precios.
            canventa = 0
            prebruventa = 0
            prenetventa = 0
            prelisventa = 0
            cosventa = 0
            ivaventa = 0
            descventa = 0
            porcomiventa = 0
            cosproventa = 0
            encontro = 0
            cantMax = detVentas.Rows.Count
            ' Finds the first sale detail row with this product and reads its prices, cost, IVA
            ' and discount percentages.
            For i = 1 To cantMax
                If CodigoBarra = detVentas.Rows(i - 1).Item("codproducto") Then
                    encontro = 1
                    canventa = detVentas.Rows(i - 1).Item("cantidad")
                    ' Subtracts what earlier credit notes already returned for this sale and
                    ' product; if several rows are read, the last one wins. For example, 5 sold
                    ' with 2 returned leaves 3 returnable.
                    dr = sentNotaCredito.cantidad_devuelta(ExisteVenta, TextBox9.Tag)
                    While dr.Read
                        cantDevuelta = dr.Item("cantidaddevuelta")
                    End While
                    dr.Close()

                    canventa = canventa - cantDevuelta
                    prebruventa = detVentas.Rows(i - 1).Item("precioventabruto")
                    prenetventa = detVentas.Rows(i - 1).Item("precioventaneto")
                    prelisventa = detVentas.Rows(i - 1).Item("precioventalista")
                    cosventa = detVentas.Rows(i - 1).Item("ultimocosto")
                    ivaventa = detVentas.Rows(i - 1).Item("poriva")
                    descventa = detVentas.Rows(i - 1).Item("pordesc")
                    porcomiventa = detVentas.Rows(i - 1).Item("precioventalista")
                    cosproventa = detVentas.Rows(i - 1).Item("costopromedio")
                    Exit For
                End If
            Next i

            'Si encontro el producto en el detalle de la venta a devolver capturar los valores.
            If encontro = 1 Then
                ' The quantity defaults to the whole remaining balance at the sale's gross price.
                ' The amount goes to the exempt box when the sale line had no IVA and to the taxed
                ' box otherwise.
                If canventa > 0 Then
                    txtmoneda3.Text = canventa
                    txtmoneda4.Text = prebruventa
                    If ivaventa = 0 Then
                        txtmoneda5.Text = prebruventa * canventa
                        txtmoneda6.Text = 0
                    Else
                        txtmoneda5.Text = 0
                        txtmoneda6.Text = prebruventa * canventa
                    End If
                    txtmoneda17.Text = descventa
                    txtmoneda18.Text = cosventa
                    txtmoneda19.Text = ivaventa
                    txtmoneda21.Text = descventa
                    txtmoneda27.Text = cosproventa
                    TxtMoneda3.TextoSQL(txtmoneda3.Text)
                    TxtMoneda4.TextoSQL(txtmoneda4.Text)
                    TxtMoneda5.TextoSQL(txtmoneda5.Text)
                    TxtMoneda6.TextoSQL(txtmoneda6.Text)
                    TxtMoneda21.TextoSQL(txtmoneda21.Text)
                    TxtMoneda18.TextoSQL(txtmoneda18.Text)
                    TxtMoneda19.TextoSQL(txtmoneda19.Text)

                Else
                    ' Nothing is left to return, so the entry is cleared and the code field gets
                    ' focus again.
                    Mensaje("Este producto ya fue completamente devuelto")
                    LimpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                ' With no sale linked, any product can be credited at its list data.
                If detVentas.Rows.Count = 0 Then
                    codmoneda = TextBox6.Tag
                    CotizacionMonedaProducto()
                    If TextBox10.Tag <> TextBox6.Tag Then
                        Dim costoConvertido As Decimal
                        Dim cos As Decimal
                        Dim cot As Decimal
                        Dim cotv As Decimal
                        cos = txtmoneda4.Text
                        cot = TxtMoneda15.Text
                        cotv = txtmoneda1.Text

                        costoConvertido = 0
                        costoConvertido = cos * cot
                        costoConvertido = (costoConvertido / cotv)
                    End If
                Else
                    ' The sale is linked but this product was not sold in it; this is allowed only
                    ' when the product's flag permits it.
                    If ModificaPrecioNC = 0 Then
                        Mensaje("Este producto no se encuentra en la venta especificada...!")
                        LimpiarDetalle()
                        TextBox9.Focus()


                        Exit Sub
                    End If
                End If
            End If
            'Comprobar la cantidad. ***AGREGADO EL 25/10/2012***
            If encontro = 1 Then
                If txtmoneda3.Text.Length = 0 Then
                    txtmoneda3.Text = 1
                    TxtMoneda3.TextoSQL(txtmoneda3.Text)
                End If
                Dim CantidadIngresada As Decimal
                CantidadIngresada = txtmoneda3.Text
                If CantidadIngresada > canventa Then
                    Mensaje("La cantidad ingresada es mayor al saldo")
                    txtmoneda3.Focus()
                End If
            End If
            ' Blank price is treated as zero so the Decimal conversion below does not fail.
            If txtmoneda4.Text.Length = 0 Then
                txtmoneda4.Text = 0
            End If
            Dim X As Decimal

            Dim Y As Decimal

            X = txtmoneda3.Text

            Y = txtmoneda4.Text
            ' The line amount goes wholly to exempt (txtmoneda5) when the IVA percent is zero and
            ' wholly to taxed (txtmoneda6) otherwise; the other box is zeroed.
            If txtmoneda19.Text = 0 Then
                TxtMoneda5.TextoText(X * Y)
                txtmoneda6.Text = 0
            Else
                TxtMoneda6.TextoText(X * Y)
                txtmoneda5.Text = 0
            End If
        Else
            Mensaje("El codigo de producto no existe")
            LimpiarDetalle()
            TextBox9.Focus()


        End If
    End Sub

    ''' <summary>
    ''' Recomputes the line amount after the price is edited, using the same exempt/taxed split as
    ''' product entry; blank quantity or price count as zero.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If txtmoneda3.Text.Length = 0 Then
            txtmoneda3.Text = 0
        End If
        If txtmoneda4.Text.Length = 0 Then
            txtmoneda4.Text = 0
        End If
        Dim X As Decimal
        Dim Y As Decimal

        X = txtmoneda3.Text
        Y = txtmoneda4.Text
        If txtmoneda19.Text = 0 Then
            TxtMoneda5.TextoText(X * Y)
            txtmoneda6.Text = 0
        Else
            TxtMoneda6.TextoText(X * Y)
            txtmoneda5.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the discount box to the IVA box; a null character is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)

        If intkeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If

        If intkeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Editing the discount changes the final total, so all totals are rebuilt.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()

    End Sub

    ''' <summary>
    ''' Up and Down arrows walk focus along the header fields; Up stays on TextBox2 because it is
    ''' the first in the chain.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
    ''' Checks the document date only in editing mode. A blank date shows a message and sends focus
    ''' to TextBox8; a valid date is rewritten in its normalized form.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        If TextBox5.Text = "" Then
            Mensaje("La fecha del comprobante no puede quedar en blanco")
            TextBox8.Focus()
        End If

        If IsDate(TextBox5.Text) Then
            TextBox5.Text = CDate(TextBox5.Text)
        Else
            Mensaje("La fecha introducida no es válida")
        End If
    End Sub
    ''' <summary>
    ''' Down from TextBox6 continues to the first exchange rate field.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Moves between the currency field, the first rate and the second rate.
    ''' </summary>
    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Each rate radio button holds its buy or sell rate in Tag; selecting it copies that rate into
    ''' the matching rate box, but only in editing mode.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        TxtMoneda1.Text = rbCotizacion1Compra.Tag
        TxtMoneda1.TextoText(txtmoneda1.Text)
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        TxtMoneda1.Text = rbCotizacion1Venta.Tag
        TxtMoneda1.TextoText(txtmoneda1.Text)
    End Sub


    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        TxtMoneda2.Text = rbCotizacion2Compra.Tag
        TxtMoneda2.TextoText(txtmoneda2.Text)
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        TxtMoneda2.Text = rbCotizacion2Venta.Tag
        TxtMoneda2.TextoText(txtmoneda2.Text)
    End Sub

    ''' <summary>
    ''' Disables the two group boxes and Panel2 together; HabilitarPaneles below re-enables the same
    ''' three controls.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter and the asterisk key drive the sale-number field.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)

        ' Enter goes back to TextBox6 while it is empty; otherwise it goes on to product entry.
        If intkeyAscii = 13 Then
            If TextBox6.Text = "" Then
                TextBox6.Focus()
            Else
                TextBox9.Focus()
            End If ' End if de campo fecha comp.(vacio?)
        End If ' End if de Chr(13), intro.

        ' The asterisk opens a search of unannulled sales (ESTADO 0) with their client names. It
        ' is limited to the client in TextBox2.Tag when one is chosen; the filter ends with the
        ' company column, which the search completes.
        If intkeyAscii = 42 Then

            If TextBox2.Tag <> 0 Then
                Buscar_Tabla_Ultimo("VENTAS V JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                                    "RTRIM(CONVERT(VARCHAR(10),V.FECHAVENTA,103))", "V.CODVENTA", "V.NUMVENTA",
                                    "Buscar Comprobante", "V.CODCLIENTE = " & TextBox2.Tag & " AND V.ESTADO=0 AND V.CODEMPRESA=", "", "",
                                    "RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE)", "Cliente", "", "", "", "", "", "")
            Else
                Buscar_Tabla_Ultimo("VENTAS V JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                                    "RTRIM(CONVERT(VARCHAR(10),V.FECHAVENTA,103))", "V.CODVENTA", "V.NUMVENTA",
                                    "Buscar Comprobante", "V.CODEMPRESA =", "", "", "RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE)",
                                    "Cliente", "", "", "", "", "", "")
            End If

            ' Campo_clave_tablas holds the search result: zero means nothing was chosen and clears
            ' the field. Otherwise the sale key goes to Tag and its number is shown.
            If Campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
            Else
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Campo_clave_tablas, Principal.EmpCodigo)
            End If ' Si no se eligio nada  : Si se eligio alguien o algo

            ' Marks the asterisk as handled so it is not typed into the field.
            e.Handled = True
        End If

        If intkeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up goes to TextBox8 and Down goes to the product code.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Moves between the fields around the date.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

End Class
End Namespace
