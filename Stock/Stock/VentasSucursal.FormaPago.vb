' Handles entry of a sale line on a screen that can bill from the own branch (SUC "001") or a
' second branch (SUC "002"), plus the payment-terms controls. The barcode handler checks family,
' stock and the line limit through Validar_Tabla and Producto_Sucursal. It rejects duplicate lines
' in detVentas, binds the Productos_Datos result to the detail boxes, then derives price, IVA,
' converted costs, discount and commission. The price handler reuses precioventalista from the
' barcode handler, so the barcode must be validated first. Shared form fields (EstadoDetalle,
' detVentas, comision, porcen, ultimocosto, costopro) carry state between handlers.
Imports Stock.Funcion
Imports MetroFramework
Imports Stock.SentVentas
Imports Stock.BD
Imports LaMarvin.Windows.Forms
Imports MetroFramework.Controls
Imports Stock.EsquemasFacturacionElectronica
Imports Stock.SentProducto

Namespace Stock
Partial Public Class VentasSucursal
    Inherits Form

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        ' Four decimals are set on the price and amount boxes before any value is bound or
        ' written, so the values loaded below are shown with that precision.
        TxtMoneda4.TxtMonedaDecimales = 4
        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4

        Dim a As Long
        Dim codproducto As Long
        ' Validar_Tabla returns the CODFAMILIA of the product whose CODIGOBARRA matches the typed
        ' code for EmpCodigo; a family code of 3 blocks the product on this screen.
        a = funcion.Validar_Tabla("CODFAMILIA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
        If a = 3 Then
            men = "Este producto no puede ser facturado en esta pantalla...Verifique!!!"

            ' The detail entry is reset through agregarNuevoDetalle and focus returns to the code
            ' box before the message is shown.
            agregarNuevoDetalle()
            TextBox9.Focus()
            MsgBox(men, MsgBoxStyle.Critical, "Ventas")
        Else
            If TextBox9.Text <> "" Then
                ' A zero result means no product with that barcode exists for the company, so the
                ' detail is cleared and entry stops here.
                codproducto = Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
                If codproducto = 0 Then
                    limpiarDetalle()
                    Mensaje("El codigo de producto no existe")
                    TextBox9.Focus()
                Else
                    TextBox6.ReadOnly = True
                    Dim cantidadstock As Decimal
                    Dim cantsuc As Decimal
                    Dim cantidadPstock As Decimal
                    Dim AcSt As Long
                    Dim TipoO As Integer
                    ' The Tag keeps the numeric product code; Producto_Sucursal reads it back with
                    ' Val, and it is set again after the duplicate check.
                    TextBox9.Tag = codproducto
                    ' RadioButton5 means own branch, with stock type 17 and SUC "001".
                    ' RadioButton6 means the other branch, with type 18 and "002". TextBox27 holds
                    ' the SUC used by the duplicate check below. If neither is checked, TipoO
                    ' stays 0.
                    If RadioButton5.Checked Then
                        TipoO = 17
                        TextBox27.Text = "001"
                    ElseIf RadioButton6.Checked Then
                        TipoO = 18
                        TextBox27.Text = "002"
                    End If

                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If
                    ' AcSt = 1 marks a product that keeps stock; only then are the shortage
                    ' messages shown.
                    dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), TipoO)
                    AcSt = Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
                    If dr.HasRows Then
                        While dr.Read
                            cantidadstock = dr.Item("cantidad")
                            ' With zero stock and negative stock not allowed, the type 18 branch
                            ' is queried. cantsuc keeps the last row read. A positive quantity
                            ' switches the line to RadioButton6 so it is billed as a transfer.
                            If cantidadstock = 0 And StockNegativo = 0 Then
                                dr3 = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), 18)
                                While dr3.Read()
                                    cantsuc = dr3.Item("cantidad")
                                End While
                                If cantsuc > 0 Then
                                    Mensaje("Esta linea generara una Transferencia!!!")
                                    RadioButton6.Checked = True
                                    TxtMoneda3.Focus()
                                End If
                                dr3.Close()
                            Else
                                If AcSt = 1 Then
                                    If cantidadPstock > cantidadstock And StockNegativo = 0 Then
                                        men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"

                                        agregarNuevoDetalle()
                                        TextBox9.Focus()
                                        MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                                    End If
                                End If
                            End If
                        End While
                    Else
                        ' No stock row at all is reported only when negative stock is disallowed
                        ' and the product keeps stock.
                        If StockNegativo = 0 Then
                            If AcSt = 1 Then
                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                            End If
                        End If
                    End If

                    ' The stock checks above only show messages; the handler continues past them.
                    ' Only the line limit, duplicate and inactive checks below leave it.
                    dr.Close()
                    ' Both halves differ only in the form Tag, so the limit applies to new lines
                    ' when Tag is 1 or 2. For example, with cantidadLineas = 20 and 20 rows
                    ' already present, the 21st entry is refused.
                    If (detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And Me.Tag = 1) Or (detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And Me.Tag = 2) Then
                        MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                        Me.TextBox9.Text = ""
                        Me.TextBox9.Focus()
                        Exit Sub
                    End If
                    Dim Valor As Decimal
                    ' A new line starts with quantity 1; when editing, the quantity already in
                    ' TxtMoneda3 is kept.
                    If EstadoDetalle = 0 Then
                        Valor = 1
                        TxtMoneda3.Text = Valor
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                    Dim cant As Integer
                    Dim iValor As Integer
                    Dim codsuc As String
                    Dim cantsuc1 As Integer
                    Dim cantsuc2 As Integer
                    'BUSCAMOS SI YA EXISTE ALGUNA LINEA CON ESTE MISMO PRODUCTO.
                    For cant = 1 To detVentas.Rows.Count
                        If detVentas.Rows(cant - 1)("codigo") = TextBox9.Text And detVentas.Rows(cant - 1)("SUC") = "001" Then
                            cantsuc1 = cantsuc1 + 1
                        ElseIf detVentas.Rows(cant - 1)("codigo") = TextBox9.Text And detVentas.Rows(cant - 1)("SUC") = "002" Then
                            cantsuc2 = cantsuc2 + 1
                        End If
                    Next
                    iValor = Nothing
                    ' For a new line (EstadoDetalle = 0), any row with the same barcode and the
                    ' same SUC as TextBox27 rejects the entry and clears the inputs. The same
                    ' barcode on the other SUC is accepted as a separate line. In edit state 2,
                    ' the matching row's Lin is passed to subirlineadet and focus moves to the
                    ' quantity.
                    For cant = 1 To detVentas.Rows.Count
                        codsuc = detVentas.Rows(cant - 1)("SUC")
                        iValor = detVentas.Rows(cant - 1)("Lin")
                        If detVentas.Rows(cant - 1)("codigo") = TextBox9.Text And detVentas.Rows(cant - 1)("SUC") = TextBox27.Text And RadioButton5.Checked = True And EstadoDetalle = 0 Then
                            MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                            Me.TextBox9.Text = ""
                            TextBox10.Text = ""
                            TxtMoneda3.Text = ""
                            TxtMoneda4.Text = ""
                            TxtMoneda5.Text = ""
                            TxtMoneda6.Text = ""
                            Me.TextBox9.Focus()
                            Exit Sub
                        ElseIf detVentas.Rows(cant - 1)("codigo") = TextBox9.Text And codsuc = TextBox27.Text And RadioButton6.Checked = True And EstadoDetalle = 0 Then
                            MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                            Me.TextBox9.Text = ""
                            TextBox10.Text = ""
                            TxtMoneda3.Text = ""
                            TxtMoneda4.Text = ""
                            TxtMoneda5.Text = ""
                            TxtMoneda6.Text = ""
                            Me.TextBox9.Focus()
                            Exit Sub
                        ElseIf detVentas.Rows(cant - 1)("codigo") = TextBox9.Text And codsuc = TextBox27.Text And RadioButton6.Checked = True And EstadoDetalle = 2 Then
                            subirlineadet(iValor)
                            TxtMoneda3.Focus()
                        ElseIf detVentas.Rows(cant - 1)("codigo") = TextBox9.Text And detVentas.Rows(cant - 1)("SUC") = TextBox27.Text And RadioButton5.Checked = True And EstadoDetalle = 2 Then
                            subirlineadet(iValor)
                            TxtMoneda3.Focus()
                        End If
                    Next

                    Dim ds As New DataSet
                    Dim PU As New DataSet

                    TextBox9.Tag = codproducto
                    ds.Dispose()
                    ds.Clear()

                    ' The product row is read for the company, the branch and the invoice currency
                    ' held in TextBox6.Tag. Every binding below points at the first row of its
                    ' "Table".
                    ds = Productos_Datos(codproducto, EmpCodigo, SucCodigo, 1, TextBox6.Tag)

                    ' Existing bindings must be removed first, because WinForms throws when a
                    ' second binding targets the same control property.
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()
                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()

                    TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New Binding("Text", ds, "Table.COSTOPP"))
                    TxtMoneda4.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTOSINIVA"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", ds, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEDESCUENTO"))
                    TextBox19.DataBindings.Add(New Binding("Text", ds, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", ds, "Table.PRODUCTOACTIVO"))

                    ' Exempt customers get IVA percentage 0 and coefficient 1, whatever the
                    ' product data says.
                    If ClienteExento = 1 Then
                        TxtMoneda19.Text = "0"
                        TxtMoneda20.Text = "1"
                    End If
                    ' The Tag carries PRODUCTOACTIVO; a value of 0 stops the entry and clears the
                    ' code.
                    If TextBox19.Tag = 0 Then
                        Mensaje("Este producto ya está INACTIVO...")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If

                    DecimalCotizacionProducto()

                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    ' precioventalista is first seeded from TxtMoneda18, the ULTIMOCOSTO field.
                    precioventalista = TxtMoneda18.Text
                    ' A new line starts with price 0, while an edited line keeps the price already
                    ' shown.
                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        Dim precio As Decimal
                        precio = TxtMoneda4.Text
                    End If

                    codmoneda = TextBox6.Tag
                    CotizacionMonedaProducto()
                    ' When TextBox11 is 1, the price is base plus base times IVA over 100, passed
                    ' through Ajuste to 2 places, then rounded to canDecimales. For example, a
                    ' base of 100 at 10 gives 110. CALCIVA chooses the product rate (TxtMoneda19)
                    ' or TxtMoneda22.
                    If TextBox11.Text = 1 Then
                        Dim PreciBase As Decimal = precioventalista
                        Dim PorIVa As Decimal
                        Dim PreciConIVA As Decimal
                        If CALCIVA = 0 Then
                            PorIVa = TxtMoneda19.Text
                        Else
                            PorIVa = TxtMoneda22.Text
                        End If
                        PreciConIVA = PreciBase + ((PreciBase * PorIVa) / 100)
                        PreciConIVA = (Ajuste(PreciConIVA, 2))
                        PreciConIVA = Math.Round(PreciConIVA, canDecimales)
                        TxtMoneda4.Text = PreciConIVA
                        TxtMoneda4.TextoSQL(PreciConIVA)
                    End If

                    ' This value becomes the minimum that ModificaPrecio = 2 enforces here and in
                    ' txtmoneda4_Validated.
                    precioventalista = TxtMoneda4.Text
                    If TxtMoneda18.Text = "" Then
                        TxtMoneda18.Text = 0
                    End If

                    ultimocosto = TxtMoneda18.Text
                    ' When the product currency in TextBox10.Tag differs from the invoice currency
                    ' in TextBox6.Tag, the cost is scaled by TxtMoneda15 / TxtMoneda1. For
                    ' example, 10 × 5 / 2 gives 25 before Ajuste.
                    If TextBox10.Tag <> TextBox6.Tag Then
                        ultimocosto = Ajuste((ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text), 2)
                    End If
                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    costopro = TxtMoneda28.Text
                    ' costoproorigen keeps the cost in the product's own currency; costopro is
                    ' converted below.
                    costoproorigen = TxtMoneda28.Text
                    If TextBox10.Tag <> TextBox6.Tag Then
                        costopro = Ajuste((costopro * TxtMoneda15.Text / TxtMoneda1.Text), 2)
                    End If
                    TxtMoneda28.Text = costopro
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)

                    ' The line amount goes to TxtMoneda5 when IVA is 0 and to TxtMoneda6
                    ' otherwise, and the other box is zeroed. For example, quantity 2 at price 50
                    ' puts 100 in one box.
                    If Me.cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                        Dim PorcIva As Decimal
                        Dim Desc As Decimal
                        Dim cantid As Decimal
                        Dim Precio As Decimal
                        cantid = TxtMoneda3.Text
                        Precio = TxtMoneda4.Text
                        If ModificaPrecio = 2 Then
                            If Precio < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(cantid * Precio)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(cantid * Precio)
                        End If
                    End If

                    ' Products in state "NOR" keep the current porcen as an editable discount and
                    ' take the commission from the seller in TextBox7. In state "OFERTA", the
                    ' commission comes from the product and the discount from DESCUENTOPRODUCTO
                    ' through the product's CODDESCUENTO. Other states keep the previous porcen
                    ' and comision values.
                    If TextBox19.Text.Trim = "NOR" Then
                        TxtMoneda29.Text = porcen
                        TxtMoneda29.ReadOnly = False
                        TxtMoneda30.ReadOnly = False
                        comision = TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    Else
                        Dim CodEstPro, CodDescuento As Long
                        Dim CantPor As String
                        TxtMoneda29.ReadOnly = True
                        CodEstPro = Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
                        CantPor = funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", CodEstPro, EmpCodigo)
                        If CantPor = "OFERTA" Then
                            TxtMoneda30.ReadOnly = True
                            comision = Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
                            CodDescuento = Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
                            porcen = Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", CodDescuento, EmpCodigo, "")
                            TxtMoneda29.Text = porcen
                        End If
                    End If

                    TxtMoneda30.Text = comision
                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                    ' Shows the quantity from the last stock row read in the loop, or 0 when no
                    ' row came back.
                    TxtMoneda31.Text = cantidadstock
                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                End If


            Else
                ' An empty code clears the detail and moves focus to saving if it is enabled, or
                ' else to starting a new document.
                limpiarDetalle()
                If Me.cmdGrabar.Enabled Then
                    Me.cmdGrabar.Focus()
                Else
                    Me.cmdNuevo.Focus()
                End If

            End If

            ' The price box is locked after every lookup that reaches this point.
            TxtMoneda4.ReadOnly = True

        End If
    End Sub


    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated
        ' Recalculation runs only while saving is enabled and the save button reads "&Grabar" or
        ' "&GrabarMod.".
        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        ElseIf Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
            ' Empty boxes are set to 0 so the Decimal conversions below do not fail on an empty
            ' string.
            If TxtMoneda3.Text.Length = 0 Then
                TxtMoneda3.Text = 0
            End If

            If TxtMoneda29.Text.Length = 0 Then
                TxtMoneda29.Text = 0
            End If
            If TxtMoneda4.Text.Length = 0 Then
                TxtMoneda4.Text = 0
            End If
            Dim CantIng, PreciProducto, porcentdesc As Decimal
            CantIng = TxtMoneda3.Text
            PreciProducto = TxtMoneda4.Text
            porcentdesc = TxtMoneda29.Text
            ' Under ModificaPrecio = 2, a price below the list price is put back to the list price
            ' before the amount is computed.
            If ModificaPrecio = 2 Then
                If PreciProducto < precioventalista Then
                    Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                    TxtMoneda4.TextoSQL(precioventalista)
                    PreciProducto = precioventalista
                    TxtMoneda4.Focus()
                End If
            End If
            ' The exempt path discounts the unrounded price, while the taxed path first rounds the
            ' discount amount. With 2 decimals, price 9.99, 15% and quantity 10, the taxed amount
            ' is 10 × (9.99 − 1.50) = 84.90 and the exempt amount is 84.915, which rounds to
            ' 84.92.
            If TxtMoneda19.Text = 0 Then
                TxtMoneda5.TextoSQL(Math.Round(CantIng * (PreciProducto - ((PreciProducto * porcentdesc) / 100)), canDecimales))
                TxtMoneda6.Text = 0

            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round(CantIng * (PreciProducto - (Math.Round((PreciProducto * porcentdesc) / 100, canDecimales))), canDecimales))
                Dim ImpoDesc As Decimal = Math.Round(CantIng * (PreciProducto - ((PreciProducto * porcentdesc) / 100)), canDecimales)
            End If
            ' A price that is zero or negative after multiplying by the rate in TxtMoneda1 clears
            ' the line and returns to the code box.
            cotizacionMP = TxtMoneda1.Text
            If PreciProducto * cotizacionMP <= 0 Then
                Mensaje("Este producto no tiene precio...Verifique!!!")
                limpiarDetalle()
                TextBox9.Focus()
            End If
        End If

    End Sub


    Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        ' Enter moves to TxtMoneda11, and a key code of 0 is swallowed.
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        ' Totals are rebuilt each time TxtMoneda10 loses focus after validating.
        MakeTotales()

    End Sub
    'FORMA DE PAGO
    Private Sub LimpiaFormaPago()
        ' Resets the installment count, the amount fields and the payment texts, then returns
        ' focus to the count so entry starts over.
        NumericUpDown1.Value = 0

        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        NumericUpDown1.Focus()
    End Sub

    Private Sub Limpiardetallepago()
        ' Clears only the per-installment amount, date and text fields, leaving the count and
        ' TextBox22 and TextBox26 intact.
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus
        ' textfocus2 works as a two-step trigger. "linea" adds an installment row and switches the
        ' text to "agregarcuotas()", so the second If in the same call runs agregarcuotas and
        ' moves focus to TxtMoneda16.
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If

        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub

    Private Function MakeTableFpago()
        ' Builds a new detCobranza that replaces any earlier table; Lin and Cuota are Long, while
        ' Importe and Vencimiento are stored as strings.
        detCobranza = New DataTable("detCobranza")
        Dim NumeroLinea As New DataColumn("Lin", GetType(Long))
        Dim cuota As New DataColumn("Cuota", GetType(Long))
        Dim Importe As New DataColumn("Importe", GetType(String))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))

        detCobranza.Columns.Add(NumeroLinea)
        detCobranza.Columns.Add(cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Vencimiento)

    End Function


End Class
End Namespace
