' Manages the product lines and the instalment schedule of a sales form. When a barcode is
' validated, the code looks up the product and enforces the line limit and the repeat-as-bonus
' rule. It then binds the product's data to the form, works out the list price with VAT and costs
' in the document currency, checks branch stock, and fills the line total, discount and
' commission. Validating the price box recomputes the line total with the discount applied.
' Instalments live in the detCobranza table, which MakeTableFpago must create before
' MakeDataSetCobranza fills it into myDataSet2 and MakeDataStyleCobranza shows it in DgCuotas.
Imports BD.Datos
Imports BD.Seguridad
Imports System.Data.SqlClient
Imports Funcion.Valida
Imports Funcion.Fn

Imports MetroFramework
Imports System.Data

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs after the barcode box loses focus with a valid entry. The product code found is kept in
    ''' TextBox9.Tag, and the closing check on that Tag decides whether the product is reported as
    ''' missing.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Price and total boxes are set to four decimals before any value is written into them.
        TxtMoneda4.TxtMonedaDecimales = 4
        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4

        Dim dsProducto As DataSet
        Dim dsProductos As DataSet
        Dim is_encontrado1 As Long = 0
        Dim cantprodsucursal As Decimal, precio As Decimal, sumaservicios As Decimal
        Dim stockactual As Decimal, cantidad As Decimal
        Dim cantidad2 As Decimal

        ' Typing F ends line entry: the detail fields are cleared and focus moves to Grabar if it
        ' is enabled, otherwise to Nuevo.
        If TextBox9.Text.Trim() = "F" Then
            limpiarDetalle()
            If cmdGrabar.Enabled Then
                Me.cmdGrabar.Focus()
            Else
                Me.cmdNuevo.Focus()
            End If
            Exit Sub
        End If
        If TextBox9.Text = "F" Then
            is_encontrado1 = 0
        Else
            ' Validar_Tabla returns the CODPRODUCTO whose CODIGOBARRA matches, within the current
            ' company, and a result of 0 is treated as not found.
            is_encontrado1 = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
        End If
        If Not is_encontrado1 = 0 Then
            TextBox6.ReadOnly = True
            ' The limit applies only to a new line (EstadoDetalle 0) with form Tag 1 or 2. For
            ' example, with cantidadLineas 20 and 20 rows already present, the barcode is cleared
            ' and nothing is added.
            If (detVentas.Rows.Count = cantidadLineas And Me.EstadoDetalle = 0 And Me.Tag = 1) Or (detVentas.Rows.Count = cantidadLineas And Me.EstadoDetalle = 0 And Me.Tag = 2) Then
                MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton1, "Ventas")
                TextBox9.Text = ""
                TextBox9.Focus()
                Exit Sub
            Else
                ' A new line starts with quantity 1, while an edited line keeps the quantity
                ' already shown.
                If Me.EstadoDetalle = 0 Then
                    cantidad2 = 1
                    TxtMoneda3.Text = cantidad2
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If
                Dim i As Integer
                Dim esBonificacion As Boolean = False
                ' Row indexes are zero-based, hence i - 1. A barcode already on the document calls
                ' bonificacion, which sets sino: NO or blank aborts the entry, and any other
                ' answer marks the line as a 100 percent discount bonus.
                For i = 1 To detVentas.Rows.Count
                    If detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text And Me.EstadoDetalle = 0 Then
                        bonificacion()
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
                            Exit For
                        End If
                    End If
                Next


                dsProducto = New DataSet()
                dsProductos = New DataSet()
                ' The product code is stored in the Tag so later lookups (ProductoServicio and the
                ' final existence check) use it rather than the barcode.
                TextBox9.Tag = is_encontrado1
                dsProducto.Dispose()
                dsProducto.Clear()
                dsProducto = sentVentas.Productos_Datos(is_encontrado1, Principal.EmpCodigo, Principal.SucCodigo, 1, TextBox6.Tag)
                ' Old bindings must be cleared first, because adding a second binding for the same
                ' property raises an exception. The "Table.X" paths point to the first table of
                ' the dataset returned by Productos_Datos.
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                estadotxt.DataBindings.Clear()
                activotxt.DataBindings.Clear()
                TextBox10.DataBindings.Add(New Binding("Text", dsProducto, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", dsProducto, "Table.CODMONEDA"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", dsProducto, "Table.ULTIMOCOSTO"))
                TxtMoneda28.DataBindings.Add(New Binding("Text", dsProducto, "Table.COSTOPP"))

                TxtMoneda19.DataBindings.Add(New Binding("Text", dsProducto, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", dsProducto, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", dsProducto, "Table.PORCENTAJEDESCUENTO"))

                TextBox19.DataBindings.Add(New Binding("Text", dsProducto, "Table.NUMESTADOPRODUCTO"))
                TextBox19.DataBindings.Add(New Binding("Tag", dsProducto, "Table.PRODUCTOACTIVO"))

                ' For an exempt customer the VAT percent becomes 0 and the coefficient 1. A zero
                ' VAT percent also sends the line total to TxtMoneda5 instead of TxtMoneda6
                ' further down.
                If ClienteExento = 1 Then
                    TxtMoneda19.Text = "0"
                    TxtMoneda20.Text = "1"
                End If


                ' The Tag is bound to PRODUCTOACTIVO, and a value of 0 rejects the product before
                ' any price is worked out.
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

                ' A new line resets the price so SugerirPrecio can fill it. When editing, the
                ' typed price is saved in precio and written back after the list price calculation
                ' overwrites TxtMoneda4.
                If Me.EstadoDetalle = 0 Then
                    TxtMoneda4.Text = 0
                Else
                    precio = TxtMoneda4.Text
                End If

                SugerirPrecio(is_encontrado1, listaprecio)

                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()

                ' With TextBox11 at 1 the list price is grossed up by VAT, taken from TxtMoneda19
                ' when CALCIVA is 0 and from TxtMoneda22 otherwise. Example: 100 with 10 percent
                ' gives 110, which is passed through Ajuste to 2 places and then rounded to
                ' canDecimales.
                If TextBox11.Text = 1 Then
                    Dim precioventa2 As Decimal = Me.precioventalista
                    Dim iva As Decimal
                    If Principal.CALCIVA = 0 Then
                        iva = TxtMoneda19.Text
                    Else
                        iva = TxtMoneda22.Text
                    End If
                    precioventa2 = precioventa2 + (precioventa2 * iva) / 100
                    precioventa2 = sentFuncion.Ajuste(precioventa2, 2)
                    precioventa2 = Math.Round(precioventa2, Me.canDecimales)
                    Me.TxtMoneda4.Text = precioventa2
                    TxtMoneda4.TextoSQL(precioventa2)
                End If
                ' The price now shown becomes precioventalista, the floor used by the
                ' ModificaPrecio 2 check.
                Me.precioventalista = TxtMoneda4.Text
                If Me.EstadoDetalle <> 0 Then TxtMoneda4.TextoSQL(precio)

                If Me.TxtMoneda18.Text = "" Then Me.TxtMoneda18.Text = 0
                Me.ultimocosto = Me.TxtMoneda18.Text

                ' TextBox10.Tag holds the product's CODMONEDA and TextBox6.Tag the document's
                ' currency. When they differ, the cost is multiplied by TxtMoneda15 and divided by
                ' TxtMoneda1; for example, 10 with 7.5 and 1.5 gives 50.
                If Me.TextBox10.Tag <> Me.TextBox6.Tag Then
                    Me.ultimocosto = sentFuncion.Ajuste(Me.ultimocosto * Me.TxtMoneda15.Text / Me.TxtMoneda1.Text, 2)
                End If
                Me.TxtMoneda18.Text = Me.ultimocosto
                TxtMoneda18.TextoSQL(Me.TxtMoneda18.Text)

                ' costoproorigen keeps the average cost in the product's own currency, while
                ' costopro is converted like the last cost.
                costopro = TxtMoneda28.Text
                costoproorigen = TxtMoneda28.Text
                If Me.TextBox10.Tag <> Me.TextBox6.Tag Then
                    costopro = sentFuncion.Ajuste(costopro * Me.TxtMoneda15.Text / Me.TxtMoneda1.Text, 2)
                End If
                TxtMoneda28.Text = costopro
                TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                If Me.TxtMoneda3.Text.Length = 0 Then Me.TxtMoneda3.Text = 0

                ' The branch stock check runs only when ProductoServicio returns a non-zero value.
                ' With StockNegativo at 0, a quantity of 3 against 2 in stock, or any quantity
                ' against 0, is reported and the detail is cleared.
                sumaservicios = sentVentas.ProductoServicio(TextBox9.Tag)
                If sumaservicios <> 0 Then
                    dr = sentVentas.Producto_Sucursal(TextBox9.Tag, txtNumSucursal.Tag)
                    cantidad2 = TxtMoneda3.Text
                    Do While dr.Read()
                        cantprodsucursal = dr.Item("cantidad")
                        If cantprodsucursal = 0 And StockNegativo = 0 Then
                            Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            limpiarDetalle()
                            TextBox9.Focus()
                        Else
                            If TxtMoneda3.Text > cantprodsucursal And StockNegativo = 0 Then
                                Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                    Loop
                    ' With no stock row for the branch, the product counts as having no existence
                    ' unless StockNegativo allows negative stock. In that case the message is
                    ' shown after agregarNuevoDetalle.
                    If dr.HasRows() Then
                        Do While dr.Read()
                            cantprodsucursal = dr.Item("cantidad")
                            If cantprodsucursal = 0 And StockNegativo = 0 Then

                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton1, "Ventas")
                            Else
                                If cantidad2 > cantprodsucursal And StockNegativo = 0 Then
                                    men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    MsgBox(men, MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton1, "Ventas")
                                End If
                            End If
                        Loop
                    Else
                        If StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton1, "Ventas")
                        End If
                    End If
                    dr.Close()
                End If
                ' The line total is written only while saving is possible and a quantity exists.
                ' It goes to TxtMoneda5 when the VAT percent is 0 and to TxtMoneda6 otherwise; for
                ' example, 2 units at 15 give 30.
                If Me.cmdGrabar.Enabled And Not TxtMoneda3.Text = "" Then
                    Dim cantidad3 As Decimal = TxtMoneda3.Text
                    Dim precioventa As Decimal = TxtMoneda4.Text
                    ' With ModificaPrecio 2 a price under the list price is replaced by the list
                    ' price before the total is computed.
                    If Me.ModificaPrecio = 2 Then
                        If precioventa < Me.precioventalista Then
                            Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                            TxtMoneda4.TextoSQL(Me.precioventalista)
                            precioventa = Me.precioventalista
                            TxtMoneda4.Focus()
                        End If
                    End If
                    If TxtMoneda19.Text = 0 Then
                        TxtMoneda5.TextoSQL(cantidad3 * precioventa)
                        Me.TxtMoneda6.Text = 0
                    Else
                        Me.TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(cantidad3 * precioventa)
                    End If
                End If

                ' A NOR product takes the form-level porcen as an editable discount and the
                ' commission of the salesperson in TextBox7. An OFERTA product takes its
                ' commission and discount from its own records, and both boxes become read-only.
                ' Any other state keeps the comision and porcen values already held.
                If TextBox19.Text.Trim() = "NOR" Then
                    Me.TxtMoneda29.Text = porcen
                    TxtMoneda29.ReadOnly = False
                    TxtMoneda30.ReadOnly = False
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                Else
                    TxtMoneda29.ReadOnly = True
                    Dim codestado1 As Long = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                    Dim auxdesestado1 As String = Principal.funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestado1, Principal.EmpCodigo)
                    If auxdesestado1 = "OFERTA" Then
                        Me.TxtMoneda30.ReadOnly = True
                        comision = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                        Dim codigodescuento As Long = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                        porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", codigodescuento, Principal.EmpCodigo)
                        Me.TxtMoneda29.Text = porcen
                    End If
                End If
                ' A bonus line overrides any discount chosen above with 100.
                If esBonificacion Then TxtMoneda29.Text = 100
                Me.TxtMoneda30.Text = comision
                TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                TxtMoneda31.Text = cantprodsucursal
                TxtMoneda31.TextoSQL(TxtMoneda31.Text)
            End If
        End If
        If TextBox9.Tag = 0 Then
            limpiarDetalle()
            Mensaje("El codigo de producto no existe")
            TextBox9.Focus()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Recomputes the line total when the price box is validated, but only while Grabar is enabled
    ''' and labelled for adding or modifying. Empty boxes become 0 so the Decimal conversions below
    ''' succeed.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then

                If TxtMoneda4.Text.Length > 0 AndAlso CDec(TxtMoneda4.Text) < 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TxtMoneda4.Focus()
                End If
                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda29.Text.Length = 0 Then TxtMoneda29.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0

                Dim cantidad As Decimal = TxtMoneda3.Text
                Dim precioventa As Decimal = TxtMoneda4.Text
                Dim porcendescuento As Decimal = TxtMoneda29.Text
                Dim acotado As Decimal

                If Me.ModificaPrecio = 2 Then
                    If precioventa < Me.precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(Me.precioventalista)
                        precioventa = Me.precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If

                If TxtMoneda19.Text = 0 Then
                    ' Taxed lines round the discount amount before subtracting it, while exempt
                    ' lines do not. Example with quantity 3, price 10.555, discount 10 and 2
                    ' decimals: the exempt total is 3 × 9.4995 = 28.4985, which rounds to 28.50.
                    ' The taxed total is 3 × (10.555 - 1.06) = 28.485, which rounds to even at
                    ' 28.48.
                    TxtMoneda5.TextoSQL(Math.Round(cantidad * (precioventa - ((precioventa * porcendescuento) / 100)), Me.canDecimales))
                    Me.TxtMoneda6.Text = 0
                Else
                    Me.TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidad * (precioventa - Math.Round(((precioventa * porcendescuento) / 100), Me.canDecimales)), Me.canDecimales))
                    acotado = Math.Round(cantidad * (precioventa - ((precioventa * porcendescuento) / 100)), Me.canDecimales)
                End If


                ' The price times TxtMoneda1 must be positive, so a zero price clears the whole
                ' line and returns focus to the barcode.
                cotizacionMP = TxtMoneda1.Text
                If Not precioventa * cotizacionMP > 0 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter (code 13) moves focus to TxtMoneda11, and a NUL character is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim ascci As Short
        ascci = Asc(e.KeyChar)
        If ascci = 13 Then
            Me.TxtMoneda11.Focus()
        End If
        If ascci = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Changing this amount recalculates the document totals through MakeTotales.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub


    ''' <summary>
    ''' Resets the whole payment section, including the instalment count, and returns focus to
    ''' NumericUpDown1. Limpiardetallepago below clears only the fields of a single instalment.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        Me.NumericUpDown1.Value = Decimal.Zero
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        Me.NumericUpDown1.Focus()
    End Sub

    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
    ''' <summary>
    ''' The text of textfocus2 acts as a step marker. Because "linea" is replaced before the second
    ''' test, one focus event runs agregarNuevaCuota and then agregarcuotas in sequence.
    ''' </summary>
    Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            Me.agregarNuevaCuota()
            Me.textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            Me.agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Replaces detCobranza with a new empty table. Importe and Vencimiento are strings, so amounts
    ''' and dates are stored exactly as typed, with no parsing.
    ''' </summary>
    Private Function MakeTableFpago()
        Me.detCobranza = New DataTable("detCobranza")
        Dim c1 As New DataColumn("Lin", GetType(System.Int64))
        Dim c2 As New DataColumn("Cuota", GetType(System.Int64))
        Dim c3 As New DataColumn("Importe", GetType(System.String))
        Dim c4 As New DataColumn("Vencimiento", GetType(System.String))

        detCobranza.Columns.Add(c1)
        detCobranza.Columns.Add(c2)
        detCobranza.Columns.Add(c3)
        detCobranza.Columns.Add(c4)
    End Function
    ''' <summary>
    ''' The Contains check adds the table only once, since a duplicate table name in a DataSet
    ''' raises an exception. EstadoDetalle2 at 2 edits the row at the 1-based Linea_2 and then
    ''' resets both values to 0.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If Me.myDataSet2.Tables.Contains("detCobranza") = False Then
            Me.myDataSet2.Tables.Add(detCobranza)
        End If
        If Me.EstadoDetalle2 = 2 Then
            detCobranza.Rows(Me.Linea_2 - 1)("Cuota") = Me.TxtMoneda16.Text
            detCobranza.Rows(Me.Linea_2 - 1)("Importe") = Me.TxtMoneda13.Text
            detCobranza.Rows(Me.Linea_2 - 1)("Vencimiento") = Me.TextBox25.Text
            Me.Linea_2 = 0
            Me.EstadoDetalle2 = 0
        Else
            ' Otherwise a row is appended whose Lin is the count plus 1. An empty instalment
            ' number defaults to that line, so with two rows already present the new row gets Lin
            ' 3 and Cuota 3.
            Dim dr1 As DataRow
            Dim rows As Integer = detCobranza.Rows.Count + 1
            dr1 = detCobranza.NewRow()
            dr1("Lin") = rows
            detCobranza.Rows.Add(dr1)
            detCobranza.Rows(rows - 1)("Cuota") = IIf(Me.TxtMoneda16.Text = "", rows, Me.TxtMoneda16.Text)
            detCobranza.Rows(rows - 1)("Importe") = Me.TxtMoneda13.Text
            detCobranza.Rows(rows - 1)("Vencimiento") = Me.TextBox25.Text
        End If
    End Function
    ''' <summary>
    ''' The style applies only while the grid's bound table is named detCobranza. A width of 0 hides
    ''' Lin, and the read-only grid leaves edits to the form fields.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        Dim mvarTableStyle As New DataGridTableStyle()
        Dim column As DataGridTextBoxColumn
        mvarTableStyle.MappingName = "detCobranza"
        mvarTableStyle.AlternatingBackColor = Color.LightGray
        column = New DataGridTextBoxColumn()
        column.MappingName = "Lin"
        column.HeaderText = "Lin"
        column.Width = 0
        mvarTableStyle.GridColumnStyles.Add(column)
        column = New DataGridTextBoxColumn()
        column.MappingName = "Cuota"
        column.HeaderText = "Cuota"
        column.Width = 50
        mvarTableStyle.GridColumnStyles.Add(column)
        column = New DataGridTextBoxColumn()
        column.MappingName = "Importe"
        column.HeaderText = "Importe"
        column.Width = 100
        mvarTableStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn()
        column.MappingName = "Vencimiento"
        column.HeaderText = "Vencimiento"
        column.Width = 100
        mvarTableStyle.GridColumnStyles.Add(column)

        mvarTableStyle.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(mvarTableStyle)

    End Function
    ''' <summary>
    ''' Prepares entry of the next instalment by clearing its number, amount and due date and
    ''' focusing the number box.
    ''' </summary>
    Private Function agregarcuotas()
        Call Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function
End Class
End Namespace
