' Loads a saved budget's detail lines into the sale form's detail grid and handles entry and
' validation of the header fields for budget voucher, delivery address, sale condition and payment
' condition. CargarDetalleVentaDT feeds each stored row through the same product entry controls a
' user would type into, then MakeDataSetVistaSet appends the line to detVentas and LimpiarDetalle
' clears the controls for the next row. MakeTableVenta and MakeDataSetVenta build and fill
' detVentas from drVentas, using txtPrecio as a formatting buffer. In the key handlers, Enter and
' the arrow keys move focus between fields, and '*' opens Buscar_Tabla_Ultimo, whose choice comes
' back in the Campo_*_tablas fields. Option Compare Text makes every string comparison here
' case-insensitive, including the modality and RUC checks.
Option Compare Text

Imports Funcion
Imports TxtMoneda
Imports System.ComponentModel
Imports SentVentas
Imports SentDetallePc
Imports System.Data.SqlClient
Imports BD

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the detail grid from the budget identified by existeCompro for the current company
    ''' and branch. Each row's values go through TextoSQL on the entry controls, so they are
    ''' formatted the same way as typed input. textomsj collects the codes of products whose current
    ''' price rose above the saved list price, and that text stays in the field after the method
    ''' returns.
    ''' </summary>
    Public Sub CargarDetalleVentaDT()
        LimpiarDetalle()
        ' If the query returns no rows, the loop does nothing and the Finally block clears the
        ' grid.
        Dim drPresupuesto As DataTable = sentVentas.drDetallePresupuestoAnticipo(existeCompro, Principal.EmpCodigo, Principal.SucCodigo)
        Dim canProducto As Decimal
        Dim cantidad As Decimal
        Dim precio As Decimal
        Dim CodProducto As Long
        Dim PorIva As Long
        Dim codMonedaPrecio As Long

        MakeTable()

        Try
            ' Reset so the message lists only products from this load.
            textomsj = ""
            For Each row As DataRow In drPresupuesto.Rows

                TxtProducto.Text = row("CODIGOBARRA")
                TxtProductoDescripcion.Text = row("DESPRODUCTO")

                ' A sale with an advance loads every line with quantity zero, so both its exempt
                ' and taxed amounts become zero; otherwise the saved sold quantity is used.
                If VentaConAnticipo = 1 Then
                    TxtCantidad.TextoSQL("0")
                    cantidad = CDec(TxtCantidad.Text)
                Else
                    TxtCantidad.TextoSQL(row("CANTIDADVENTA"))
                    cantidad = CDec(TxtCantidad.Text)
                End If

                TxtProductoPrecio.TextoSQL(row("PRECIOVENTABRUTO"))
                precio = TxtProductoPrecio.Text

                ' The line total goes to the taxed box when the product carries VAT and to the
                ' exempt box otherwise; the other box is set to 0. Example: precio 1500, cantidad
                ' 2, iva 10 gives 3000 taxed and 0 exempt.
                If row("iva") > 0 Then
                    TxtDetalleExenta.Text = 0
                    TxtDetalleGravada.TextoSQL(CStr(precio * cantidad))
                Else
                    TxtDetalleExenta.TextoSQL(CStr(precio * cantidad))
                    TxtDetalleGravada.Text = 0
                End If

                Me.precioventalista = row("precioventalista")

                ' tipoprecio 1 selects the wholesale price and its currency, and any other value
                ' selects retail; the price is rounded to 5 decimals before any comparison.
                If tipoprecio = 1 Then
                    canProducto = Math.Round(row("preciomayorista"), 5)
                    codMonedaPrecio = row("monedapreciomayorista")
                Else
                    canProducto = Math.Round(row("preciominorista"), 5)
                    codMonedaPrecio = row("monedapreciominorista")
                End If

                ' Only a price held in a currency other than the sale's main currency is
                ' converted, and VAT is then added on the rounded net. Example: converted net 100,
                ' iva 10, canDecimales 2 gives 100 + 10 = 110. A price already in the main
                ' currency is compared as stored, with no VAT added.
                If codMonedaPrecio <> TxtMonedaPrincipal.Tag Then
                    canProducto = sentfuncion.calcular_precio(Str(canProducto), codMonedaPrecio, CLng(TxtMonedaPrincipal.Tag), Principal.EmpCodigo)
                    Dim varPrecioNeto As Decimal = canProducto
                    Dim varIva As Decimal = Math.Round(canProducto, canDecimales) * row("iva") / 100
                    canProducto = Math.Round(varPrecioNeto, canDecimales) + Math.Round(varIva, canDecimales)
                End If

                'Si la venta no tiene anticipo chequea que el precio actual del Producto no sea distinto
                If VentaConAnticipo <> 1 Then
                    ' Only a price rise counts: the line is flagged when the current price exceeds
                    ' the saved list price by more than 0.01. Example: saved 10.00 and current
                    ' 10.02 is flagged; current 10.005 or any lower price is not.
                    If Me.precioventalista < canProducto Then
                        If Math.Abs(Me.precioventalista - canProducto) > 0.01 Then
                            ' The first flagged product adds the heading, and later ones are
                            ' appended after a space.
                            If textomsj.Trim.Length = 0 Then
                                textomsj = "No puede facturar porque el precio de este(os) producto(s) ha cambiado: "
                            End If
                            textomsj = textomsj & " " & Me.TxtProducto.Text.Trim
                        End If
                    End If
                End If

                ' The product's currency code is kept in this Tag and compared below with the main
                ' currency to decide whether the average cost is converted.
                Me.TxtProductoDescripcion.Tag = row("codmoneda")
                CodProducto = row("codproducto")
                ' The VAT code comes from PRODUCTOS and its coefficient from IVA; the period is
                ' then replaced by a comma so the coefficient is written with a comma as decimal
                ' separator.
                PorIva = sentfuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Principal.EmpCodigo, True)
                Me.TxtMoneda20.Text = sentfuncion.Descripcion_Tabla("COHEFICIENTE", "IVA", "CODIVA", PorIva, Principal.EmpCodigo, True)
                Me.TxtMoneda20.Text = Me.TxtMoneda20.Text.Replace(".", ",")

                ' Last cost, VAT rate, discount and average cost are copied into these controls
                ' before the line is appended.
                Me.TxtMoneda18.Text = row("costoultimo")
                Me.TxtMoneda19.Text = row("IVA")
                Me.TxtMoneda21.Text = row("DESC")
                Me.TxtMoneda30.Text = row("COSTOPP")

                ' The cost conversion below reads TxtMoneda15 and TxtCotizacion1 after these two
                ' calls, so they must stay ahead of it.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                Me.costopro = Me.TxtMoneda30.Text

                ' An average cost in a foreign currency is multiplied by TxtMoneda15, divided by
                ' TxtCotizacion1 and adjusted to canDecimales. Example: cost 10, TxtMoneda15 7000,
                ' TxtCotizacion1 1 gives 70000.
                If Me.TxtProductoDescripcion.Tag <> TxtMonedaPrincipal.Tag Then
                    Me.costopro = sentfuncion.Ajuste(Me.costopro * Me.TxtMoneda15.Text / Me.TxtCotizacion1.Text, Me.canDecimales)
                End If

                ' The converted cost is written back and re-run through TextoSQL, so the appended
                ' line carries it in the control's format.
                Me.TxtMoneda30.Text = Me.costopro
                Me.TxtMoneda30.TextoSQL(Me.TxtMoneda30.Text)

                ' Appends the current control values as a new detVentas line; LimpiarDetalle then
                ' empties the controls so no value leaks into the next row.
                MakeDataSetVistaSet()

                LimpiarDetalle()


            Next
        Finally
            ' Runs even when a row throws part way through (for example a null column reaching
            ' CDec), so the grid shows the lines appended before the failure; with no Catch, the
            ' exception still propagates.
            MakeDataStyleConColor()

            ' A non-empty table is bound and the current cell moved to the last line. Example: 3
            ' lines select cell (2, 0). An empty table clears the styles and data source so no
            ' stale lines remain.
            If detVentas.Rows.Count <> 0 Then
                DgDetalle.DataSource = detVentas
                Dim pos As Integer = detVentas.Rows.Count - 1
                Dim aCelda As New DataGridCell(pos, 0)
                DgDetalle.CurrentCell = aCelda
            Else
                DgDetalle.TableStyles.Clear()
                DgDetalle.DataSource = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Creates a fresh detVentas, replacing any earlier instance. Product and currency codes are
    ''' Long; every amount is a String that already holds text formatted by TextoSQL. Columns are
    ''' added in a different order from their declarations: the sale prices come before the costs.
    ''' </summary>
    Private Sub MakeTableVenta()
        ' Set DataTable detVentas
        detVentas = New DataTable("detVentas")
        Dim dtca As New DataColumn("CodProducto", GetType(Long))
        Dim dtcb As New DataColumn("CodMoneda", GetType(Long))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Ultimo_Costo As New DataColumn("UltimoCosto", GetType(String))
        Dim Costo_Promedio As New DataColumn("Costopromedio", GetType(String))
        Dim Precioventa_Bruto As New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventa_Neto As New DataColumn("Precioventaneto", GetType(String))
        Dim Precio_Venta_Lista As New DataColumn("Precioventalista", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Porcencomi As New DataColumn("Porcencomi", GetType(String))

        detVentas.Columns.Add(dtca)
        detVentas.Columns.Add(dtcb)
        detVentas.Columns.Add(Cantidad)
        detVentas.Columns.Add(Precioventa_Bruto)
        detVentas.Columns.Add(Precioventa_Neto)
        detVentas.Columns.Add(Precio_Venta_Lista)
        detVentas.Columns.Add(Costo_Promedio)
        detVentas.Columns.Add(Ultimo_Costo)
        detVentas.Columns.Add(PorIva)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(Porcencomi)

    End Sub

    Private Sub MakeDataSetVenta()

        Dim intRows As Integer
        Dim drDetallePc As DataRow

        ' intRows is taken before the add, so intRows - 1 is the index of the new row. Example: 4
        ' existing rows give intRows 5, and the new row is index 4.
        intRows = detVentas.Rows.Count() + 1
        drDetallePc = detVentas.NewRow()
        detVentas.Rows.Add(drDetallePc)
        detVentas.Rows(intRows - 1).Item("CodProducto") = drVentas("codproducto")

        txtPrecio.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        txtPrecio.Text = drVentas("cantidadventa")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(intRows - 1).Item("Cantidad") = txtPrecio.Text

        txtPrecio.Text = drVentas("Iva")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(intRows - 1).Item("PorIva") = txtPrecio.Text

        txtPrecio.Text = drVentas("Desc")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(intRows - 1).Item("PorDesc") = txtPrecio.Text

        txtPrecio.Text = drVentas("Porcencomi")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(intRows - 1).Item("Porcencomi") = txtPrecio.Text


        detVentas.Rows(intRows - 1).Item("CodMoneda") = drVentas("CodMoneda")

        ' From here on, prices and cost use CANDECIMALESIMPORTE when the line's currency has
        ' DECIMALES = 1, and 0 decimals otherwise. Example: a currency with DECIMALES 0 stores its
        ' prices as whole numbers.
        If sentfuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", drVentas("CODMONEDA"), Principal.EmpCodigo, True) = 1 Then
            txtPrecio.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            txtPrecio.TxtMonedaDecimales = 0
        End If

        txtPrecio.Text = drVentas("precioventabruto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(intRows - 1).Item("precioventabruto") = txtPrecio.Text

        txtPrecio.Text = drVentas("precioventaneto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(intRows - 1).Item("precioventaneto") = txtPrecio.Text

        txtPrecio.Text = drVentas("precioventalista")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(intRows - 1).Item("precioventalista") = txtPrecio.Text


        txtPrecio.Text = drVentas("costoultimo")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(intRows - 1).Item("UltimoCosto") = txtPrecio.Text


    End Sub


    ''' <summary>
    ''' Uppercases the voucher number and resolves it to a voucher-type code. Tag is set to 0 first,
    ''' so a failed lookup leaves 0; the user then gets a message and focus returns to the field.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPresupuestoCompro.Validated
        TxtPresupuestoCompro.Text = TxtPresupuestoCompro.Text.ToUpper()

        TxtPresupuestoCompro.Tag = 0
        TxtPresupuestoCompro.Tag = sentfuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TxtPresupuestoCompro.Text, Principal.EmpCodigo, True)
        If TxtPresupuestoCompro.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TxtPresupuestoCompro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up arrow goes back to the sale date, and Down arrow goes on to the budget number.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPresupuestoCompro.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtFechaVenta.Focus()
            Case Keys.Down
                TxtPresupuesto.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to the budget number. '*' opens the voucher-type lookup; a non-zero
    ''' Campo_clave_tablas means a row was picked, and it fills Tag and Text. Setting KeyAscii to 0
    ''' marks the asterisk as handled so it never reaches the text.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPresupuestoCompro.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtPresupuesto.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", _
                                                        "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TxtPresupuestoCompro.Tag = Campo_clave_tablas
                TxtPresupuestoCompro.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub



    ''' <summary>
    ''' Enter moves on to the sale condition.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDirEnvio.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtCondicionVenta.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up arrow returns to the discount, and Down arrow goes to the sale condition.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDirEnvio.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtDescuento.Focus()
            Case Keys.Down
                TxtCondicionVenta.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Enter jumps to product entry. '*' opens the payment-form lookup only while the field is
    ''' editable, passing a filter fragment on CAJA and company; the keystroke is consumed either
    ''' way.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCondicionPago.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtProducto.Focus()

        End If

        If KeyAscii = 42 And TxtCondicionPago.ReadOnly = False Then
            Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Forma Cobro", _
                                                            "CAJA = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TxtCondicionPago.Tag = Campo_clave_tablas
                TxtCondicionPago.Text = Campo_numero_tablas
                LblCondicionPago.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCondicionPago.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtCondicionVenta.Focus()
            Case Keys.Down
                TxtProducto.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Checks the sale condition only while CmdGrabar is enabled. The field must be non-empty and
    ''' exist in CONDICIONPAGO, and its MODALIDADPAGO must equal the form's ModalidadPago. On a
    ''' match the description is shown and the field locked, then client rules apply; each failure
    ''' shows a message and moves focus back.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCondicionVenta.Validated
        Dim ModalidadProducto As String
        Dim RucCli As String
        If CmdGrabar.Enabled = True Then

            If TxtCondicionVenta.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar la Condición de Pago")
                TxtCondicionVenta.Focus()
                Exit Sub
            End If

            TxtCondicionVenta.Text = TxtCondicionVenta.Text.ToUpper()
            Me.LblCondicionVenta.Text = ""
            TxtCondicionVenta.Tag = sentfuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TxtCondicionVenta.Text, Principal.EmpCodigo, True)
            If TxtCondicionVenta.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TxtCondicionVenta.Focus()
            Else
                ' The modality is read by the code just stored in Tag, and the description below
                ' is read by the typed number.
                ModalidadProducto = sentfuncion.Descripcion_Tabla("MODALIDADPAGO", "CONDICIONPAGO", "CODCONDICION", CStr(TxtCondicionVenta.Tag), Principal.EmpCodigo, True)
                If ModalidadPago <> ModalidadProducto Then
                    Mensaje("Modalidad de pago no corresponde al comprobante")
                    TxtCondicionVenta.Focus()

                Else
                    Me.LblCondicionVenta.Text = sentfuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TxtCondicionVenta.Text, Principal.EmpCodigo, True)
                    TxtCondicionVenta.ReadOnly = True
                    If TxtCliente.Text.Trim.Length <> 0 Then
                        ' For modality "1" (the case the message calls credit), a client with this
                        ' exact RUC is refused: the condition is cleared, unlocked and focus goes
                        ' to the client.
                        If ModalidadProducto = "1" Then
                            RucCli = sentfuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), Principal.EmpCodigo, True)
                            If RucCli = "44444401-7" Then
                                Mensaje("No se puede facturar a crédito a este cliente")
                                TxtCondicionVenta.Text = ""
                                TxtCondicionVenta.Tag = 0
                                TxtCondicionVenta.ReadOnly = False
                                TxtCliente.Focus()
                            Else
                            End If
                        Else
                        End If
                    Else
                        ' With no client entered, the condition is cleared and unlocked, so it
                        ' must be chosen again after a client is set.
                        TxtCondicionVenta.Text = ""
                        TxtCondicionVenta.Tag = 0
                        TxtCliente.Focus()
                        TxtCondicionVenta.ReadOnly = False
                        Mensaje("Debe ingresar un cliente")
                    End If
                End If
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the payment condition. '*' opens the condition lookup, which also shows
    ''' PORCENTAJE, only while the field is editable, so once validation locks it the lookup is
    ''' unavailable.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCondicionVenta.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        If KeyAscii = 13 Then

            TxtCondicionPago.Focus()

        End If
        If KeyAscii = 42 And TxtCondicionVenta.ReadOnly = False Then
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", _
                                                "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TxtCondicionVenta.Tag = Campo_clave_tablas
                TxtCondicionVenta.Text = Campo_numero_tablas
                LblCondicionVenta.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up arrow returns to the delivery address, and Down arrow goes to the payment condition.
    ''' </summary>
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCondicionVenta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtDirEnvio.Focus()
            Case Keys.Down
                TxtCondicionPago.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Up arrow returns to the voucher type, and Down arrow goes to the client.
    ''' </summary>
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPresupuesto.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtPresupuestoCompro.Focus()
            Case Keys.Down
                TxtCliente.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter goes to the seller field, while Down arrow goes to the client instead.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPresupuesto.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtVendedor.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


End Class

End Namespace
