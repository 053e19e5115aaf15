' Handles the sale-detail and payment-terms part of the sales form: it checks a product entered by
' barcode, fills its price, IVA and cost, and keeps the per-line amounts, price floor and stock
' checks in step with edits. The barcode handler fills the module-level values (precioventalista,
' ultimocostociva, cotizacionMP and others) that the price handler reuses later, so the price
' handler depends on a product having been loaded first. The rest builds and fills the detCobranza
' installment table shown in DgCuotas, with textfocus2 acting as a text-driven trigger for adding
' installment rows.
Option Compare Text

Imports Funcion.sentFuncion
Imports stock.sentVarios
Imports stock.zalroRex
Imports stock.CapaNegocio
Imports stock.sentVentas
Imports System.Drawing.Rectangle
Imports System.Security.Cryptography


Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated

        ' A payment condition is required first because the price and stock checks below depend on
        ' the header being complete; a blank barcode only clears the detail line.
        If TextBox20.Text.Trim.Length = 0 Then
            Mensaje("Debe ingresar la Condición de Pago antes de cargar el detalle de la venta")
            TextBox20.Focus()
            limpiarDetalle()
        ElseIf TextBox9.Text = "" Then
            limpiarDetalle()
        Else


            Dim cod As Long, erublico As Long, cliempleado As Long, cliproducto As Long
            ' Validar_Tabla returns 0 when the barcode matches no product, and that ends
            ' validation silently.
            cod = Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

            If cod = 0 Then
                Exit Sub
            Else

                ' The product is blocked unless its rubro differs from the one fetched here, or
                ' the current user is the single user fetched on the next line.
                erublico = Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "13", EmpCodigo, True)
                cliempleado = Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "MARCOS", EmpCodigo, True)
                cliproducto = Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODPRODUCTO", cod, EmpCodigo, True)

                If erublico = cliproducto Then
                    If Not UsuCodigo = cliempleado Then
                        Mensaje("No puede vender este producto con su Usuario.")
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
                TextBox6.ReadOnly = True

                ' The 20-line limit and the duplicate check apply only when EstadoDetalle is 0,
                ' that is, when a new line is being added rather than an existing one edited.
                If (detVentas.Rows.Count) = 20 And EstadoDetalle = 0 Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbNewLine & "** 20 líneas de detalle" & vbNewLine &
                        "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If
                Dim alis32 As Decimal
                ' A new line starts with a quantity of 1.
                If EstadoDetalle = 0 Then
                    alis32 = 1
                    TxtMoneda3.Text = alis32
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If

                Dim CantR As Integer
                Dim cont As Integer
                CantR = detVentas.Rows.Count

                ' Rows are 1-based in the loop, so cont - 1 indexes detVentas; a barcode already
                ' in the "codigo" column is rejected and the entry fields are cleared.
                For cont = 1 To CantR
                    If detVentas.Rows(cont - 1)("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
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
                disc = Validar_Tabla("DISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

                ' A discontinued product only shows a warning with its date; the sale continues.
                If disc = 1 Then
                    MessageBox.Show("Este producto está discontinuado desde: " & Obtener_Fecha("FECHADISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo), "Producto Discontinuado")
                End If

                Dim unprod As New DataSet
                Dim unstock As New DataSet
                TextBox9.Tag = cod
                ultimoinventario = ""

                ' The last inventory date is looked up for this product and the branch in
                ' TextBox17.Tag; an empty result skips the date check.
                ultimoinventario = fechaUltimoInventario(TextBox9.Tag, TextBox17.Tag)

                If ultimoinventario <> "" Then
                    If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                        Mensaje("Fecha de comprobante menor a fecha de ultimo inventario...!")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

                Dim ds As DataSet
                unprod.Dispose()
                unprod.Clear()


                ' The product row depends on the client type and on the sale currency in
                ' TextBox6.Tag; a copy of it feeds the bindings below.
                ds = sentVentas.Productos_Datos(cod, EmpCodigo, SucCodigo, tipocliente, TextBox6.Tag)

                unprod = ds.Copy

                ' Old bindings must be cleared before adding new ones, because adding a second
                ' binding to the same property of a control raises an error.
                LimpiarDatabindsMoneda()

                LimpiarDatabinds()

                estadotxt.DataBindings.Clear()

                activotxt.DataBindings.Clear()

                ' Each binding reads the first row of the table named "Table" in the copied
                ' dataset, so the text boxes show the loaded product at once.
                TextBox10.DataBindings.Add(New Binding("Text", unprod, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", unprod, "Table.CODMONEDA"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", unprod, "Table.ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", unprod, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", unprod, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", unprod, "Table.PORCENTAJEDESCUENTO"))


                TextBox19.DataBindings.Add(New Binding("Text", unprod, "Table.NUMESTADOPRODUCTO"))
                TextBox19.DataBindings.Add(New Binding("Tag", unprod, "Table.PRODUCTOACTIVO"))
                TxtMoneda30.DataBindings.Add(New Binding("Text", unprod, "Table.COSTOPP"))

                actualizaStockTxt.Text = Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo, True)


                ' A product in the "OFE" state cannot be sold while a discount percentage (porcen)
                ' is set.
                If TextBox19.Text.Trim = "OFE" Then
                    If porcen > 0 Then
                        Mensaje("Este producto está en oferta, no puede otorgar descuentos")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

                ' PRODUCTOACTIVO is bound to the tag, so 0 means the product is inactive and the
                ' line is refused.
                If TextBox19.Tag = 0 Then
                    Mensaje("Este producto ya está INACTIVO...")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If

                DecimalCotizacionProducto()

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                TxtMoneda30.TextoSQL(TxtMoneda30.Text)

                'evaluar excento
                If Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                    TxtMoneda19.Text = 0
                    TxtMoneda20.Text = 0
                End If


                Dim prcli As Decimal
                If EstadoDetalle = 0 Then
                    TxtMoneda4.Text = 0
                Else
                    prcli = TxtMoneda4.Text
                End If
                SugerirPrecio(cod)

                codmoneda = TextBox6.Tag

                CotizacionMonedaProducto()

                Dim pivaprod21 As Decimal
                Dim precio As Decimal
                ' This price block runs only when TextBox11 holds 1; otherwise pivaprod21 stays 0,
                ' so the cost with IVA below equals the plain cost.
                If TextBox11.Text = 1 Then
                    precio = precioventalista
                    Dim porceniva As Decimal
                    Dim preciobruto As Decimal
                    ' CALCIVA picks the IVA source: 0 uses the product's own rate, any other value
                    ' uses TxtMoneda22.
                    If CALCIVA = 0 Then
                        porceniva = TxtMoneda19.Text
                        pivaprod21 = TxtMoneda19.Text
                    Else
                        porceniva = TxtMoneda22.Text
                        pivaprod21 = TxtMoneda22.Text
                    End If
                    'evaluar excento
                    If Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                        ' Only porceniva is zeroed for an exempt client; pivaprod21 keeps the
                        ' rate, so the cost with IVA still includes it.
                        porceniva = 0
                    End If

                    ' Example: a list price of 100 with 21% IVA gives 100 + 21 = 121, then rounded
                    ' to canDecimales.
                    preciobruto = precio + (precio * porceniva / 100)
                    preciobruto = Ajuste(preciobruto, canDecimales)
                    preciobrutosiva = preciobruto
                    Dim nextxt1 As Decimal
                    Dim otxtdes As Decimal
                    nextxt1 = TxtMoneda17.Text
                    otxtdes = TxtMoneda21.Text
                    Dim prdescatxt As Decimal
                    prdescatxt = TxtMoneda3.Text
                    Dim valx As Decimal
                    ' CALCDESC = 1 applies the general discount in TxtMoneda17; any other value
                    ' uses the product discount in TxtMoneda21. With 121 and 10%, precionetociva
                    ' is 121 - 12.1 = 108.90.
                    If CALCDESC = 1 Then
                        valx = nextxt1
                    Else
                        valx = otxtdes
                    End If
                    precionetociva = Ajuste(preciobrutosiva - (preciobrutosiva * valx / 100), 2)
                    ' The price field receives the gross price with IVA, not the discounted net
                    ' price.
                    TxtMoneda4.Text = preciobrutosiva
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If
                ' Whatever price TxtMoneda4 now holds becomes precioventalista, the floor enforced
                ' when ModificaPrecio is 2.
                precioventalista = TxtMoneda4.Text

                ultimocosto = TxtMoneda18.Text

                '' verificamos que fue diferente la moneda de la ultima compra con la de venta
                If (TextBox10.Tag <> TextBox6.Tag) Then
                    'pasar el costo a pesos para poder pasar a la moneda de venta
                    ultimocosto = Ajuste(ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text, canDecimales)
                End If

                TxtMoneda18.Text = ultimocosto
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                'costo PP
                costopro = TxtMoneda30.Text
                If (TextBox10.Tag <> TextBox6.Tag) Then
                    'pasar el costo a pesos para poder pasar a la moneda de venta
                    costopro = Ajuste(costopro * TxtMoneda15.Text / TxtMoneda1.Text, canDecimales)
                End If
                ' The average cost plus IVA is kept in ultimocostociva; the price handler compares
                ' the discounted price against it to warn about selling below cost.
                ultimocostociva = costopro + ((costopro * pivaprod21) / 100)
                ultimocostociva = Ajuste(ultimocostociva, canDecimales)
                TxtMoneda30.Text = costopro
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)

                dr = sentVentas.Producto_Sucursal(TextBox9.Tag, TextBox17.Tag)
                Dim cant, canttotal As Decimal
                cant = TxtMoneda3.Text
                ' Stock is checked only for products that update stock; StockNegativo other than 0
                ' allows selling with zero or short existence.
                If (actualizaStockTxt.Text = "1") Then
                    While dr.Read()
                        canttotal = dr("cantidad")
                        If canttotal = 0 And StockNegativo = 0 Then
                            Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            limpiarDetalle()
                            TextBox9.Focus()

                        Else
                            ' A short-stock failure clears the line but the handler keeps running
                            ' after the loop, and the reader is closed in both cases.
                            If TxtMoneda3.Text > canttotal And StockNegativo = 0 Then
                                Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                    End While
                End If
                dr.Close()


                ' Line amounts are computed only while saving is enabled and a quantity is
                ' present.
                If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                    Dim can00 As Decimal
                    Dim pre00 As Decimal
                    can00 = TxtMoneda3.Text
                    pre00 = TxtMoneda4.Text
                    'verificamos que el precio de venta sea mayor a precio sugerido con iva
                    If ModificaPrecio = 2 Then
                        'verificamos que el precio de venta sea mayor a precio sugerido con iva
                        If pre00 < precioventalista Then
                            Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                            TxtMoneda4.TextoSQL(precioventalista)
                            TxtMoneda4.Focus()
                        End If
                    End If
                    ' A zero IVA percent puts the amount in TxtMoneda5 and zeroes TxtMoneda6,
                    ' otherwise the reverse; the amount is rounded to whole units with
                    ' Math.Round's default to-even rule, so 2 × 10.25 = 20.5 becomes 20.
                    If TxtMoneda19.Text = 0 Then
                        TxtMoneda5.TextoSQL((Math.Round(can00 * pre00, 0)).ToString)
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL((Math.Round(can00 * pre00, 0)).ToString)
                    End If

                    ModuloCodigo = "PRECIO DE VENTA" ' Modulo Lista de Precios Asignados
                    ' When Entrar_OpciondeMenu returns 0, the price converted with TxtMoneda1 must
                    ' be above 100, otherwise just above 0; for example 0.5 × 150 = 75 is refused
                    ' under the first rule.
                    If Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                        cotizacionMP = TxtMoneda1.Text
                        If pre00 * cotizacionMP > 100 Then

                        Else
                            Mensaje("Este producto no tiene precio...Verifique!!!")
                            limpiarDetalle()
                            TextBox9.Focus()
                        End If

                    Else
                        cotizacionMP = TxtMoneda1.Text
                        If pre00 * cotizacionMP > 0 Then

                        Else
                            Mensaje("Este producto no tiene precio...Verifique!!!")
                            limpiarDetalle()
                            TextBox9.Focus()
                        End If
                    End If
                End If
                ' Existences are shown only for a newly added line of a product that updates
                ' stock.
                If TextBox9.Tag > 0 And EstadoDetalle = 0 Then
                    If actualizaStockTxt.Text = "1" Then
                        verexistencias(TextBox9.Tag)
                    End If
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Recomputes the line after the price is edited, only while the save button shows one of its
    ''' two save captions.
    ''' </summary>
    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated

        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                ' Empty quantity or price fields are set to 0 so the Decimal conversions below do
                ' not fail on blank text.
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If

                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                Dim can0 As Decimal
                Dim pre0 As Decimal
                can0 = TxtMoneda3.Text
                pre0 = TxtMoneda4.Text
                'verificamos que el precio de venta sea mayor a precio sugerido con iva
                If ModificaPrecio = 2 Then
                    If pre0 < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        ' pre0 is reset to the floor as well, so the amounts below use the
                        ' corrected price rather than the rejected one.
                        pre0 = precioventalista
                        TxtMoneda4.Focus()
                    Else
                    End If
                End If
                ' The general discount from TxtMoneda17 is applied before comparing with the cost;
                ' for example 121 with 10% gives 108.9.
                preciofinal = TxtMoneda4.Text - ((TxtMoneda4.Text * TxtMoneda17.Text) / 100)
                preciofinal = Math.Round(preciofinal, canDecimales)
                If preciofinal < ultimocostociva Then
                    mensajecosto()
                    ' mensajecosto is expected to leave the user's answer in sino; a "NO" or an
                    ' empty answer removes the detail through EliminarDetalle2 with Linea set to
                    ' 1.
                    If (sino = "NO" Or sino = "") Then
                        Linea = 1
                        EliminarDetalle2()
                    End If
                End If
                ' Unlike the barcode handler, the amount here is not rounded to whole units before
                ' it is stored.
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(can0 * pre0)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(can0 * pre0)
                End If

                ModuloCodigo = "PRECIO DE VENTA" ' Modulo Lista de Precios Asignados
                ' Same minimum-price rule as in the barcode handler, tested against the possibly
                ' corrected pre0.
                If Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    cotizacionMP = TxtMoneda1.Text
                    If pre0 * cotizacionMP > 100 Then

                    Else
                        Mensaje("Este producto no tiene precio...Verifique!!!")
                        limpiarDetalle()
                        TextBox9.Focus()
                    End If

                Else
                    cotizacionMP = TxtMoneda1.Text
                    If pre0 * cotizacionMP > 0 Then

                    Else
                        Mensaje("Este producto no tiene precio...Verifique!!!")
                        limpiarDetalle()
                        TextBox9.Focus()
                    End If
                End If

            End If
        End If

    End Sub

    Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        ' Enter moves focus to TxtMoneda11; a null character is swallowed.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        ' Leaving TxtMoneda10 recalculates the totals through MakeTotales.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Resets every payment-plan field, including the installment count, and returns focus to the
    ''' count so a new plan can be entered.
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
    ''' Clears only the per-installment fields (number, amount, due date), keeping the count and the
    ''' other plan fields for the next row.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""

    End Sub

    ''' <summary>
    ''' textfocus2 works as a small state machine driven by its text: "linea" adds an installment
    ''' and switches to "agregarcuotas()".
    ''' </summary>
    Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        ' Because the text was just changed above, a "linea" value runs both steps in one call,
        ' ending with the installment fields cleared and focus on TxtMoneda16.
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub
    Private Function MakeTableFpago()
        ' Builds a new installment table; Importe and Vencimiento are kept as text exactly as
        ' typed, and Lin is the 1-based row number.
        detCobranza = New DataTable("detCobranza")
        Dim colLinea As New DataColumn("Lin", GetType(Long))
        Dim colcuota As New DataColumn("Cuota", GetType(Long))
        Dim colimporte As New DataColumn("Importe", GetType(String))
        Dim colVencimiento As New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(colLinea)
        detCobranza.Columns.Add(colcuota)
        detCobranza.Columns.Add(colimporte)
        detCobranza.Columns.Add(colVencimiento)
    End Function
    Private Function MakeDataSetCobranza()
        ' The table is added to myDataSet2 only when no table of that name is present yet, so
        ' repeated calls do not add it twice.
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If
        ' EstadoDetalle2 = 2 means editing: row Linea_2 (1-based) is overwritten, then both edit
        ' markers are reset to 0.
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim fila As DataRow
            ' Example: with two rows already present the new row gets Lin 3, and Cuota 3 too when
            ' TxtMoneda16 is blank.
            Dim contador As Integer = detCobranza.Rows.Count + 1
            fila = detCobranza.NewRow()
            fila("Lin") = contador
            detCobranza.Rows.Add(fila)
            detCobranza.Rows(contador - 1)("Cuota") = IIf(TxtMoneda16.Text = "", contador, TxtMoneda16.Text)
            detCobranza.Rows(contador - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(contador - 1)("Vencimiento") = TextBox25.Text
        End If

    End Function
    Private Function MakeDataStyleCobranza()
        Dim dg As New DataGridTableStyle
        ' The style applies only while the grid shows a table whose name matches "detCobranza".
        dg.MappingName = "detCobranza"
        dg.AlternatingBackColor = Color.LightGray

        Dim dgt1 As New DataGridTextBoxColumn
        dgt1.MappingName = "Lin"
        dgt1.HeaderText = "Lin"
        ' A width of 0 hides the Lin column while keeping it mapped for the row index.
        dgt1.Width = 0
        dg.GridColumnStyles.Add(dgt1)

        dgt1 = New DataGridTextBoxColumn
        dgt1.MappingName = "Cuota"
        dgt1.HeaderText = "Cuota"
        dgt1.Width = 50
        dg.GridColumnStyles.Add(dgt1)

        ''segundo
        dgt1 = New DataGridTextBoxColumn
        dgt1.MappingName = "Importe"
        dgt1.HeaderText = "Importe"
        dgt1.Width = 100
        dgt1.Alignment = HorizontalAlignment.Right
        dg.GridColumnStyles.Add(dgt1)

        dgt1 = New DataGridTextBoxColumn
        dgt1.MappingName = "Vencimiento"
        dgt1.HeaderText = "Vencimiento"
        dgt1.Width = 100
        dg.GridColumnStyles.Add(dgt1)

        dg.SelectionBackColor = Color.PaleGreen

        ' Clearing the old styles before adding keeps a single style for the table name, since a
        ' grid allows only one per mapping name.
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(dg)

    End Function

    ''' <summary>
    ''' Prepares entry of the next installment by clearing its fields and focusing the installment
    ''' number.
    ''' </summary>
    Private Function agregarcuotas()

        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function


End Class

End Namespace
