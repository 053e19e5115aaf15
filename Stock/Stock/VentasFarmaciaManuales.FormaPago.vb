' Takes one product line and then the payment installments for a manual pharmacy sale on this
' form. When the barcode box is left, the product is looked up and its data bound into the price
' and amount boxes. Inactive products are rejected, the price is suggested with VAT, and costs are
' converted between currencies. Branch stock is checked, and the exempt or taxed subtotal,
' discount and commission are filled in. Leaving the price box recalculates the subtotal with the
' discount. The installment part keeps the detCobranza table inside myDataSet2, either updating
' the row at Linea_2 or appending a numbered row, and the grid style maps the same four column
' names.
Imports System.Data.SqlClient
Imports Stock.Funcion

Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The result of this handler is the filled detail boxes. The barcode typed in TextBox9 is
    ''' turned into a product id, then price, cost, stock, discount and commission are loaded,
    ''' unless a rule rejects the line and clears it.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Sets four decimals on the quantity, price and amount boxes before any value is written
        ' into them below.
        TxtMoneda4.TxtMonedaDecimales = 4
        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4

        Dim varBuscar As Long = 0
        Dim varCosto As Decimal,
            cantidad As Decimal,
            cantidad5 As Decimal,
            pvente As Decimal

        ' A trimmed "F" ends line entry: the detail is cleared and focus moves to save when it is
        ' enabled, otherwise to new.
        If TextBox9.Text.Trim = "F" Then
            limpiarDetalle()
            If Me.cmdGrabar.Enabled Then
                Me.cmdGrabar.Focus()
            Else
                Me.cmdNuevo.Focus()
            End If
        Else
            If TextBox9.Text = "F" Then
                varBuscar = 0
            Else
                ' Validar_Tabla returns the CODPRODUCTO for this barcode within the company; a
                ' result of 0 skips the whole line-loading block.
                varBuscar = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            End If
            If varBuscar <> 0 Then
                TextBox6.ReadOnly = True
                ' While adding a line (EstadoDetalle 0) on a form tagged 1 or 2, a grid already
                ' holding CantidadLineas rows refuses any more lines. The two clauses differ only
                ' in the Tag value.
                If (detVentas.Rows.Count = CantidadLineas And EstadoDetalle = 0 And Me.Tag = 1) Or (detVentas.Rows.Count = CantidadLineas And EstadoDetalle = 0 And Me.Tag = 2) Then
                    MsgBox("Ha llegado al lìmite de lineas: " + vbCrLf + "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                Else

                    ' A new line starts with quantity 1.
                    If EstadoDetalle = 0 Then
                        Dim PVenta3 As Decimal = CDec(1)
                        TxtMoneda3.Text = PVenta3
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                    'Buscamos el mismo codigo de producto en el datagrid
                    Dim K As Integer
                    Dim esBonificacion As Boolean = False
                    ' Searches the grid for a row with the same barcode while adding. On a match,
                    ' bonificacion sets sino; "NO" or an empty answer cancels and clears the line.
                    ' Any other answer marks the line as a bonus at 100 percent discount.
                    For K = 1 To detVentas.Rows.Count
                        'Si se encontro un valor con el mismo codigo de producto  
                        If detVentas.Rows(K - 1)("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
                            Call bonificacion()
                            'Si se cancelo la info, salimos del procedimiento
                            If sino = "NO" Or sino = "" Then
                                TextBox9.Text = ""
                                TextBox10.Text = ""
                                TxtMoneda3.Text = ""
                                TxtMoneda4.Text = ""
                                TxtMoneda5.Text = ""
                                TxtMoneda6.Text = ""
                                TextBox9.Focus()
                                Exit Sub
                            Else
                                TxtMoneda29.Text = 100
                                esBonificacion = True
                            End If
                            Exit For
                        End If
                    Next


                    Dim ds As DataSet = New DataSet
                    Dim dsB As DataSet = New DataSet
                    TextBox9.Tag = varBuscar
                    ds.Dispose()
                    ds.Clear()
                    ' Loads the product row for company, branch and currency. Old bindings are
                    ' cleared first because adding a second binding to an already bound property
                    ' throws.
                    ds = sentVentas.Productos_Datos(varBuscar, Principal.EmpCodigo, Principal.SucCodigo, 1, TextBox6.Tag)
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()
                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()
                    TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New Binding("Text", ds, "Table.COSTOPP"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", ds, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEDESCUENTO"))

                    TextBox19.DataBindings.Add(New Binding("Text", ds, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", ds, "Table.PRODUCTOACTIVO"))

                    ' For an exempt client the bound VAT percentage and coefficient are overridden
                    ' with 0 and 1. The price below then gets no VAT, and the subtotal goes to the
                    ' exempt box.
                    If ClienteExento = 1 Then
                        TxtMoneda19.Text = "0"
                        TxtMoneda20.Text = "1"
                    End If

                    ' PRODUCTOACTIVO 0 rejects the product before any price or stock work.
                    If TextBox19.Tag = 0 Then
                        Mensaje("Este producto ya está INACTIVO...")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If


                    Call DecimalCotizacionProducto()

                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        pvente = CDec(TxtMoneda4.Text)
                    End If

                    Call SugerirPrecio(varBuscar, listaprecio)

                    codmoneda = TextBox6.Tag
                    Call CotizacionMonedaProducto()

                    Dim proPrecio, proIva As Decimal

                    ' When TextBox11 is 1, the price is precioventalista plus VAT, taken from
                    ' TxtMoneda19 if CALCIVA is 0 and from TxtMoneda22 otherwise. Example: 100 at
                    ' 10 percent gives 100 + 100*10/100 = 110, which then goes through Ajuste and
                    ' is rounded to canDecimales.
                    If TextBox11.Text = 1 Then

                        proPrecio = precioventalista
                        If Principal.CALCIVA = 0 Then
                            proIva = CDec(TxtMoneda19.Text)
                        Else
                            proIva = CDec(TxtMoneda22.Text)
                        End If
                        proPrecio = proPrecio + ((proPrecio * proIva) / 100)
                        proPrecio = sentFuncion.Ajuste(proPrecio, 2)
                        proPrecio = Math.Round(proPrecio, canDecimales)

                        TxtMoneda4.Text = proPrecio
                        TxtMoneda4.TextoSQL(proPrecio)

                    End If
                    ' precioventalista now holds the shown price and later acts as the floor when
                    ' ModificaPrecio is 2.
                    precioventalista = CDec(TxtMoneda4.Text)
                    If EstadoDetalle <> 0 Then TxtMoneda4.TextoSQL(pvente)
                    If TxtMoneda18.Text = "" Then TxtMoneda18.Text = 0
                    ultimocosto = CDec(TxtMoneda18.Text)
                    ' When the product currency (CODMONEDA in TextBox10.Tag) differs from the sale
                    ' currency in TextBox6.Tag, the cost becomes cost × TxtMoneda15 / TxtMoneda1.
                    ' Example: 10 × 7000 / 1 = 70000, then passed through Ajuste.
                    If TextBox10.Tag <> TextBox6.Tag Then
                        ultimocosto = sentFuncion.Ajuste(CDec(ultimocosto * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text)), 2)
                    End If
                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    ' costoproorigen keeps the unconverted average cost, while costopro may be
                    ' converted just below.
                    costopro = CDec(TxtMoneda28.Text)
                    costoproorigen = CDec(TxtMoneda28.Text)
                    If TextBox10.Tag <> TextBox6.Tag Then
                        costopro = sentFuncion.Ajuste(CDec(costopro * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text)), 2)
                    End If
                    TxtMoneda28.Text = costopro
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)

                    If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                    ' A ProductoServicio result of 0 skips the stock check entirely.
                    cantidad5 = sentVentas.ProductoServicio(TextBox9.Tag)
                    If cantidad5 = 0 Then

                    Else
                        ' Reads the stock rows for the product in this branch. When StockNegativo
                        ' is 0, zero stock or a quantity above stock clears the line and leaves.
                        ' The reader is closed before each exit.
                        dr = sentVentas.Producto_Sucursal(TextBox9.Tag, txtNumSucursal.Tag) 'campo cantidad de tabla cuentaproductosucursal (existencia)
                        Dim cantidadsalidas As Decimal = CDec(TxtMoneda3.Text)
                        Do While dr.Read()
                            cantidad = CType(dr("cantidad"), Decimal)

                            If cantidad = 0 And StockNegativo = 0 Then
                                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                                dr.Close()
                                Exit Sub
                            Else
                                If CDbl(TxtMoneda3.Text) > cantidad And StockNegativo = 0 Then

                                    Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                    limpiarDetalle()
                                    TextBox9.Focus()
                                    dr.Close()
                                    Exit Sub
                                End If
                            End If
                        Loop
                        If dr.HasRows Then
                            Do While dr.Read()
                                cantidad = CType(dr("cantidad"), Decimal)
                                If cantidad = 0 And StockNegativo = 0 Then
                                    men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                                Else
                                    If cantidadsalidas > cantidad And StockNegativo = 0 Then
                                        men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                        agregarNuevoDetalle()
                                        TextBox9.Focus()
                                        MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                                    End If

                                End If
                            Loop
                        Else
                            ' With no stock row for the branch and negative stock not allowed,
                            ' agregarNuevoDetalle runs and the warning is shown after it.
                            If StockNegativo = 0 Then
                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                            End If
                        End If
                        dr.Close()
                    End If
                    'determina valor en moneda extranjera para grabar TABLA CUENTASCLIENTESCAB TBVENTAS
                    If Me.cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                        Dim cantidad4 As Decimal = CDec(TxtMoneda3.Text)
                        Dim precio4 As Decimal = CDec(TxtMoneda4.Text)
                        ' ModificaPrecio 2 forbids a price below the list price: the list price is
                        ' written back, used for the subtotal, and focus returns to the price box.
                        If ModificaPrecio = 2 Then
                            If precio4 < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                precio4 = precioventalista
                                TxtMoneda4.Focus()
                            End If
                        End If
                        If CDbl(TxtMoneda19.Text) = 0 Then
                            TxtMoneda5.TextoSQL(cantidad4 * precio4)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(cantidad4 * precio4)
                        End If

                    End If
                    ' For state "NOR", the discount box takes the current porcen, both boxes stay
                    ' editable, and the commission comes from the seller in TextBox7. For other
                    ' states the discount is locked. Only "OFERTA" reloads the commission from the
                    ' product and the discount through its CODDESCUENTO. Any other state keeps the
                    ' comision and porcen values left from before.
                    If TextBox19.Text.Trim() = "NOR" Then
                        TxtMoneda29.Text = porcen
                        TxtMoneda29.ReadOnly = False
                        TxtMoneda30.ReadOnly = False
                        comision = CDec(sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo))
                    Else
                        TxtMoneda29.ReadOnly = True
                        Dim esPro As Long
                        esPro = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

                        Dim nompro As String = Principal.funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", esPro, Principal.EmpCodigo)
                        If nompro = "OFERTA" Then
                            TxtMoneda30.ReadOnly = True
                            comision = CDec(sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo))
                            Dim porc As Long
                            porc = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                            porcen = CDec(sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", porc, Principal.EmpCodigo))
                            TxtMoneda29.Text = porcen
                        End If
                    End If

                    ' The bonus flag is applied again here because the state branch above may have
                    ' overwritten the discount box with porcen.
                    If esBonificacion Then TxtMoneda29.Text = 100
                    TxtMoneda30.Text = comision

                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)

                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)

                    ' Shows the last stock quantity read. The local is 0 when no stock row was
                    ' read.
                    TxtMoneda31.Text = cantidad
                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                End If
            End If
            ' Checks the product id stored in TextBox9.Tag; a value of 0 clears the detail and
            ' reports that the code does not exist.
            If TextBox9.Tag = 0 Then
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the line subtotal when the price box is left, only while saving or saving a
    ''' modification. Empty boxes are treated as 0 before conversion.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                If CDec(TxtMoneda4.Text) < 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TxtMoneda4.Focus()
                End If
                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda29.Text.Length = 0 Then TxtMoneda29.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim cantidad4 As Decimal = CDec(TxtMoneda3.Text)
                Dim precio4 As Decimal = CDec(TxtMoneda4.Text)
                Dim pordes4 As Decimal = CDec(TxtMoneda29.Text)

                If ModificaPrecio = 2 Then
                    If precio4 < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precio4 = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If

                ' The discount is subtracted per unit and the result is rounded to canDecimales.
                ' Example: quantity 2, price 50, discount 10 gives 2 × (50 − 5) = 90. On taxed
                ' lines the per-unit discount amount is rounded first, so results can differ
                ' slightly from the exempt formula.
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cantidad4 * (precio4 - (precio4 * pordes4 / 100)), canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidad4 * (precio4 - (Math.Round(precio4 * pordes4 / 100, canDecimales))), canDecimales))
                    Dim subtotal3 As Decimal = Math.Round(cantidad4 * (precio4 - (precio4 * pordes4 / 100)), canDecimales)
                End If
                cotizacionMP = CDec(TxtMoneda1.Text)
                ' A price whose product with TxtMoneda1 is zero or negative clears the line and
                ' returns focus to the barcode box.
                If (precio4 * cotizacionMP) <= 0 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        ' Enter moves on to TxtMoneda11, and a key code of 0 is marked handled so it is dropped.
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then TxtMoneda11.Focus()
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        ' Leaving this box recalculates the sale totals through MakeTotales.
        Call MakeTotales()
    End Sub
    'Codigo para forma de pago
    Private Sub LimpiaFormaPago()

        ' Resets the installment count and every payment entry box, then puts focus on the count
        ' for a new payment plan.
        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""

        TextBox22.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        NumericUpDown1.Focus()

    End Sub

    ''' <summary>
    ''' Clears only the installment number, amount and due date, leaving the rest of the payment
    ''' data in place for the next installment.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""

    End Sub
    'Codigo para dt de forma de pago DataTable detCobranza
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        ' The text of textfocus2 works as a step marker. Because it is changed to
        ' "agregarcuotas()" before the second check, a "linea" visit runs both steps in one call:
        ' the installment is added, then the entry boxes are cleared and TxtMoneda16 gets focus.
        If textfocus2.Text = "linea" Then
            Call agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            Call agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Creates a fresh detCobranza table and assigns it to the shared field. Lin and Cuota are Long
    ''' columns, while Importe and Vencimiento hold text as typed. Nothing is returned.
    ''' </summary>
    Private Function MakeTableFpago() As Object
        detCobranza = New DataTable("detCobranza")
        'crea columnas de la tabla
        Dim cbLin As New DataColumn("Lin", GetType(Long))
        Dim cbCuota As New DataColumn("Cuota", GetType(Long))
        Dim cbImporte As New DataColumn("Importe", GetType(String))
        Dim cbDescripcion As New DataColumn("Vencimiento", GetType(String))
        'agrega las columnas a la tabla detCobranza
        detCobranza.Columns.Add(cbLin)
        detCobranza.Columns.Add(cbCuota)
        detCobranza.Columns.Add(cbImporte)
        detCobranza.Columns.Add(cbDescripcion)

    End Function
    ''' <summary>
    ''' Adds the table to myDataSet2 only when no table of that name is there yet, so repeated calls
    ''' do not add it twice.
    ''' </summary>
    Private Function MakeDataSetCobranza() As Object
        'PRIMER LLAMADO DE FUNCION MakeDataSet()
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If
        'SOLO LUEGO DE MODIFICAR DETALLE SE LLAMA A ESTA FUNCION
        If EstadoDetalle2 = 2 Then
            'modificar el item
            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            ' In edit mode (EstadoDetalle2 2), Linea_2 is the 1-based line, so row Linea_2 − 1 is
            ' overwritten together with the Cuota set above.
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text

            ' Resetting both values makes the next call append instead of editing again.
            Linea_2 = 0
            EstadoDetalle2 = 0


        Else
            'SEGUNDO LLAMADO DE FUNCION MakeDetalle() SE CREA UNA FILA NUEVA E INGRESA LOS NUEVOS DATOS

            Dim li = detCobranza.Rows.Count + 1
            ' li is the next 1-based line. The row is added first and then filled by index li − 1,
            ' which relies on rows never being removed out of order. A blank installment number
            ' defaults to li; with two rows present, a blank number becomes 3.
            Dim rowCobranza As DataRow
            'crea la fila
            rowCobranza = detCobranza.NewRow
            'guarda los datos que recibe a la fila
            rowCobranza("Lin") = li
            'llena la fila
            detCobranza.Rows.Add(rowCobranza)
            'guarda los datos de la fila detalle en el la tabla detCobranza
            detCobranza.Rows(li - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", li, TxtMoneda16.Text)
            detCobranza.Rows(li - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(li - 1).Item("Vencimiento") = TextBox25.Text
        End If

    End Function
    Private Function MakeDataStyleCobranza() As Object
        ' Builds the grid look for detCobranza by table name. Lin gets width 0 so it stays hidden,
        ' and the other columns use the same names as the table.
        Dim myGridTableStyle As New DataGridTableStyle
        myGridTableStyle.MappingName = "detCobranza"
        myGridTableStyle.AlternatingBackColor = Color.LightGray
        'crea las columnas a mostrar
        Dim ColLin As New DataGridTextBoxColumn
        ColLin.MappingName = "Lin"
        ColLin.HeaderText = "Lin"
        ColLin.Width = 0
        'agrega la primera columna
        myGridTableStyle.GridColumnStyles.Add(ColLin)

        Dim ColCuota As New DataGridTextBoxColumn
        ColCuota.MappingName = "Cuota"
        ColCuota.HeaderText = "Cuota"
        ColCuota.Width = 50
        'agrega la columna
        myGridTableStyle.GridColumnStyles.Add(ColCuota)

        Dim Colimporte As New DataGridTextBoxColumn
        Colimporte.MappingName = "Importe"
        Colimporte.HeaderText = "Importe"
        Colimporte.Width = 100
        'agrega la columna
        myGridTableStyle.GridColumnStyles.Add(Colimporte)
        Dim ColeVence As New DataGridTextBoxColumn
        ColeVence.MappingName = "Vencimiento"
        ColeVence.HeaderText = "Vencimiento"
        ColeVence.Width = 100
        'agrega la columna
        myGridTableStyle.GridColumnStyles.Add(ColeVence)
        'Asigna el datasetstyle al datagrid
        myGridTableStyle.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        ' Clearing the styles first keeps a later call from adding a second style with the same
        ' mapping name.
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(myGridTableStyle)
    End Function
    Private Function agregarcuotas() As Object
        ' Clears the installment entry boxes and focuses the installment number for the next row;
        ' nothing is returned.
        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function
End Class
End Namespace
