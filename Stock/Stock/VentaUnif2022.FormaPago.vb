' Handles the sale form's product line and its payment installments. When the product code field
' loses focus, the typed barcode passes a chain of checks: the product exists, anticipo
' eligibility, branch, user permissions, the line limit, duplicates and stock. The product's
' price, IVA and cost, converted to the main currency, are then loaded into the detail fields. The
' price handler re-checks that price against the list price and the cost computed on entry,
' through the shared fields precioventalista, ultimocostociva and preciofinal. The installment
' part builds detCobranza, adds it to myDataSet2, styles DgCuotas for it and edits or appends rows
' according to EstadoDetalle2 and Linea_2. Option Compare Text makes the string comparisons below
' case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each failed check clears the detail, returns focus to TxtProducto and exits, so later steps
    ''' only see a product that passed every earlier check. TextBox20 also triggers this handler,
    ''' but only TxtProducto is read.
    ''' </summary>
    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TxtProducto.Validated, TextBox20.Validated
        If TxtProducto.Text <> "" Then
            ' A result of 0 means no product has this barcode for the company.
            Dim CodProducto As Long = Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            If CodProducto = 0 Then
                LimpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TxtProducto.Focus()
                Exit Sub
            End If


            ' In an anticipo sale only products with PRODUCTOANTICIPO = 1 are accepted (ISNULL
            ' turns null into a rejection); the quantity is then fixed at 1 and locked.
            If VentaAnticipo = True Then
                Dim esProductoAnticipo As Long = Validar_Tabla("ISNULL(PRODUCTOANTICIPO, 0)", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo, True)
                If esProductoAnticipo <> 1 Then
                    Mensaje("Producto no válido para la carga del anticipo.")
                    LimpiarDetalle()
                    CodProducto = 0
                    TxtProducto.Focus()
                    Exit Sub
                End If
                TxtCantidad.TextoSQL(1)
                TxtCantidad.ReadOnly = True
            End If

            ' The fallback in ISNULL is the current branch, so a product with no SUCURSALPERTENECE
            ' always passes. Example: with Tag 3, null gives 3 and passes; 5 is rejected.
            If Validar_Tabla("ISNULL(SUCURSALPERTENECE, " & TxtSucursal.Tag & ")", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo, True) <> TxtSucursal.Tag Then
                Mensaje("Producto no válido para la carga en esta sucursal.")
                LimpiarDetalle()
                CodProducto = 0
                TxtProducto.Focus()
                Exit Sub
            End If

            Dim CodRubroAcc As Long = Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "13", EmpCodigo, True)
            Dim CodLineaAcc As Long = Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", "02", EmpCodigo, True)
            Dim CodUsuLibre As Long = Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "SUPERUSUARIO", EmpCodigo, True)
            Dim CodUsuVentasTi As Long = Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", "VENTAS TIGRE", EmpCodigo, True)

            Dim condigiorubro As Long = Validar_Tabla("CODRUBRO", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo, True)
            Dim condigiolinea As Long = Validar_Tabla("CODLINEA", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo, True)
            ' SUPERUSUARIO is unrestricted. VENTAS TIGRE needs both line and rubro to match, since
            ' the Or rejects if either differs. Every other user is rejected only when the rubro
            ' matches.
            If UsuCodigo = CodUsuLibre Then
                'puede vender cualquier rubro o linea
            Else
                If UsuCodigo = CodUsuVentasTi Then

                    If condigiolinea <> CodLineaAcc Or condigiorubro <> CodRubroAcc Then
                        'el usuario solo puede vender Linea 02 y Rubro 13
                        Mensaje("VENTAS TIGRE; solo puede vender productos de Línea 02 y Rubro 13.")
                        LimpiarDetalle()
                        TxtProducto.Focus()
                        Exit Sub
                    End If
                Else
                    If CodRubroAcc = condigiorubro Then
                        'el resto de usuarios, no pueden vender rubro 13 accesorios
                        Mensaje("No puede vender este producto con su Usuario.")
                        LimpiarDetalle()
                        TxtProducto.Focus()
                        Exit Sub
                    End If

                End If
            End If




            ' The row limit depends on the discount: 20 rows when TxtDescuento is 0, 22 otherwise.
            ' It is checked only when adding a line (EstadoDetalle = 0), with an exact count
            ' comparison.
            If ((detVentas.Rows.Count = 20 And TxtDescuento.Text = 0) Or (detVentas.Rows.Count = 22 And TxtDescuento.Text <> 0)) And EstadoDetalle = 0 Then
                MsgBox("Ha llegado al límite de lineas, " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                TxtProducto.Text = ""
                TxtProducto.Focus()
                Exit Sub
            End If


            ' A new line starts at quantity 1; when editing, the existing quantity is kept.
            If EstadoDetalle = 0 Then
                Dim Cantidad2 As Decimal = 1
                TxtCantidad.Text = Cantidad2
                TxtCantidad.TextoSQL(TxtCantidad.Text)
            End If
            Dim x As Integer
            ' The "codigo" column is compared with the typed barcode. Only new lines are blocked,
            ' so editing a line whose product is already in the grid passes.
            Dim K As Integer = detVentas.Rows.Count
            For x = 1 To K
                If detVentas.Rows(x - 1)("codigo") = TxtProducto.Text And EstadoDetalle = 0 Then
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

            ' A discontinued product only triggers a warning with its date; loading continues.
            Dim Discontinuado As Long = Validar_Tabla("DISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            If Discontinuado = 1 Then
                MessageBox.Show("Este producto está discontinuado desde:  " & Obtener_Fecha("FECHADISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo), "Producto Discontinuado")
            End If

            Dim dtprod As New DataTable
            Dim dsprod As New DataSet

            ' The Tag keeps the internal product id; the ACTUALIZARSTOCK lookup, Producto_Sucursal
            ' and Verexistencias read it from here.
            TxtProducto.Tag = CodProducto

            dtprod.Dispose()
            dtprod.Clear()
            ' Hidden fields receive the last cost, IVA percentage, IVA coefficient, discount
            ' percentage and average cost. The description's Tag keeps the product currency, which
            ' is later compared with the main currency.
            dtprod = sentVentas.Productos_Datos_DT(CodProducto, EmpCodigo, SucCodigo, tipocliente, TxtMonedaPrincipal.Tag)
            If dtprod.Rows.Count > 0 Then
                TxtProductoDescripcion.Text = dtprod.Rows(0)("DESPRODUCTO")
                TxtProductoDescripcion.Tag = dtprod.Rows(0)("CODMONEDA")
                TxtMoneda18.Text = dtprod.Rows(0)("ULTIMOCOSTO")
                TxtMoneda19.Text = dtprod.Rows(0)("PORCENTAJEIVA")
                TxtMoneda20.Text = dtprod.Rows(0)("COHEFICIENTEIVA")
                TxtMoneda21.Text = dtprod.Rows(0)("PORCENTAJEDESCUENTO")
                TxtMoneda30.Text = dtprod.Rows(0)("COSTOPP")
                actualizaStockTxt.Text = Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", TxtProducto.Tag, EmpCodigo, True)
            Else
                Mensaje("Ha ocurrido un error al recuperar los datos del producto")
                TxtProducto.Tag = 0
                TxtProducto.Text = ""
                TxtProducto.Focus()
                Exit Sub
            End If

            ' The price is reset to 0 here, so it stays 0 unless SugerirPrecioNuevo fills it.
            DecimalCotizacionProducto() : TxtMoneda18.TextoSQL(TxtMoneda18.Text) : TxtMoneda19.TextoSQL(TxtMoneda19.Text) : TxtMoneda20.TextoSQL(TxtMoneda20.Text) : TxtMoneda21.TextoSQL(TxtMoneda21.Text) : TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtProductoPrecio.Text = 0




            ' An exempt client gets IVA percentage and coefficient zeroed, which later sends the
            ' amount to the exempt field.
            If Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, EmpCodigo, True) = 1 Then
                TxtMoneda19.Text = 0
                TxtMoneda20.Text = 0
            End If
            If VentaConAnticipo = 0 Then
                SugerirPrecioNuevo(CodProducto)
            End If
            ' Here precioventalista is the suggested net price; for TxtTipoventa = 1 it is
            ' replaced by the IVA-inclusive price.
            precioventalista = TxtProductoPrecio.Text
            codmoneda = TxtMonedaPrincipal.Tag
            CotizacionMonedaProducto()

            Dim ivaprodg As Decimal
            ' TxtTipoventa = 1 shows prices with IVA, taking the rate from TxtMoneda19 or
            ' TxtMoneda22 depending on Principal.CALCIVA. Example: 1000 at 10 gives 1000 + 100 =
            ' 1100, rounded by Ajuste to canDecimales. Outside this branch ivaprodg stays 0.
            If TxtTipoventa.Text = 1 Then
                Dim preciosinm, ivaprod As Decimal
                preciosinm = precioventalista
                If Principal.CALCIVA = 0 Then
                    ivaprod = TxtMoneda19.Text
                    ivaprodg = TxtMoneda19.Text
                Else
                    ivaprod = TxtMoneda22.Text
                    ivaprodg = TxtMoneda22.Text
                End If
                If Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, EmpCodigo, True) = 1 Then ivaprod = 0
                Dim precio As Decimal = preciosinm + (preciosinm * ivaprod / 100)
                precio = Ajuste(precio, canDecimales)
                TxtProductoPrecio.TextoSQL(precio)
            End If
            precioventalista = TxtProductoPrecio.Text

            ultimocosto = TxtMoneda18.Text
            ' When the product currency differs from the main one, cost becomes cost × TxtMoneda15
            ' ÷ TxtCotizacion1. Example: 10 × 7000 ÷ 1 = 70000.
            If TxtProductoDescripcion.Tag <> TxtMonedaPrincipal.Tag Then
                ultimocosto = Ajuste(ultimocosto * TxtMoneda15.Text / TxtCotizacion1.Text, canDecimales)
            End If
            TxtMoneda18.Text = ultimocosto
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)

            Costopro = TxtMoneda30.Text

            If TxtProductoDescripcion.Tag <> TxtMonedaPrincipal.Tag Then
                Costopro = (Ajuste((Costopro * TxtMoneda15.Text) / TxtCotizacion1.Text, canDecimales))
            End If

            ' This cost plus the ivaprodg rate is the floor the price handler compares preciofinal
            ' against before calling Mensajecosto.
            ultimocostociva = Costopro + ((Costopro * ivaprodg) / 100)
            ultimocostociva = Ajuste(ultimocostociva, canDecimales)

            TxtMoneda30.Text = Costopro
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)


            ''''''''''''''''''''''''''''''''' para las existencias en cada suc '''''''''''''''''''''''''''''''''
            dr = Sentventas.Producto_Sucursal(TxtProducto.Tag, SucCodigo)
            Dim cantprodsuc As Decimal
            Dim demasiadoscasilleros As Decimal = TxtCantidad.Text
            ' Stock is checked only when ACTUALIZARSTOCK is "1" and StockNegativo is 0. Zero
            ' branch stock, or a quantity above it, clears the detail, but the loop goes on
            ' reading rows. The reader is closed afterwards in every case.
            If actualizaStockTxt.Text = "1" Then
                While dr.Read()
                    cantprodsuc = dr("cantidad")
                    If cantprodsuc = 0 And StockNegativo = 0 Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        LimpiarDetalle()
                        TxtProducto.Focus()
                    Else
                        If TxtCantidad.Text > cantprodsuc And StockNegativo = 0 Then
                            Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                            LimpiarDetalle()
                            TxtProducto.Focus()
                        End If
                    End If
                End While
            End If
            dr.Close()
            ' Verexistencias runs only for a new line with a found product that tracks stock.
            If TxtProducto.Tag > 0 And EstadoDetalle = 0 Then
                If actualizaStockTxt.Text = "1" Then
                    'Verifica existencias del producto
                    Verexistencias(TxtProducto.Tag)
                End If
            End If

            ' preciofinal applies the discount percentage. Example: 1100 with 10 gives 1100 − 110
            ' = 990. With ModificaPrecio = 2, a price below precioventalista is put back to it.
            If CmdGrabar.Enabled = True And TxtCantidad.Text <> "" Then
                Dim Cant As Decimal = CDec(TxtCantidad.Text)
                Dim SinIvaMone As Decimal = CDec(TxtProductoPrecio.Text)
                Dim PreDesc As Decimal = CDec(TxtDescuento.Text)
                preciofinal = SinIvaMone - ((SinIvaMone * PreDesc) / 100)
                preciofinal = Ajuste(preciofinal, canDecimales)
                If ModificaPrecio = 2 Then
                    If SinIvaMone < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtProductoPrecio.TextoSQL(precioventalista)
                        TxtProductoPrecio.Focus()
                    End If
                End If
                ' Without the "PRECIO DE VENTA" option, price × TxtCotizacion1 must exceed 100;
                ' with it, it must only exceed 0. Example: 0.5 × 150 = 75 is rejected without the
                ' option.
                ModuloCodigo = "PRECIO DE VENTA"
                If Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    Dim cotizac As Decimal = CDec(TxtCotizacion1.Text)
                    If SinIvaMone * cotizac <= 100 Then
                        Mensaje("Este producto no tiene precio...Verifique!!!")
                        LimpiarDetalle()
                        TxtProducto.Focus()
                        Exit Sub
                    End If
                Else
                    Dim cotizac As Decimal = CDec(TxtCotizacion1.Text)
                    If SinIvaMone * cotizac <= 0 Then
                        Mensaje("Este producto no tiene precio...Verifique!!!")
                        LimpiarDetalle()
                        TxtProducto.Focus()
                        Exit Sub
                    End If

                End If

                ' With IVA percentage 0 the amount goes to exempt, otherwise to taxed. The taxed
                ' amount is rounded only when MonedaPredeterminada is 0.
                If CDec(TxtMoneda19.Text) = 0 Then
                    TxtDetalleExenta.TextoSQL((Math.Round(Cant * SinIvaMone, canDecimales)).ToString)
                    TxtDetalleGravada.Text = 0
                Else
                    If MonedaPredeterminada = 0 Then
                        TxtDetalleExenta.Text = 0
                        TxtDetalleGravada.TextoSQL(Math.Round(((Cant * SinIvaMone)), canDecimales).ToString)
                    Else
                        TxtDetalleExenta.Text = 0
                        TxtDetalleGravada.TextoSQL((Cant * SinIvaMone))
                    End If
                End If
            End If
        Else
            ' An empty product code just clears the detail.
            LimpiarDetalle()
        End If

    End Sub
    ''' <summary>
    ''' This runs only while CmdGrabar is enabled with one of its two save captions. Empty quantity
    ''' or price is set to 0 first so CDec receives a number.
    ''' </summary>
    Private Sub Txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda29.Validated, TxtProductoPrecio.Validated
        If CmdGrabar.Enabled = True Then
            If CmdGrabar.Text = "&Grabar" Or CmdGrabar.Text = "&GrabarMod." Then
                If TxtCantidad.Text.Length = 0 Then TxtCantidad.Text = 0
                If TxtProductoPrecio.Text.Length = 0 Then TxtProductoPrecio.Text = 0
                Dim Cant As Decimal = CDec(TxtCantidad.Text)
                Dim SinIvaMone As Decimal = CDec(TxtProductoPrecio.Text)
                ' With ModificaPrecio = 2 outside anticipo, a lower price is reverted to the list
                ' price, and a higher one becomes the new precioventalista for later comparisons.
                If ModificaPrecio = 2 And VentaConAnticipo = 0 Then
                    If SinIvaMone < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtProductoPrecio.Text = precioventalista
                        SinIvaMone = precioventalista
                        TxtProductoPrecio.Focus()
                    Else
                        If SinIvaMone <> precioventalista Then
                            precioventalista = TxtProductoPrecio.Text
                        End If
                    End If
                Else
                    ' When editing an anticipo line, the price is reloaded from the row's
                    ' precioventabruto. Removing "." and turning "," into "." turns "1.234,50"
                    ' into "1234.50".
                    If EstadoDetalle = 2 And VentaConAnticipo = 1 Then
                        TxtProductoPrecio.TextoSQL(CStr(detVentas.Rows(Me.Linea - 1)("precioventabruto")).Replace(".", "").Replace(",", "."))
                        precioventalista = TxtProductoPrecio.Text
                    End If
                    If SinIvaMone <> precioventalista Then
                        precioventalista = TxtProductoPrecio.Text
                    End If
                End If
                ' If the discounted price is under ultimocostociva outside an anticipo sale,
                ' Mensajecosto asks the user. An answer of "NO" or none sets Linea to 1 and calls
                ' EliminarDetalle2.
                preciofinal = (TxtProductoPrecio.Text) - ((TxtProductoPrecio.Text) * (TxtDescuento.Text)) / 100
                preciofinal = Math.Round(preciofinal, canDecimales)
                If preciofinal < ultimocostociva And VentaAnticipo = False Then
                    Mensajecosto()
                    If sino = "NO" Or sino = "" Then
                        Linea = 1
                        EliminarDetalle2()
                    End If
                End If
                ' The same exempt/taxed split as on product entry, without rounding and without
                ' the MonedaPredeterminada case.
                If TxtMoneda19.Text = 0 Then
                    TxtDetalleExenta.TextoText(Cant * SinIvaMone)
                    TxtDetalleGravada.Text = 0
                Else
                    TxtDetalleExenta.Text = 0
                    TxtDetalleGravada.TextoText(Cant * SinIvaMone)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to TxtTotalIva; character code 0 is marked handled.
    ''' </summary>
    Private Sub Txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTotalDescuento.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            TxtTotalIva.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Totals are recomputed whenever the total discount is left.
    ''' </summary>
    Private Sub Txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtTotalDescuento.Validated
        MakeTotales2022()
    End Sub

    ''' <summary>
    ''' Resets the installment count and every payment field, then focuses the count.
    ''' Limpiardetallepago clears only the cuota number, amount and due date.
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
    ''' <summary>
    ''' Textfocus2's text acts as a state marker. "linea" adds a new cuota and switches to
    ''' "agregarcuotas()", and the second If then runs in the same call. The text stays
    ''' "agregarcuotas()", so every later focus on any of the three boxes calls Agregarcuotas again.
    ''' </summary>
    Private Sub Textfocus2_GotFocus(sender As Object, e As EventArgs) Handles TextBox4.GotFocus, TextBox17.GotFocus, Textfocus2.GotFocus
        If Textfocus2.Text = "linea" Then
            AgregarNuevaCuota()
            Textfocus2.Text = "agregarcuotas()"
            Textfocus2.Focus()
        End If
        If Textfocus2.Text = "agregarcuotas()" Then
            Agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Importe and Vencimiento are string columns, so values are stored exactly as typed. This must
    ''' run before MakeDataSetCobranza, which writes into detCobranza.
    ''' </summary>
    Private Sub MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim Cl1 As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim Cl2 As DataColumn = New DataColumn("Cuota", GetType(Long))
        Dim Cl3 As DataColumn = New DataColumn("Importe", GetType(String))
        Dim Cl4 As DataColumn = New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(Cl1)
        detCobranza.Columns.Add(Cl2)
        detCobranza.Columns.Add(Cl3)
        detCobranza.Columns.Add(Cl4)
    End Sub

    Private Function MakeDataSetCobranza()

        ' myDataSet2 receives the table only when no table with this name is already present.
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If

        ' EstadoDetalle2 = 2 overwrites row Linea_2 (counted from 1), then resets both values to 0
        ' so the next call appends.
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            ' A new row gets Lin = row count + 1, and an empty cuota number defaults to Lin.
            ' Example: with two rows and an empty cuota, both are 3.
            Dim Lin As Integer = detCobranza.Rows.Count + 1
            Dim dr2 As DataRow = detCobranza.NewRow
            dr2("Lin") = Lin
            detCobranza.Rows.Add(dr2)
            detCobranza.Rows(Lin - 1)("Cuota") = IIf(TxtMoneda16.Text = "", Lin, TxtMoneda16.Text)
            detCobranza.Rows(Lin - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Lin - 1)("Vencimiento") = TextBox25.Text

        End If
    End Function

    Private Function MakeDataStyleCobranza()
        Dim Style As New DataGridTableStyle
        ' The style applies only while the grid shows the table named "detCobranza". Width 0 hides
        ' Lin, and earlier styles are cleared before adding this one.
        Style.MappingName = "detCobranza"
        Style.AlternatingBackColor = Color.LightGray

        Dim Col As New DataGridTextBoxColumn
        Col.MappingName = "Lin"
        Col.HeaderText = "Lin"
        Col.Width = 0
        Style.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Cuota"
        Col.HeaderText = "Cuota"
        Col.Width = 50
        Style.GridColumnStyles.Add(Col)


        Col = New DataGridTextBoxColumn
        Col.MappingName = "Importe"
        Col.HeaderText = "Importe"
        Col.Width = 100
        Style.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Vencimiento"
        Col.HeaderText = "Vencimiento"
        Col.Width = 100
        Style.GridColumnStyles.Add(Col)

        Style.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(Style)


    End Function

    ''' <summary>
    ''' Clears the cuota number, amount and due date, then focuses the cuota number for the next
    ''' entry.
    ''' </summary>
    Private Sub Agregarcuotas()
        Limpiardetallepago()

        TxtMoneda16.Focus()
    End Sub
End Class
End Namespace
