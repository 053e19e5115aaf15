' Manages a sales form's item-line entry and its installment (cuota) schedule. When the product
' code is validated, the product is checked by barcode against the advance-payment flag, a
' restricted rubro, the line limit, duplicates and discontinuation. Its price is then loaded with
' IVA added, its costs are converted to the main currency, its stock is checked, and the line
' amount is split into exempt or taxed. The price handler later re-checks the edited price against
' precioventalista and ultimocostociva, which the product handler leaves in shared fields. Cuotas
' go into detCobranza, which MakeTableFpago must create before MakeDataSetCobranza appends rows,
' or overwrites the row Cargardetalle2 marked through Linea_2 and EstadoDetalle2. Option Compare
' Text makes every string comparison here case-insensitive.
Option Compare Text

Imports System.Data.SqlClient

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    'controlar ventas con lista

    'MONEDA PREDETERMINADA

    'VENTA CON ANTICIPO

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated, TxtProducto.Validated
        Dim codProducto, codRubroRestringido, codUsuarioAutorizado, codRubroProducto As Long
        Dim fila As Integer
        Dim discontinuado As Long
        Dim dtProducto As DataTable
        Dim dsProducto As DataSet
        Dim porcIva As Decimal

        ' An empty product code only clears the detail fields; every lookup below needs a barcode.
        If TxtProducto.Text <> "" Then
            codProducto = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, CStr(Principal.EmpCodigo), True)
            ' In an advance-payment sale only products whose PRODUCTOANTICIPO is 1 are accepted;
            ' ISNULL turns a missing flag into 0, so such products are rejected. The quantity of
            ' an accepted product is then fixed at 1 and locked.
            If VentaAnticipo Then
                If Not (sentfuncion.Validar_Tabla("ISNULL(P.PRODUCTOANTICIPO, 0)", "PRODUCTOS", "CODPRODUCTO", CStr(codProducto), CStr(Principal.EmpCodigo), True) = 1) Then
                    Mensaje("Producto no válido para la carga del anticipo.")
                    LimpiarDetalle()
                    codProducto = 0
                    TxtProducto.Focus()
                    Exit Sub
                End If
                TxtCantidad.TextoSQL("1")
                TxtCantidad.ReadOnly = True
            End If

            ' A code of 0 from the barcode lookup is treated as an unknown product and ends in the
            ' "no existe" message.
            If codProducto <> 0 Then
                ' Products of the rubro whose NUMRUBRO is 13 may only be sold by the user whose
                ' DESUSUARIO is OPERADOR1. For anyone else the line is cleared before anything
                ' else is loaded.
                codRubroRestringido = sentfuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "13", CStr(Principal.EmpCodigo), True)
                codUsuarioAutorizado = sentfuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "OPERADOR1", CStr(Principal.EmpCodigo), True)
                codRubroProducto = sentfuncion.Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODPRODUCTO", CStr(codProducto), CStr(Principal.EmpCodigo), True)
                If codRubroRestringido = codRubroProducto Then
                    If Not (Principal.UsuCodigo = codUsuarioAutorizado) Then
                        Mensaje("No puede vender este producto con su Usuario.")
                        LimpiarDetalle()
                        TxtProducto.Focus()
                        Exit Sub
                    End If
                End If

                ' And binds tighter than Or here, so the limit is 20 rows without a discount or 22
                ' rows with one, and it is checked only when adding a new line (EstadoDetalle 0).
                If (detVentas.Rows.Count = 20 And CDbl(TxtDescuento.Text) = 0 Or detVentas.Rows.Count = 22 And Not CDbl(TxtDescuento.Text) = 0) And EstadoDetalle = 0 Then
                    MsgBox("Ha llegado al límite de lineas, " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TxtProducto.Text = ""
                    TxtProducto.Focus()
                Else
                    Dim existencia, cantidad, cantidadInicial As Decimal

                    ' A new line starts with quantity 1, while a line being edited keeps its
                    ' quantity.
                    If EstadoDetalle = 0 Then
                        cantidadInicial = 1
                        TxtCantidad.Text = CStr(cantidadInicial)
                        TxtCantidad.TextoSQL(TxtCantidad.Text)
                    End If

                    ' Duplicates are matched on the "codigo" column against the typed barcode, and
                    ' only while adding. Editing an existing line does not reject its own code.
                    For fila = 1 To detVentas.Rows.Count
                        If detVentas.Rows(fila - 1)("codigo") = TxtProducto.Text And EstadoDetalle = 0 Then
                            Mensaje("Este producto ya fue ingresado")
                            TxtProducto.Text = ""
                            TxtProductoDescripcion.Text = ""
                            TxtCantidad.Text = ""
                            TxtProductoPrecio.Text = ""
                            TxtDetalleExenta.Text = ""
                            TxtDetalleGravada.Text = ""
                            TxtProducto.Focus()
                            Exit Sub
                        End If
                    Next

                    ' A discontinued product only raises a warning with its date; the sale
                    ' continues.
                    discontinuado = sentfuncion.Validar_Tabla("DISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, CStr(Principal.EmpCodigo), True)
                    If discontinuado = 1 Then
                        MessageBox.Show("Este producto está discontinuado desde:  " & sentfuncion.Obtener_Fecha("FECHADISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, CStr(Principal.EmpCodigo)), "Producto Discontinuado")
                    End If

                    dtProducto = New DataTable()
                    dsProducto = New DataSet()
                    ' The product key stored in the Tag is what the ACTUALIZARSTOCK, stock and
                    ' existence lookups below read.
                    TxtProducto.Tag = codProducto
                    dtProducto.Dispose()
                    dtProducto.Clear()
                    ' Prices are fetched for the current client type and the main currency. The
                    ' product's own currency goes into TxtProductoDescripcion.Tag for the
                    ' conversions that follow.
                    dtProducto = sentVentas.Productos_Datos_DT(codProducto, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, CLng(TxtMonedaPrincipal.Tag))
                    If dtProducto.Rows.Count > 0 Then
                        TxtProductoDescripcion.Text = CStr(dtProducto.Rows(0)("DESPRODUCTO"))
                        TxtProductoDescripcion.Tag = dtProducto.Rows(0)("CODMONEDA")
                        TxtMoneda18.Text = CStr(dtProducto.Rows(0)("ULTIMOCOSTO"))
                        TxtMoneda19.Text = CStr(dtProducto.Rows(0)("PORCENTAJEIVA"))
                        TxtMoneda20.Text = CStr(dtProducto.Rows(0)("COHEFICIENTEIVA"))
                        TxtMoneda21.Text = CStr(dtProducto.Rows(0)("PORCENTAJEDESCUENTO"))
                        TxtMoneda30.Text = CStr(dtProducto.Rows(0)("COSTOPP"))
                        actualizaStockTxt.Text = CStr(sentfuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", CStr(TxtProducto.Tag), CStr(Principal.EmpCodigo), True))
                    Else
                        Mensaje("Ha ocurrido un error al recuperar los datos del producto")
                        TxtProducto.Tag = 0
                        TxtProducto.Text = ""
                        TxtProducto.Focus()
                        Exit Sub
                    End If

                    DecimalCotizacionProducto()
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                    ' The price starts at 0. For a client flagged CLIENTEEXENTO the IVA percentage
                    ' and coefficient are zeroed, which later routes the line amount to the exempt
                    ' column.
                    TxtProductoPrecio.Text = CStr(0)

                    If sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CStr(TxtCliente.Tag), CStr(Principal.EmpCodigo), True) = 1 Then
                        TxtMoneda19.Text = CStr(0)
                        TxtMoneda20.Text = CStr(0)
                    End If

                    ' precioventalista and codmoneda are set just before CotizacionMonedaProducto,
                    ' and the list price is read again from the price box after the IVA step.
                    precioventalista = CDec(TxtProductoPrecio.Text)
                    codmoneda = CLng(TxtMonedaPrincipal.Tag)
                    CotizacionMonedaProducto()

                    ' For sale type 1 the IVA is added to the base price. The rate comes from the
                    ' product's percentage when Principal.CALCIVA is 0 and from TxtMoneda22
                    ' otherwise, and an exempt client forces it to 0. Example: base 100 at 10%
                    ' gives 110, then Ajuste rounds to canDecimales.
                    If CDbl(TxtTipoventa.Text) = 1 Then
                        Dim precioConIva As Decimal
                        Dim precioBase As Decimal = precioventalista
                        Dim porcentajeIva As Decimal
                        If CDbl(Principal.CALCIVA) = 0 Then
                            porcentajeIva = CDec(TxtMoneda19.Text)
                            porcIva = CDec(TxtMoneda19.Text)
                        Else
                            porcentajeIva = CDec(TxtMoneda22.Text)
                            porcIva = CDec(TxtMoneda22.Text)
                        End If
                        If sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CStr(TxtCliente.Tag), CStr(Principal.EmpCodigo), True) = 1 Then porcentajeIva = 0 : porcIva = 0
                        precioConIva = precioBase + precioBase * porcentajeIva / 100
                        precioConIva = sentfuncion.Ajuste(precioConIva, canDecimales)
                        TxtProductoPrecio.TextoSQL(CStr(precioConIva))
                    End If

                    precioventalista = CDec(TxtProductoPrecio.Text)
                    ultimocosto = CDec(TxtMoneda18.Text)
                    ' When the product's currency differs from the main currency, the last cost is
                    ' scaled by TxtMoneda15 / TxtCotizacion1. For example, cost 10 with 5 and 1
                    ' becomes 50 before rounding.
                    If TxtProductoDescripcion.Tag <> TxtMonedaPrincipal.Tag Then
                        ultimocosto = sentfuncion.Ajuste(CDec(ultimocosto * CDbl(TxtMoneda15.Text) / CDbl(TxtCotizacion1.Text)), canDecimales)
                    End If
                    TxtMoneda18.Text = CStr(ultimocosto)
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                    costopro = CDec(TxtMoneda30.Text)
                    If TxtProductoDescripcion.Tag <> TxtMonedaPrincipal.Tag Then
                        costopro = sentfuncion.Ajuste(CDec(costopro * CDbl(TxtMoneda15.Text) / CDbl(TxtCotizacion1.Text)), canDecimales)
                    End If
                    ' porcIva is assigned only in the sale-type-1 branch, so for other sale types
                    ' ultimocostociva equals the converted average cost. The price handler
                    ' compares the final price against this value.
                    ultimocostociva = costopro + costopro * porcIva / 100
                    ultimocostociva = sentfuncion.Ajuste(ultimocostociva, canDecimales)
                    TxtMoneda30.Text = CStr(costopro)
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)

                    ' The branch stock reader is always opened and closed, but rows are checked
                    ' only for stock-tracked products. With StockNegativo 0, zero stock or a
                    ' quantity above existencia clears the line.
                    dr = sentVentas.Producto_Sucursal(CLng(TxtProducto.Tag), Principal.SucCodigo)
                    cantidad = CDec(TxtCantidad.Text)
                    If actualizaStockTxt.Text = "1" Then
                        While dr.Read()
                            existencia = CDec(dr("cantidad"))
                            If existencia = 0 And StockNegativo = 0 Then
                                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                LimpiarDetalle()
                                TxtProducto.Focus()
                            Else
                                If CDbl(TxtCantidad.Text) > existencia And StockNegativo = 0 Then
                                    Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                                    LimpiarDetalle()
                                    TxtProducto.Focus()
                                End If
                            End If
                        End While
                    End If
                    dr.Close()

                    ' The existence display is refreshed only for a new line of a stock-tracked
                    ' product with a positive key.
                    If TxtProducto.Tag > 0 And EstadoDetalle = 0 Then
                        If actualizaStockTxt.Text = "1" Then
                            Verexistencias(CLng(TxtProducto.Tag))
                        End If
                    End If

                    ' preciofinal is the price less the line discount: 110 with 10% gives 99. With
                    ' ModificaPrecio 2 a price below the list price is reset to the list price.
                    If CmdGrabar.Enabled And TxtCantidad.Text <> "" Then
                        Dim cantidadDet As Decimal = CDec(TxtCantidad.Text)
                        Dim precioDet As Decimal = CDec(TxtProductoPrecio.Text)
                        Dim descuentoDet As Decimal = CDec(TxtDescuento.Text)
                        preciofinal = precioDet - precioDet * descuentoDet / 100
                        preciofinal = sentfuncion.Ajuste(preciofinal, canDecimales)
                        If ModificaPrecio = 2 Then
                            If precioDet < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtProductoPrecio.TextoSQL(CStr(precioventalista))
                                TxtProductoPrecio.Focus()
                            End If
                        End If
                        ' An IVA percentage of 0 puts quantity × price in the exempt column,
                        ' otherwise in the taxed one. The taxed amount is rounded to canDecimales
                        ' only when MonedaPredeterminada is 0.
                        If CDbl(TxtMoneda19.Text) = 0 Then
                            TxtDetalleExenta.TextoSQL(Math.Round(cantidadDet * precioDet, canDecimales).ToString())
                            TxtDetalleGravada.Text = CStr(0)
                        Else
                            If MonedaPredeterminada = 0 Then
                                TxtDetalleExenta.Text = CStr(0)
                                TxtDetalleGravada.TextoSQL(Math.Round(cantidadDet * precioDet, canDecimales).ToString())
                            Else
                                TxtDetalleExenta.Text = CStr(0)
                                TxtDetalleGravada.TextoSQL(CStr(cantidadDet * precioDet))
                            End If
                        End If
                    End If
                End If
            Else
                LimpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TxtProducto.Focus()
            End If
        Else
            LimpiarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Runs only while the save button shows "&amp;Grabar" or "&amp;GrabarMod.". Empty quantity or
    ''' price boxes are treated as 0 so the conversions succeed.
    ''' </summary>
    Private Sub Txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated, TxtProductoPrecio.Validated
        If CmdGrabar.Enabled Then
            If CmdGrabar.Text = "&Grabar" Or CmdGrabar.Text = "&GrabarMod." Then
                If TxtCantidad.Text.Length = 0 Then TxtCantidad.Text = CStr(0)
                If TxtProductoPrecio.Text.Length = 0 Then TxtProductoPrecio.Text = CStr(0)
                Dim cantidad As Decimal = CDec(TxtCantidad.Text)
                Dim precio As Decimal = CDec(TxtProductoPrecio.Text)
                ' Outside advance sales with ModificaPrecio 2, a lower price is reverted to the
                ' list price and a higher one becomes the new list price.
                If ModificaPrecio = 2 And VentaConAnticipo = 0 Then
                    If precio < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtProductoPrecio.Text = CStr(precioventalista)
                        TxtProductoPrecio.Focus()
                    Else
                        If precio <> precioventalista Then precioventalista = CDec(TxtProductoPrecio.Text)
                    End If
                Else
                    ' When an advance-sale line is edited, the stored precioventabruto is
                    ' restored. Dots are removed and the comma becomes the decimal point before
                    ' TextoSQL, so "1.234,50" becomes "1234.50".
                    If EstadoDetalle = 2 And VentaConAnticipo = 1 Then
                        TxtProductoPrecio.TextoSQL(CStr(detVentas.Rows(Me.Linea - 1)("precioventabruto")).Replace(".", "").Replace(",", "."))
                        precioventalista = CDec(TxtProductoPrecio.Text)
                    End If
                    If precio <> precioventalista Then precioventalista = CDec(TxtProductoPrecio.Text)
                End If

                ' The price is re-read because the branches above may have replaced it, but
                ' cantidad keeps the value read on entry.
                precio = CDec(TxtProductoPrecio.Text)
                preciofinal = CDbl(TxtProductoPrecio.Text) - CDbl(TxtProductoPrecio.Text) * CDbl(TxtDescuento.Text) / 100
                preciofinal = Math.Round(preciofinal, canDecimales)
                ' A discounted price below the cost with IVA asks Mensajecosto for confirmation. A
                ' "NO" or empty answer sets Linea to 1 and calls EliminarDetalle2.
                If preciofinal < ultimocostociva Then
                    Mensajecosto()
                    If sino = "NO" Or sino = "" Then
                        Me.Linea = 1
                        EliminarDetalle2()
                    End If
                End If

                ' Same exempt/taxed split as on product entry, but unrounded and written with
                ' TextoText.
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtDetalleExenta.TextoText(CStr(cantidad * precio))
                    TxtDetalleGravada.Text = CStr(0)
                Else
                    TxtDetalleExenta.Text = CStr(0)
                    TxtDetalleGravada.TextoText(CStr(cantidad * precio))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter (code 13) moves to the IVA total, and a key with code 0 is swallowed.
    ''' </summary>
    Private Sub Txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalDescuento.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TxtTotalIva.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Any change to the total discount recomputes all totals.
    ''' </summary>
    Private Sub Txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalDescuento.Validated
        MakeTotales2022()
    End Sub

    ''' <summary>
    ''' Resets the whole payment section, including the installment counter and TextBox22.
    ''' Limpiardetallepago clears only the three fields of one cuota.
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

    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    Private Sub Textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.GotFocus, TextBox17.GotFocus, Textfocus2.GotFocus
        ' Textfocus2's text works as a step marker. "linea" tries to save a cuota; cuotaValida
        ' mirrors the three checks in AgregarNuevaCuota. On success the marker becomes
        ' "agregarcuotas()", so the second check also matches in this same call and clears the
        ' fields for the next cuota.
        If Textfocus2.Text = "linea" Then
            Dim cuotaValida As Boolean = TxtMoneda13.Text.Length > 0 AndAlso TextBox25.Text.Length > 0 AndAlso TxtMoneda16.Text.Length > 0
            AgregarNuevaCuota()
            If Not cuotaValida Then Exit Sub
            Textfocus2.Text = "agregarcuotas()"
            Textfocus2.Focus()
        End If
        If Textfocus2.Text = "agregarcuotas()" Then
            Agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each call builds a fresh, empty detCobranza. Importe and Vencimiento are strings holding the
    ''' typed text unchanged.
    ''' </summary>
    Private Sub MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim colLin As New DataColumn("Lin", GetType(Long))
        Dim colCuota As New DataColumn("Cuota", GetType(Long))
        Dim colImporte As New DataColumn("Importe", GetType(String))
        Dim colVencimiento As New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(colLin)
        detCobranza.Columns.Add(colCuota)
        detCobranza.Columns.Add(colImporte)
        detCobranza.Columns.Add(colVencimiento)
    End Sub

    ''' <summary>
    ''' detCobranza is added to myDataSet2 only once. EstadoDetalle2 2, set by Cargardetalle2,
    ''' overwrites row Linea_2 and then returns to append mode. Otherwise a row is appended with Lin
    ''' = count + 1, so with 3 rows the new one gets Lin 4 at index 3. No value is returned.
    ''' </summary>
    Private Function MakeDataSetCobranza() As Object
        If Not myDataSet2.Tables.Contains("detCobranza") Then myDataSet2.Tables.Add(detCobranza)
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim fila As DataRow
            Dim nuevaLinea As Integer = detCobranza.Rows.Count + 1
            fila = detCobranza.NewRow()
            fila("Lin") = nuevaLinea
            detCobranza.Rows.Add(fila)
            detCobranza.Rows(nuevaLinea - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(nuevaLinea - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(nuevaLinea - 1)("Vencimiento") = TextBox25.Text
        End If
    End Function

    ''' <summary>
    ''' The Lin column has width 0, so it is kept but not shown. Clearing TableStyles before adding
    ''' leaves only this style registered for detCobranza, even though the style is rebuilt on every
    ''' save.
    ''' </summary>
    Private Function MakeDataStyleCobranza() As Object
        Dim estilo As New DataGridTableStyle()
        estilo.MappingName = "detCobranza"
        estilo.AlternatingBackColor = Color.LightGray

        Dim columna As New DataGridTextBoxColumn()
        columna.MappingName = "Lin"
        columna.HeaderText = "Lin"
        columna.Width = 0
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn()
        columna.MappingName = "Cuota"
        columna.HeaderText = "Cuota"
        columna.Width = 50
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn()
        columna.MappingName = "Importe"
        columna.HeaderText = "Importe"
        columna.Width = 100
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn()
        columna.MappingName = "Vencimiento"
        columna.HeaderText = "Vencimiento"
        columna.Width = 100
        estilo.GridColumnStyles.Add(columna)

        estilo.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(estilo)
    End Function

    Private Sub Agregarcuotas()
        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Sub

    ''' <summary>
    ''' Linea_2 is 1-based. Loading the row and setting EstadoDetalle2 to 2 makes the next save
    ''' overwrite this row instead of appending.
    ''' </summary>
    Private Sub Cargardetalle2()
        TxtMoneda16.Text = CStr(detCobranza.Rows(Linea_2 - 1)("Cuota"))
        TxtMoneda13.Text = CStr(detCobranza.Rows(Linea_2 - 1)("Importe"))
        TextBox25.Text = CStr(detCobranza.Rows(Linea_2 - 1)("Vencimiento"))
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Sub

    Private Sub AgregarNuevaCuota()
        ' An amount, a due date and a cuota number are required before the row is saved, the grid is rebound
        ' and the totals are recomputed.
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
        Else
            If TextBox25.Text.Length = 0 Then
                Mensaje("Ingrese Fecha de Vencimiento")
                TextBox25.Focus()
            ElseIf TxtMoneda16.Text.Length = 0 Then
                Mensaje("Ingrese número de Cuota")
                TxtMoneda16.Focus()
            Else
                ' The order matters: the row is saved first, then the grid is restyled and rebound
                ' to the updated table, and only then are the cobranza totals recomputed from it.
                MakeDataSetCobranza()
                MakeDataStyleCobranza()
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                MakeTotalesCobranza()
            End If
        End If
    End Sub

End Class
End Namespace
