' Part of the sales form that handles option flags, keyboard navigation between fields, product
' and sale searches, price suggestion, discount recalculation, stock checks and printing of the
' delivery note. TextBox11 and TextBox13 hold 0/1 flags, and each is kept in step with a pair of
' radio buttons through handlers that run in both directions. CargarVentasConfig fills the shared
' settings (PorcientoDescuento, StockNegativo and others) that the discount and stock handlers
' compare against later. The shared reader dr is reused by several methods, one after another, and
' each one closes it. A sale chosen in BuscarXNumero or BuscarXNumero2 is written to TextBox1, and
' Impfactura reads TextBox1 when it builds the report data.
Namespace stock
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ' Val returns 0 for text that is not numeric, so the box is checked only when the trimmed
        ' text reads as 1 (for example "1" or "1.0").
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

    End Sub
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim UnaL As Short

        ' Asc gives the character code of the key. Enter arrives as code 13, which equals
        ' Keys.Enter, so it moves focus to TextBox7.
        UnaL = Asc(e.KeyChar)
        If UnaL = System.Windows.Forms.Keys.Enter Then
            TextBox7.Focus()
        End If
        ' A null character (code 0) is marked handled, so it never reaches the text box.
        If UnaL = 0 Then e.Handled = True

    End Sub
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        ' Up and Down move focus between neighbouring fields: TextBox6 is above this field and
        ' TextBox7 is below it.
        Select Case (e.KeyCode)

            Case System.Windows.Forms.Keys.Up
                TextBox6.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox7.Focus()
        End Select

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' The flag can change only while saving is enabled and the detail grid is still empty.
        ' When rows already exist in save mode, the user gets a warning and TextBox11 keeps its
        ' old value.
        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                ' Writing TextBox11 raises TextBox11_TextChanged, which sets both radio buttons
                ' again. Setting Checked to the value it already has raises no event, so the
                ' handlers do not loop.
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If

            End If

        End If

    End Sub
    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        ' This mirrors RadioButton3 with the values reversed: RadioButton4 checked means TextBox11
        ' = 0.
        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If

            End If
        End If

    End Sub
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Unlike the TextBox11 pair, this pair does not check whether detail rows exist. It only
        ' needs saving to be enabled.
        If cmdGrabar.Enabled Then
            If RadioButton1.Checked = False Then
                ' RadioButton2 checked stands for TextBox13 = 1, and RadioButton1 checked stands
                ' for 0.
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = 0
            Else
                TextBox13.Text = 1
            End If
        End If
    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        ' This maps the flag back onto the radio pair: 1 checks RadioButton3, and any other value,
        ' including empty text, checks RadioButton4.
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If

    End Sub
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' 1 checks RadioButton2, and anything else checks RadioButton1. This is the reverse of
        ' RadioButton1/2_CheckedChanged.
        If Val(TextBox13.Text.Trim) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    Private Sub GroupBox7_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox7.Enter

    End Sub
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim UnaL As Short

        ' Enter on this group box moves focus to TxtMoneda14. A null character is swallowed, as it
        ' is for TxtMoneda17.
        UnaL = Asc(e.KeyChar)
        If UnaL = System.Windows.Forms.Keys.Enter Then
            TxtMoneda14.Focus()
        End If
        If UnaL = 0 Then e.Handled = True

    End Sub
    Public Sub CargarVentasConfig()
        Try
            ' The configuration is read for company EmpCodigo. If several rows come back, the
            ' values of the last row stay in the fields.
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try

                While dr.Read
                    ' The values go into shared fields. TxtMoneda17_Validated later reads
                    ' PorcientoDescuento, and TxtMoneda3_Validated reads StockNegativo.
                    VencimientoFactura = dr("VencimientoFactura")

                    PorcientoDescuento = dr("PorcientoDescuento")

                    ControlLimite = dr("ControlLimite")

                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")
                End While
            Catch ex As Exception

            Finally
                ' The reader is closed even when reading a column throws. Errors at either level
                ' are swallowed, so any field not yet assigned keeps its earlier value.
                dr.Close()
            End Try
        Catch ex As Exception

        End Try
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case (e.KeyCode)

            Case System.Windows.Forms.Keys.Up
                TxtMoneda4.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda6.Focus()
        End Select

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case (e.KeyCode)

            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox6.Focus()
        End Select

    End Sub
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        ' Both arrow keys jump to TextBox22, and TextBox22 sends both back here, so the two fields
        ' make a closed pair.
        Select Case (e.KeyCode)

            Case System.Windows.Forms.Keys.Up
                TextBox22.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox22.Focus()
        End Select

    End Sub
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case (e.KeyCode)

            Case System.Windows.Forms.Keys.Up
                NumericUpDown1.Focus()
            Case System.Windows.Forms.Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub


    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' An empty quantity is turned into 0 before it is converted to Decimal below, because the
        ' conversion would fail on empty text.
        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If
        ' Looks up the stock of the product in TextBox9.Tag at the branch in TextBox17.Tag.
        dr = sentVentas.Producto_Sucursal(TextBox9.Tag, TextBox17.Tag)
        Dim CantDetalle As Decimal
        Dim CantMoneda As Decimal
        CantMoneda = TxtMoneda3.Text
        If dr.HasRows Then

            While dr.Read
                CantDetalle = dr("cantidad")

                ' When StockNegativo is 0, selling without stock is not allowed. Zero stock clears
                ' the detail entry and sends focus back to the product field.
                If CantDetalle = 0 And StockNegativo = 0 Then
                    men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                    limpiarDetalle()
                    TextBox9.Focus()
                    MsgBox(men, MsgBoxStyle.Critical, "Transferencia")
                Else
                    ' A quantity larger than the stock gets only a warning and focus on the
                    ' product, and the entry is not cleared. For example, stock 4 and quantity 6
                    ' give this message.
                    If CantMoneda > CantDetalle And StockNegativo = 0 Then
                        men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                        TextBox9.Focus()
                        MsgBox(men, MsgBoxStyle.Critical, "Transferencia")
                    End If
                End If


            End While
        Else
            ' No stock row at all counts as no existence, but the entry is not cleared in this
            ' case.
            If StockNegativo = 0 Then
                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                TextBox9.Focus()
                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
            End If
        End If

        dr.Close()
    End Sub
    Private Sub ImprimirComprobante()
        Dim facturar As frmMensaje
        facturar = New frmMensaje()
        ' frmMensaje is used as a yes/no prompt. Printing goes ahead only when the dialog returns
        ' Yes.
        facturar.lblMensaje.Text = "Desea imprimir este Comprobante"

        facturar.ShowDialog()
        If (facturar.DialogResult = DialogResult.Yes) Then

            Try
                ' Finds the printer set up for this document (TextBox3.Tag), this machine
                ' (IpMaquinaImp), the company and the branch. If several rows come back, the last
                ' row's printer wins.
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquinaImp, EmpCodigo, SucCodigo)
                Try

                    While dr.Read
                        nomImpresora = dr("impresora")

                    End While
                Catch ex As Exception

                Finally
                    dr.Close()
                End Try
            Catch ex As Exception

            End Try

            ' nomImpresora is a shared field and is not reset first. If the lookup returns no rows
            ' or fails, any printer name left from an earlier call is used.
            If (nomImpresora = "") Then
                Mensaje("No ha seleccionado una impresora")
                Exit Sub
            Else

            End If
            ' The delivery note report is printed for the sale that TextBox1 holds.
            PrintReport(nomImpresora)

        End If
        facturar.Dispose()

    End Sub
    Private Sub PrintReport(ByVal printerName As String)
        Dim reporte As impNotaRemision
        Dim pagea4 As CrystalDecisions.Shared.PageMargins
        reporte = New impNotaRemision
        ' All four margins are set to zero and applied before the data source and the printer are
        ' set.
        pagea4 = reporte.PrintOptions.PageMargins
        pagea4.bottomMargin = 0
        pagea4.leftMargin = 0
        pagea4.rightMargin = 0
        pagea4.topMargin = 0
        reporte.PrintOptions.ApplyPageMargins(pagea4)
        reporte.SetDataSource(Impfactura())
        reporte.PrintOptions.PrinterName = printerName
        ' The arguments ask for one copy, not collated, and start and end pages of 0, which
        ' Crystal Reports treats as all pages.
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()

    End Sub
    Private Sub PrintReport2(ByVal printerName As String)
        Dim reporte As impNotaDebito3
        Dim pagea4 As CrystalDecisions.Shared.PageMargins
        reporte = New impNotaDebito3
        pagea4 = reporte.PrintOptions.PageMargins
        ' This matches PrintReport, but it uses the impNotaDebito3 layout with 350-twip margins
        ' (about a quarter inch) on every side.
        pagea4.bottomMargin = 350
        pagea4.leftMargin = 350
        pagea4.rightMargin = 350
        pagea4.topMargin = 350
        reporte.PrintOptions.ApplyPageMargins(pagea4)
        reporte.SetDataSource(Impfactura())
        reporte.PrintOptions.PrinterName = printerName
        reporte.PrintToPrinter(1, False, 0, 0)

    End Sub
    Function Impfactura() As DataSet
        Dim rutainforme As String
        Dim Sistema As New Funcion.Sistema
        Dim sentInforme As New SentInformes.Informes
        Dim objInforme As New VerInformes
        ' ruta del archivo .xsd
        rutainforme = Sistema.AppPath(False)
        Dim subruta As String
        Try
            ' A path shorter than three characters makes Substring throw. The Try has only an
            ' empty Finally, so the exception still reaches the caller.
            subruta = rutainforme.Substring(rutainforme.Length - 3, 3)
            If subruta = "bin" Then

                rutainforme = rutainforme.Substring(0, rutainforme.Length - 4)
            End If
        Finally
        End Try
        rutainforme = rutainforme & "\DsBalance.xsd"
        ' The data set is built for the sale code in TextBox1, and amounts are rounded to
        ' CANDECIMALESIMPORTE decimals.
        Impfactura = sentInforme.ImpNotaRemision(rutainforme, EmpCodigo, EmpDescripcion, SucCodigo, TextBox1.Text, CANDECIMALESIMPORTE)
        Return Impfactura
    End Function


    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        Dim j As Integer
        Dim PorDesc As Decimal
        Dim Descuento As Decimal
        Dim Newprecioventa As Decimal
        Dim PrecioBruto As Decimal
        Dim Cantidad As Decimal
        Dim iva As Decimal

        If Me.cmdGrabar.Enabled = True Then
            ' The discount is recalculated only while a new sale is being saved ("&Grabar"). It
            ' does not run while a sale is being modified ("&GrabarMod.").
            If cmdGrabar.Text = "&Grabar" Then

                If TxtMoneda17.Text.Length = 0 Then
                    TxtMoneda17.Text = 0
                End If

                PorDesc = TxtMoneda17.Text

                ' A discount above the configured limit only warns and returns focus here. The
                ' loop below still applies it to every row.
                If PorDesc > PorcientoDescuento Then
                    ' The shared limit itself is rounded to 2 decimals, so every later comparison
                    ' uses the rounded value.
                    PorcientoDescuento = Math.Round(PorcientoDescuento, 2)
                    Mensaje("UD. necesita autorización para realizar un Descuento mayor a  " & PorcientoDescuento & " % !!...")
                    TxtMoneda17.Focus()
                End If

                If detVentas.Rows.Count > 0 Then
                    For j = 0 To detVentas.Rows.Count - 1
                        Cantidad = detVentas.Rows(j).Item("cantidad")
                        PrecioBruto = detVentas.Rows(j).Item("precioventabruto")
                        ' Despite its name, Newprecioventa is the discount per unit. For example,
                        ' a gross price of 10000 at 5% gives 500, and a quantity of 3 gives
                        ' Descuento 1500.
                        Newprecioventa = (PrecioBruto * PorDesc) / 100

                        Newprecioventa = Math.Round(Newprecioventa, candecimales)
                        Descuento = (Cantidad * PrecioBruto * PorDesc) / 100
                        Descuento = Math.Round(Descuento, candecimales)

                        detVentas.Rows(j).Item("PorDesc") = PorDesc
                        detVentas.Rows(j).Item("Descuento") = Descuento
                        ' The net unit price is gross minus the unit discount, so 10000 - 500 =
                        ' 9500.
                        detVentas.Rows(j).Item("precioventaneto") = detVentas.Rows(j).Item("precioventabruto") - Newprecioventa
                        If detVentas.Rows(j).Item("poriva") > 0 Then
                            ' When flag TextBox11 is 1, the net price includes VAT and is divided
                            ' by (100 + rate)/100. For example, 11000 at 10% becomes 10000, and
                            ' quantity 2 then gives iva 2000.
                            If TextBox11.Text = 1 Then
                                Dim Resultado As Decimal
                                Resultado = Math.Round(detVentas.Rows(j).Item("precioventaneto") / ((100 + detVentas.Rows(j).Item("poriva")) / 100), EntradaGUI(candecimales))
                                detVentas.Rows(j).Item("precioventaneto") = Resultado
                            End If
                            iva = (Cantidad * detVentas.Rows(j).Item("precioventaneto") * detVentas.Rows(j).Item("poriva")) / 100
                            If iva <= 0 Then
                                iva = iva
                            End If
                            detVentas.Rows(j).Item("iva") = iva

                        End If

                        ' MakeTotales runs inside the loop, once after each row is updated.
                        MakeTotales()

                    Next j

                End If

            End If
        End If
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()

    End Sub
    Public Sub buscar()
        ''''busca codigo al hacer buscar_producto
        Dim ds As New DataSet

        buscar_producto()

        TextBox9.DataBindings.Clear()
        ds.Dispose()
        ds.Clear()
        ' Rebinds TextBox9 to the barcode (NUMCODIGO) of the product whose code buscar_producto
        ' left in Campo_clave_tablas.
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
    End Sub
    Public Sub buscar_producto()

        Dim buscar As New BuscarProducto
        Dim Funcion As New Funcion.Funcion


        ' The key is reset first, so if the dialog is cancelled the key stays 0.
        Campo_clave_tablas = 0

        CodigoBus = "P.CODPRODUCTO"
        ' The product label joins the trimmed product, colour and size descriptions with " / ".
        ' Only active products are listed.
        DescripcionBus = "RTRIM(P.DESPRODUCTO)+' / '+RTRIM(C.DESCOLOR)+' / '+RTRIM(T.DESTALLE)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P, COLOR C, TALLE T"
        ' The filter ends at "P.CODEMPRESA = " with no value after it, so it is not complete SQL
        ' by itself.
        buscar.sentencia_where = "P.NUMCOLOR = C.NUMCOLOR AND " _
               & "P.NUMTALLE = T.NUMTALLE AND " _
               & "P.PRODUCTOACTIVO = 1 AND " _
               & "P.CODEMPRESA = C.CODEMPRESA AND " _
               & "P.CODEMPRESA = T.CODEMPRESA AND " _
               & "P.CODEMPRESA = "
        buscar.Text = "PRODUCTOS"


        buscar.ShowDialog()

        If buscar.DialogResult = DialogResult.OK Then
            Dim datos As parametros

            datos = buscar.ResultadoBusqueda
            Campo_clave_tablas = datos.CodBuscar
        End If
        buscar.Dispose()

    End Sub
    Public Sub BuscarXNumero()
        ' Lists sales with TIPOPRECIO = 1, showing the date as dd/mm/yyyy, the number, the client
        ' code and name, and the total (gravada + IVA - discount).
        Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES CLI ON V.CODCLIENTE = CLI.CODCLIENTE", _
                             "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", _
                             "V.CODVENTA", _
                             "RTRIM(V.NUMVENTA)", _
                             "Buscar Ventas", _
                             " V.TIPOPRECIO=1 AND V.CODEMPRESA = ", _
                             "", _
                             "", _
                             "CLI.NUMCLIENTE", _
                             "Codigo Cliente", _
                             "RTRIM(RTRIM(CLI.NOMBRE)+' '+RTRIM(CLI.APELLIDO))", _
                             "Cliente", _
                             "V.TOTALGRAVADA+V.TOTALIVA-V.TOTALDESCUENTO", _
                             "Importe", _
                             "", _
                             "")

        ' A key of 0 means no sale was chosen, and the form is left as it is.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            ' CargarDatos is set before CargarDetalle runs, then the client balance is refreshed.
            CargarDatos = True
            CargarDetalle()
            saldocliente()

        End If
    End Sub
    Public Sub BuscarXNumero2()

        Dim buscar As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion


        Campo_clave_tablas = 0
        CodigoBus = "CODVENTA"
        DescripcionBus = "(RTRIM(CL.APELLIDO) + ' / Nro. ' + RTRIM(NUMVENTA) + ' / Imp. ' + STR(V.TOTALGRAVADA+V.TOTALIVA-V.TOTALDESCUENTO))"
        NumCodigoBus = "CONVERT(VARCHAR(10), FECHAVENTA, 103)"
        NombretablaBus = "VENTAS V, CLIENTES CL "
        ' Unlike BuscarXNumero, this search lists sales of any price type. It leaves out only
        ' sales in state 5.
        buscar.sentencia_where = "V.ESTADO <> 5  AND CL.CODCLIENTE=V.CODCLIENTE AND V.CODEMPRESA = "
        buscar.Text = "Ventas"
        buscar.ordenCodigo.Text = "Fecha"
        buscar.ShowDialog()
        If buscar.DialogResult = DialogResult.OK Then
            Dim datos As parametros

            datos = buscar.ResultadoBusqueda
            ' The chosen sale is loaded only when the dialog returns OK, and in the same order as
            ' BuscarXNumero.
            TextBox1.Text = datos.CodBuscar
            AsignarDataBindsBuscar(datos.CodBuscar)
            CargarDatos = True

            CargarDetalle()
            saldocliente()

        End If
        buscar.Dispose()

    End Sub
    Public Sub SugerirPrecio(ByVal codigo As Long)
        Dim i As Integer
        Dim codcliente As Long
        Dim banPrecio As Integer
        Dim pv As Decimal
        Dim moneda1 As String
        Dim existeOferta As Long
        Dim dsPrecio As DataSet
        moneda1 = "OFE"
        ' A product marked as on offer is priced with the client type whose NUMTIPOCLIENTE is
        ' "OFE". Otherwise the client's own type (from TextBox2.Tag) is used.
        existeOferta = sentFuncion.Validar_Tabla("OFERTA", "PRODUCTOS", "CODPRODUCTO", codigo, EmpCodigo)
        If existeOferta = 1 Then
            codcliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", moneda1, EmpCodigo)
        Else
            codcliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        End If
        dsPrecio = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo, codcliente)
        ' Keeps the price rows in the shared table detPrecio.
        detPrecio = dsPrecio.Tables("Table")

        ' Price passes run from most to least specific: client type + currency + priority, then
        ' client type + currency, then the two reference currencies, then any currency. The first
        ' row that matches is the price: banPrecio = 5 makes this the last pass and Exit For leaves
        ' the rows. If no row matches, pv stays 0.
        banPrecio = 1
        Do While banPrecio <= 5
            For i = 0 To detPrecio.Rows.Count - 1
                Select Case banPrecio
                    Case 1
                        ' Pass 1 also needs the priority in TextBox14.Tag. Pass 2 drops the
                        ' priority condition and matches only the sale currency in TextBox6.Tag.
                        If detPrecio.Rows(i)("codtipocliente") = codcliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            pv = detPrecio.Rows(i)("precioventa")
                            banPrecio = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("codtipocliente") = codcliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            pv = detPrecio.Rows(i)("precioventa")
                            banPrecio = 5
                            Exit For
                        End If
                    Case 3
                        ' A price in TextBox15's currency is divided by the sale rate. For
                        ' example, 73000 at a rate of 7300 gives 10. A rate of 0 makes the Decimal
                        ' division throw.
                        If detPrecio.Rows(i)("codtipocliente") = codcliente And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            Dim precio_venta_Precio As Decimal

                            Dim CambioVtaRef As Decimal


                            precio_venta_Precio = detPrecio.Rows(i)("precioventa")
                            CambioVtaRef = TxtMoneda1.Text
                            pv = 0
                            pv = precio_venta_Precio / CambioVtaRef
                            banPrecio = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)("codtipocliente") = codcliente And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            Dim precio_venta_Precio As Decimal
                            Dim CambioVtaRef As Decimal
                            precio_venta_Precio = detPrecio.Rows(i)("precioventa")
                            CambioVtaRef = TxtMoneda2.Text
                            pv = 0
                            ' TxtMoneda2 is MONEDA2's rate in MONEDA1 and TxtMoneda1 the sale's: 0,85 dollars at 7.300 are 6.205 guaraníes.
                            pv = precio_venta_Precio * CambioVtaRef / CDec(TxtMoneda1.Text)
                            banPrecio = 5
                            Exit For
                        End If
                    Case 5
                        ' Any currency is accepted in this pass. Its selling rate is loaded into
                        ' TxtMoneda24 first, then the price is converted through it: 10 at a rate
                        ' of 7300 with a sale rate of 1 gives 73000.
                        If detPrecio.Rows(i)("codtipocliente") = codcliente Then
                            Dim precio_venta_Precio As Decimal
                            Dim planCtaCodigoDet As Long
                            Dim CambioVtaRef As Decimal
                            Dim cotizacionVtaDownload As Decimal
                            precio_venta_Precio = detPrecio.Rows(i)("precioventa")
                            planCtaCodigoDet = detPrecio.Rows(i)("codmoneda")

                            CambioVtaRef = TxtMoneda1.Text
                            pv = 0
                            CotizacionMonedaPrecio(planCtaCodigoDet)
                            cotizacionVtaDownload = TxtMoneda24.Text
                            pv = precio_venta_Precio * cotizacionVtaDownload
                            pv = pv / CambioVtaRef
                            banPrecio = 5
                            Exit For
                        End If
                End Select
            Next
            banPrecio = banPrecio + 1
        Loop
        ' pv is rounded to candecimales, and the suggested price is shown in TxtMoneda4.
        pv = Math.Round(pv, candecimales)
        TxtMoneda4.Text = pv
    End Sub
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)

        Dim dsCotizacion2 As New DataSet
        ' Reads the rates of the currency on the date in TextBox5.
        dsCotizacion2 = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        ' Adding the binding copies Cotizacion1Venta into the text box. Clearing the binding
        ' afterwards leaves that value as plain text, which SugerirPrecio then reads.
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsCotizacion2, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    Private Sub saldoclienteSoloFacturayPagare()
        ' totalsaldo is a shared field and is reset here before the two sums.
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)
        While dr.Read
            ' Each invoice balance is converted by its own rate before it is added. For example,
            ' 100 at 7300 plus 500000 at 1 gives 1230000.
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()
        ' Promissory note balances are added to the same total, after the invoice reader has been
        ' closed and before dr is reused.
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)

        While dr.Read
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While

        dr.Close()
        ' Removes any binding so the computed total stays in TxtMoneda25.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = CDec(totalsaldo)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub
End Class
End Namespace
