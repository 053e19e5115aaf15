' Loads the detail lines of an existing document into this sale form's grid. It also drives
' keyboard navigation and lookups for the voucher type, delivery address and payment condition
' fields. Each loader pushes a source row through the entry text boxes, which act as a staging
' area, then calls MakeDataSetVistaSet and LimpiarDetalle. While loading, it compares the stored
' list price with the current price and collects the codes of changed products in textomsj. Option
' Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the lines of the document identified by existeCompro through a data reader, stages
    ''' each one in the form boxes, and appends it to the grid.
    ''' </summary>
    Sub CargarDetalleVenta()

        Dim Cantidad, Precio As Decimal
        Dim CodProducto As Long

        Dim Monto As Decimal
        Dim CodMonedaProducto As Long
        Dim codiva As Long


        ' Clearing the boxes first keeps values from an earlier line from leaking into the first
        ' loaded row.
        LimpiarDetalle()
        drVentas = sentVentas.drDetallePresupuesto(existeCompro, EmpCodigo, SucCodigo)
        MakeTable()
        Try
            ' textomsj is reset so that it lists only the products flagged during this load.
            textomsj = ""

            While drVentas.Read

                TxtProducto.Text = drVentas("CODIGOBARRA")
                TxtProductoDescripcion.Text = drVentas("DESPRODUCTO")

                TxtCantidad.TextoSQL(drVentas("CANTIDADVENTA"))
                ' Cantidad and Precio are read back from the boxes after TextoSQL, so line amounts
                ' use the values as they appear in the boxes.
                Cantidad = TxtCantidad.Text


                TxtProductoPrecio.TextoSQL(drVentas("PRECIOVENTABRUTO"))
                Precio = TxtProductoPrecio.Text

                ' A nonzero IVA rate puts the whole line amount in gravada and zero in exenta; a
                ' zero rate does the reverse. For example, price 10, quantity 3 and IVA 10 give
                ' gravada 30 and exenta 0.
                If drVentas("iva") > 0 Then
                    TxtDetalleExenta.Text = 0
                    TxtDetalleGravada.TextoSQL(Precio * Cantidad)

                Else
                    TxtDetalleExenta.TextoSQL(Precio * Cantidad)
                    TxtDetalleGravada.Text = 0
                End If


                precioventalista = drVentas("precioventalista")

                'ESTO SE AGREGA PARA QUE SE RECALCULEN LOS PRECIOS SEGUN COTIZACION
                If tipoprecio = 1 Then
                    ' When tipoprecio is 1, the wholesale price and its currency are used; any
                    ' other value uses the retail pair.
                    Monto = Math.Round(drVentas("preciomayorista"), canDecimales)
                    CodMonedaProducto = drVentas("monedapreciomayorista")
                Else
                    Monto = Math.Round(drVentas("preciominorista"), canDecimales)

                    CodMonedaProducto = drVentas("monedapreciominorista")
                End If


                If CodMonedaProducto <> TxtMonedaPrincipal.Tag Then

                    ' Only prices in a currency other than the main one (its Tag) are converted.
                    ' IVA is added only in this branch: a converted 100 with IVA 10 becomes 100 +
                    ' 10 = 110. A price already in the main currency is compared as stored.
                    Monto = sentfuncion.calcular_precio(Str(Monto), CodMonedaProducto, TxtMonedaPrincipal.Tag, EmpCodigo)

                    Monto = Math.Round(Monto, canDecimales) + Math.Round(Math.Round(Monto, canDecimales) * drVentas("iva") / 100, canDecimales)

                End If


                ' The line is flagged only when the stored list price is below the current price,
                ' for example stored 100 against current 110. A price drop is not flagged. The
                ' heading text is added only for the first flagged product.
                If PrecioVentaLista < Monto Then


                    If textomsj.Trim.Length = 0 Then textomsj = "No puede facturar porque el precio de este(os) producto(s) ha cambiado: "
                    textomsj = textomsj & " " & Me.TxtProducto.Text.Trim


                End If


                ' The description box Tag holds the line's currency, which is compared with the
                ' main currency before the cost is converted.
                TxtProductoDescripcion.Tag = drVentas("codmoneda")



                CodProducto = drVentas("codproducto")
                ' The IVA coefficient is found through the product's CODIVA, then written with a
                ' comma as the decimal separator.
                codiva = sentfuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo, True)
                TxtMoneda20.Text = sentfuncion.Descripcion_Tabla("COHEFICIENTE", "IVA", "CODIVA", codiva, EmpCodigo, True)
                TxtMoneda20.Text = TxtMoneda20.Text.Replace(".", ",")

                TxtMoneda18.Text = drVentas("costoultimo")
                TxtMoneda19.Text = drVentas("IVA")
                TxtMoneda21.Text = drVentas("DESC")
                TxtMoneda30.Text = drVentas("COSTOPP")
                ' These run before the cost conversion below, which reads TxtMoneda15 and
                ' TxtCotizacion1.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                costopro = TxtMoneda30.Text
                If TxtProductoDescripcion.Tag <> TxtMonedaPrincipal.Tag Then
                    ' Average cost in another currency is scaled as cost times TxtMoneda15 divided
                    ' by TxtCotizacion1, then adjusted to canDecimales; for example, 10 * 7000 / 1
                    ' gives 70000.
                    costopro = sentfuncion.Ajuste((costopro * TxtMoneda15.Text) / TxtCotizacion1.Text, canDecimales)
                End If


                TxtMoneda30.Text = costopro
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)


                ' MakeDataSetVistaSet takes no arguments and is called while the boxes still hold
                ' this row, so LimpiarDetalle must come after it.
                MakeDataSetVistaSet()
                LimpiarDetalle()
            End While
        Finally

            ' The Finally block closes the reader and rebinds the grid even if a row throws
            ' partway through.
            drVentas.Close()

            Me.MakeDataStyleConColor()

            ' With rows, the grid is bound and its current cell moves to the last row, column 0
            ' (four rows gives row 3). With no rows, styles are cleared and the grid is unbound.
            If detVentas.Rows.Count <> 0 Then
                DgDetalle.DataSource = detVentas
                Dim NumFil As Integer = detVentas.Rows.Count - 1
                Dim Cel As New DataGridCell(NumFil, 0)
                DgDetalle.CurrentCell = Cel
            Else
                DgDetalle.TableStyles.Clear()
                DgDetalle.DataSource = Nothing

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Same flow as CargarDetalleVenta, but it iterates a DataTable from
    ''' drDetallePresupuestoAnticipo, so there is no reader to close.
    ''' </summary>
    Sub CargarDetalleVentaDT()

        Dim Cantidad, Precio As Decimal
        Dim CodProducto As Long

        Dim Monto As Decimal
        Dim CodMonedaProducto As Long
        Dim codiva As Long


        Dim dta As DataTable

        LimpiarDetalle()
        dta = sentVentas.drDetallePresupuestoAnticipo(existeCompro, EmpCodigo, SucCodigo)
        MakeTable()

        Try
            textomsj = ""

            For Each dr As DataRow In dta.Rows

                TxtProducto.Text = dr("CODIGOBARRA")
                TxtProductoDescripcion.Text = dr("DESPRODUCTO")
                If VentaConAnticipo = 1 Then
                    ' With VentaConAnticipo = 1, both line amounts come out as zero, since 0 times
                    ' any price is 0.
                    TxtCantidad.TextoSQL("0") 'Esto es por la venta con anticipo, la cantidad viene de venta, el precio viene del pedido
                    Cantidad = TxtCantidad.Text
                Else
                    TxtCantidad.TextoSQL(dr("CANTIDADVENTA"))
                    Cantidad = TxtCantidad.Text

                End If

                TxtProductoPrecio.TextoSQL(dr("PRECIOVENTABRUTO"))
                Precio = TxtProductoPrecio.Text

                If dr("iva") > 0 Then
                    TxtDetalleExenta.Text = 0
                    TxtDetalleGravada.TextoSQL(Precio * Cantidad)

                Else
                    TxtDetalleExenta.TextoSQL(Precio * Cantidad)
                    TxtDetalleGravada.Text = 0
                End If


                precioventalista = dr("precioventalista")

                'ESTO SE AGREGA PARA QUE SE RECALCULEN LOS PRECIOS SEGUN COTIZACION
                If tipoprecio = 1 Then
                    ' This rounds to a fixed 5 decimals before conversion, where
                    ' CargarDetalleVenta uses canDecimales.
                    Monto = Math.Round(dr("preciomayorista"), 5)
                    CodMonedaProducto = dr("monedapreciomayorista")
                Else
                    Monto = Math.Round(dr("preciominorista"), 5)
                    CodMonedaProducto = dr("monedapreciominorista")
                End If


                If CodMonedaProducto <> TxtMonedaPrincipal.Tag Then

                    Monto = sentfuncion.calcular_precio(Str(Monto), CodMonedaProducto, TxtMonedaPrincipal.Tag, EmpCodigo)

                    Monto = Math.Round(Monto, canDecimales) + Math.Round(Math.Round(Monto, canDecimales) * dr("iva") / 100, canDecimales)

                End If


                If PrecioVentaLista < Monto Then


                    If textomsj.Trim.Length = 0 Then textomsj = "No puede facturar porque el precio de este(os) producto(s) ha cambiado: "
                    textomsj = textomsj & " " & Me.TxtProducto.Text.Trim


                End If


                TxtProductoDescripcion.Tag = dr("codmoneda")

                CodProducto = dr("codproducto")
                codiva = sentfuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo, True)
                TxtMoneda20.Text = sentfuncion.Descripcion_Tabla("COHEFICIENTE", "IVA", "CODIVA", codiva, EmpCodigo, True)
                TxtMoneda20.Text = TxtMoneda20.Text.Replace(".", ",")

                TxtMoneda18.Text = dr("costoultimo")
                TxtMoneda19.Text = dr("IVA")
                TxtMoneda21.Text = dr("DESC")
                TxtMoneda30.Text = dr("COSTOPP")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                costopro = TxtMoneda30.Text
                If TxtProductoDescripcion.Tag <> TxtMonedaPrincipal.Tag Then
                    costopro = sentfuncion.Ajuste((costopro * TxtMoneda15.Text) / TxtCotizacion1.Text, canDecimales)
                End If


                TxtMoneda30.Text = costopro
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)


                MakeDataSetVistaSet()
                LimpiarDetalle()
            Next

        Finally

            ' Only the grid styling and binding run here, since a DataTable holds no open
            ' connection.
            Me.MakeDataStyleConColor()

            If detVentas.Rows.Count <> 0 Then
                DgDetalle.DataSource = detVentas
                Dim NumFil As Integer = detVentas.Rows.Count - 1
                Dim Cel As New DataGridCell(NumFil, 0)
                DgDetalle.CurrentCell = Cel
            Else
                DgDetalle.TableStyles.Clear()
                DgDetalle.DataSource = Nothing

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Builds a fresh detVentas table with the two codes typed as Long and every amount as String
    ''' holding formatted text. Column order follows the Add calls, which put the prices before the
    ''' costs, not the declaration order.
    ''' </summary>
    Private Sub MakeTableVenta()

        detVentas = New DataTable("detVentas")
        Dim COD As New DataColumn("CodProducto", GetType(Long))
        Dim COD1 As New DataColumn("CodMoneda", GetType(Long))
        Dim CAN As New DataColumn("Cantidad", GetType(String))
        Dim ULT As New DataColumn("UltimoCosto", GetType(String))
        Dim COS As New DataColumn("Costopromedio", GetType(String))
        Dim NET As New DataColumn("Precioventabruto", GetType(String))
        Dim BRU As New DataColumn("Precioventaneto", GetType(String))

        Dim PRL As New DataColumn("Precioventalista", GetType(String))

        Dim IVA As New DataColumn("PorIva", GetType(String))
        Dim DES As New DataColumn("PorDesc", GetType(String))
        Dim PCO As New DataColumn("Porcencomi", GetType(String))

        detVentas.Columns.Add(COD)
        detVentas.Columns.Add(COD1)
        detVentas.Columns.Add(CAN)
        detVentas.Columns.Add(NET)
        detVentas.Columns.Add(BRU)
        detVentas.Columns.Add(PRL)

        detVentas.Columns.Add(COS)

        detVentas.Columns.Add(ULT)
        detVentas.Columns.Add(IVA)
        detVentas.Columns.Add(DES)
        detVentas.Columns.Add(PCO)
    End Sub

    ''' <summary>
    ''' Appends one row built from the current position of drVentas, so the reader must already be
    ''' on a row.
    ''' </summary>
    Private Sub MakeDataSetVenta()
        Dim FilaNueva As DataRow
        Dim Fila As Integer

        ' Fila is the count plus one, so Fila - 1 is the index of the row just added; with 2
        ' existing rows, the new row sits at index 2.
        Fila = detVentas.Rows.Count + 1

        FilaNueva = detVentas.NewRow
        detVentas.Rows.Add(FilaNueva)

        detVentas.Rows(Fila - 1)("CodProducto") = drVentas("codproducto")
        txtPrecio.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        txtPrecio.Text = drVentas("cantidadventa")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("Cantidad") = txtPrecio.Text

        txtPrecio.Text = drVentas("Iva")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("PorIva") = txtPrecio.Text

        txtPrecio.Text = drVentas("Desc")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("PorDesc") = txtPrecio.Text

        txtPrecio.Text = drVentas("Porcencomi")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("Porcencomi") = txtPrecio.Text


        detVentas.Rows(Fila - 1)("CodMoneda") = drVentas("CodMoneda")
        'DECIMALES
        If sentfuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", drVentas("CODMONEDA"), EmpCodigo, True) = 1 Then
            ' Prices take CANDECIMALESIMPORTE decimals when the line's currency has DECIMALES = 1,
            ' and zero decimals otherwise. Costopromedio is not filled by this method.
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            txtPrecio.TxtMonedaDecimales = 0
        End If

        txtPrecio.Text = drVentas("precioventabruto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("precioventabruto") = txtPrecio.Text

        txtPrecio.Text = drVentas("precioventaneto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("precioventaneto") = txtPrecio.Text

        txtPrecio.Text = drVentas("precioventalista")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("precioventalista") = txtPrecio.Text

        txtPrecio.Text = drVentas("costoultimo")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("UltimoCosto") = txtPrecio.Text

    End Sub

    ''' <summary>
    ''' Uppercases the typed voucher number and looks up its CODCOMPROBANTE into Tag. A result of 0
    ''' means not found, so the user is warned and focus returns to the field.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPresupuestoCompro.Validated

        TxtPresupuestoCompro.Text = TxtPresupuestoCompro.Text.ToUpper
        TxtPresupuestoCompro.Tag = 0
        TxtPresupuestoCompro.Tag = sentfuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TxtPresupuestoCompro.Text, EmpCodigo, True)

        If TxtPresupuestoCompro.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TxtPresupuestoCompro.Focus()

        End If

    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPresupuestoCompro.KeyDown

        ' Up and Down arrows move focus to the previous and next fields in the entry order.
        Select Case e.KeyCode

            Case Keys.Up

                TxtFechaVenta.Focus()

            Case Keys.Down

                TxtPresupuesto.Focus()

        End Select

    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPresupuestoCompro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves to TxtPresupuesto.
        If KeyAscii = 13 Then TxtPresupuesto.Focus()

        ' Asterisk opens the voucher type lookup. Tag and Text change only when a key was chosen,
        ' and KeyAscii is set to 0 so the asterisk itself is not typed.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TxtPresupuestoCompro.Tag = MdBuscador.Campo_clave_tablas
                TxtPresupuestoCompro.Text = MdBuscador.Campo_numero_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDirEnvio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves to TxtCondicionVenta. The check that follows catches only a NUL character,
        ' since KeyAscii is never changed here.
        If KeyAscii = 13 Then TxtCondicionVenta.Focus()

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDirEnvio.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                TxtDescuento.Focus()

            Case Keys.Down

                TxtCondicionVenta.Focus()

        End Select

    End Sub

    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCondicionPago.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then TxtProducto.Focus()

        ' The asterisk lookup runs only while the field is editable and is filtered to payment
        ' forms with CAJA = 1. Tag, Text and the label change only on a selection, but the
        ' asterisk is swallowed either way.
        If KeyAscii = 42 And TxtCondicionPago.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Forma Cobro", "CAJA = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
                TxtCondicionPago.Tag = MdBuscador.Campo_clave_tablas
                TxtCondicionPago.Text = MdBuscador.Campo_numero_tablas
                LblCondicionPago.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCondicionPago.KeyDown

        ' Arrow keys link this field between TxtCondicionVenta above and TxtProducto below.
        Select Case e.KeyCode

            Case Keys.Up

                TxtCondicionVenta.Focus()

            Case Keys.Down

                TxtProducto.Focus()

        End Select

    End Sub

End Class
End Namespace
