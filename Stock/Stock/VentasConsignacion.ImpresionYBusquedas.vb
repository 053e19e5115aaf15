' Handles keyboard navigation between fields, the stock check on an entered quantity, the
' percentage discount on the detail rows, price suggestion by customer type and currency, customer
' balance totals, lookup dialogs for products, branches and existing sales, and printing of the
' voucher through a Crystal Reports document. The methods share form state: the reader field dr,
' Campo_clave_tablas (reset before a lookup and read after it), the detVentas and detPrecio
' tables, and control Tag values that hold resolved codes. Printing runs from ImprimirComprobante,
' which gets the printer name from sentdetpc.Ultimo, to PrintReport, whose data comes from
' Impfactura keyed by TextBox1.Text. Window state and two colours are read from an XML file beside
' the assembly and written back when the form closes.
Imports MetroFramework
Imports Funcion
Imports vb = Microsoft.VisualBasic
Imports System.IO
Imports System.Xml
Imports BD
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine

Namespace stock
Partial Public Class VentasConsignacion

    ''' <summary>
    ''' Up and Down move focus to the neighbouring fields. The handlers below follow the same
    ''' pattern with their own neighbours.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda4.Focus()
            Case Keys.Down : TxtMoneda6.Focus()
        End Select

    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' NumericUpDown1 and TextBox22 send focus to each other on both Up and Down, so the two form a
    ''' closed two-field cycle.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(sender As Object, e As KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox22.Focus()
            Case Keys.Down : TextBox22.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : NumericUpDown1.Focus()
            Case Keys.Down : NumericUpDown1.Focus()
        End Select
    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    ''' <summary>
    ''' Runs after focus leaves the quantity field. Empty text is set to 0 first so the Decimal
    ''' conversion on the quantity line does not fail.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If

        ' The stock row is looked up by the codes held in the Tag of TextBox9 and TextBox17.
        ' TextBox17.Tag is the branch code resolved in TextBox17_Validated, so the branch must be
        ' validated before the quantity.
        dr = sentVentas.Producto_Sucursal(TextBox9.Tag, TextBox17.Tag)

        Dim existencia As Decimal
        Dim cantidad As Decimal = TxtMoneda3.Text

        If dr.HasRows Then
            While dr.Read
                existencia = dr("cantidad")

                ' StockNegativo = 0 means stock may not go negative, and any other value skips
                ' both checks. Example: existencia 5 and cantidad 8 give the second message, while
                ' existencia 0 gives the first.
                If existencia = 0 And StockNegativo = 0 Then
                    men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"

                    ' Only the zero-stock case clears the detail entry. When stock is merely too
                    ' low, the typed values stay so the user can correct the quantity.
                    limpiarDetalle()
                    TextBox9.Focus()
                    MsgBox(men, vbCritical, "Transferencia")
                ElseIf cantidad > existencia And StockNegativo = 0 Then
                    men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                    TextBox9.Focus()
                    MsgBox(men, vbCritical, "Transferencia")
                End If
            End While
        Else
            ' No row for the product in this branch is treated like zero stock, and again only
            ' when StockNegativo is 0.
            If StockNegativo = 0 Then
                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                TextBox9.Focus()
                MsgBox(men, vbCritical, "Ventas")
            End If
        End If
        ' dr is a shared field that other methods reuse, so it is closed here before the next
        ' query opens it.
        dr.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, resolves the printer for this machine, then prints through
    ''' PrintReport. A "No" answer only disposes the dialog.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim frm As New frmMensaje()
        frm.lblMensaje.Text = "Desea imprimir este Comprobante"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            'imprimir
            Try
                ' The printer comes from the rows returned for TextBox3.Tag and the machine
                ' IpMaquinaImp. With several rows the loop overwrites the name, so the last row
                ' wins.
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquinaImp, EmpCodigo, SucCodigo) 'traer impresora por defecto

                ' Read errors are swallowed. nomImpresora is not reset before the query, so when
                ' no row is read it keeps whatever value it already had.
                Try
                    Do While dr.Read

                        nomImpresora = dr.Item("impresora")

                    Loop
                Catch ex As Exception

                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
            End Try




            ' An empty printer name stops here. The dialog is disposed on this path because the
            ' Exit Sub skips the Dispose at the end.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                frm.Dispose()
                Exit Sub
            End If
            PrintReport(nomImpresora)


        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Prints one copy of impNotaRemision with zero margins, using the dataset from Impfactura.
    ''' PrintToPrinter(1, False, 0, 0) asks for one uncollated copy, and 0 for both start and end
    ''' page means all pages.
    ''' </summary>
    Private Sub PrintReport(printerName As String)
        Dim rptDocument As New impNotaRemision
        Dim myPageMargins As CrystalDecisions.Shared.PageMargins
        ' The margin values edited here only reach the report through ApplyPageMargins.
        myPageMargins = rptDocument.PrintOptions.PageMargins

        myPageMargins.bottomMargin = 0
        myPageMargins.leftMargin = 0
        myPageMargins.rightMargin = 0
        myPageMargins.topMargin = 0

        ' Margins are applied before the data source and printer are set, and the report is closed
        ' and disposed after printing to release the engine resources.
        rptDocument.PrintOptions.ApplyPageMargins(myPageMargins)
        rptDocument.SetDataSource(Impfactura)
        rptDocument.PrintOptions.PrinterName = printerName
        rptDocument.PrintToPrinter(1, False, 0, 0)
        rptDocument.Close()
        rptDocument.Dispose()
    End Sub

    ''' <summary>
    ''' Same sequence as PrintReport, but for impNotaDebito3 with a margin of 350 on every side.
    ''' </summary>
    Private Sub PrintReport2(printerName As String)

        Dim rptDocument As New impNotaDebito3
        Dim myPageMargins As CrystalDecisions.Shared.PageMargins
        myPageMargins = rptDocument.PrintOptions.PageMargins

        myPageMargins.bottomMargin = 350
        myPageMargins.leftMargin = 350
        myPageMargins.rightMargin = 350
        myPageMargins.topMargin = 350

        rptDocument.PrintOptions.ApplyPageMargins(myPageMargins)
        rptDocument.SetDataSource(Impfactura)
        rptDocument.PrintOptions.PrinterName = printerName
        rptDocument.PrintToPrinter(1, False, 0, 0)
        rptDocument.Close()
        rptDocument.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the print dataset. It finds the DsBalance.xsd schema and asks ImpNotaRemision for the
    ''' sale whose number is in TextBox1.Text, with company, branch and decimal settings.
    ''' </summary>
    Public Function Impfactura() As DataSet
        Dim path As String
        Dim funcionSis As New Funcion.Sistema()
        Dim Sentinformes As New SentInformes.Informes
        Dim frinfo As New VerInformes

        path = funcionSis.AppPath(False)

        Try
            ' If the application path ends in "bin", that folder is dropped. Example: "C:\App\bin"
            ' loses its last four characters "\bin" and becomes "C:\App". A path shorter than
            ' three characters makes Substring throw, and with no Catch the error reaches the
            ' caller.
            Dim curr As String = path.Substring(path.Length - 3, 3)
            If (curr = "bin") Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally

        End Try
        path &= "\DsBalance.xsd"

        ' Assigning to the function name sets the value the function returns.
        Impfactura = Sentinformes.ImpNotaRemision(path, EmpCodigo, EmpDescripcion, SucCodigo, TextBox1.Text, CANDECIMALESIMPORTE)

    End Function


    ''' <summary>
    ''' Applies the typed percentage to every detail row, but only while cmdGrabar is enabled and
    ''' still reads "&amp;Grabar".
    ''' </summary>
    Private Sub TxtMoneda17_Validated(sender As Object, e As EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then

                If TxtMoneda17.Text.Length = 0 Then
                    TxtMoneda17.Text = 0
                End If

                Dim Porciento As Decimal = TxtMoneda17.Text
                ' Going over PorcientoDescuento shows a warning and refocuses the field, but the
                ' discount is still applied to the rows below. The limit itself is rounded in
                ' place to two decimals.
                If Porciento > PorcientoDescuento Then
                    PorcientoDescuento = Math.Round(PorcientoDescuento, 2)
                    Mensaje("UD. necesita autorización para realizar un Descuento mayor a  " & PorcientoDescuento & " % !!...")
                    TxtMoneda17.Focus()
                End If

                If detVentas.Rows.Count > 0 Then
                    Dim x As Integer
                    Dim cantidad, precio, descuento As Decimal

                    For x = 0 To detVentas.Rows.Count - 1
                        cantidad = CDec(detVentas.Rows(x)("cantidad"))
                        precio = CDec(detVentas.Rows(x)("precioventabruto"))
                        ' Example: cantidad 3, precio 100 and Porciento 10 give a row discount of
                        ' 30 and a net unit price of 100 - 10 = 90, each rounded to candecimales.
                        descuento = cantidad * precio * Porciento / 100
                        descuento = Math.Round(descuento, candecimales)
                        detVentas.Rows(x)("Descuento") = descuento
                        ' The net price rounds the per-unit discount on its own, so (bruto - neto)
                        ' * cantidad can differ from the row discount by rounding.
                        detVentas.Rows(x)("precioventaneto") = detVentas.Rows(x)("precioventabruto") - Math.Round(precio * Porciento / 100, candecimales)

                        ' Totals are recomputed after each row. The call on the last row sees
                        ' every row updated.
                        MakeTotales()
                    Next
                End If

            End If
        End If
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Opens the product lookup, then binds TextBox9.Text to the NUMCODIGO column for the chosen
    ''' key. If the lookup is cancelled, the key stays 0.
    ''' </summary>
    Sub buscar()
        Dim dsBusca As New DataSet

        buscar_producto()

        ' Any existing Text binding must be cleared first, because Windows Forms rejects a second
        ' binding on the same property.
        TextBox9.DataBindings.Clear()
        dsBusca.Dispose()
        dsBusca.Clear()

        dsBusca = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        ' The binding path expects the returned dataset to hold a table named "Table" with a
        ' NUMCODIGO column.
        TextBox9.DataBindings.Add(New Binding("Text", dsBusca, "Table.NUMCODIGO"))

    End Sub

    ''' <summary>
    ''' Sets the shared search fields read by BuscarProducto: active products joined with colour and
    ''' size, shown as "product / colour / size". The where clause ends in "P.CODEMPRESA = ", so the
    ''' company value has to be appended where the clause is used.
    ''' </summary>
    Sub buscar_producto()
        Dim frm As New BuscarProducto()
        Dim funcGeneral As New Funcion.Funcion()

        ' Reset so a cancelled dialog leaves 0, which callers read as "nothing chosen".
        Campo_clave_tablas = 0

        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO)+' / '+RTRIM(C.DESCOLOR)+' / '+RTRIM(T.DESTALLE)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P, COLOR C, TALLE T"
        frm.sentencia_where = "P.NUMCOLOR = C.NUMCOLOR AND P.NUMTALLE = T.NUMTALLE AND P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = C.CODEMPRESA AND P.CODEMPRESA = T.CODEMPRESA AND P.CODEMPRESA = "

        frm.Text = "PRODUCTOS"

        frm.ShowDialog()

        If frm.DialogResult = DialogResult.OK Then
            Dim res As parametros = frm.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar

        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Lists sales with TIPOPRECIO = 1, showing date, number, client and gross minus discount. The
    ''' choice is read back from Campo_clave_tablas, where 0 means nothing was selected.
    ''' </summary>
    Sub BuscarXNumero()

        Call Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES CLI ON V.CODCLIENTE = CLI.CODCLIENTE",
                             "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)",
                             "V.CODVENTA",
                             "RTRIM(V.NUMVENTA)",
                             "Buscar Ventas", " V.TIPOPRECIO=1 AND V.CODEMPRESA = ", "", "",
                             "CLI.NUMCLIENTE", "Codigo Cliente",
                             "RTRIM(RTRIM(CLI.NOMBRE)+' '+RTRIM(CLI.APELLIDO))", "Cliente",
                             "V.TOTALGRAVADA+V.TOTALIVA-V.TOTALDESCUENTO", "Importe", "", "")


        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            ' The order matters: bindings first, then the CargarDatos flag, then the detail, and
            ' the balance last, since saldocliente reads customer, currency, rate and the TextBox5
            ' value from the loaded sale.
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If
    End Sub

    ''' <summary>
    ''' Variant lookup through BuscarCodigo. It excludes sales with ESTADO 5, has no TIPOPRECIO
    ''' filter, and orders by the date column.
    ''' </summary>
    Sub BuscarXNumero2()
        Dim frm As New BuscarCodigo()
        Dim funcGeneral As New Funcion.Funcion()

        Campo_clave_tablas = 0

        CodigoBus = "CODVENTA"
        DescripcionBus = "(RTRIM(CL.APELLIDO) + ' / Nro. ' + RTRIM(NUMVENTA) + ' / Imp. ' + STR(V.TOTALGRAVADA+V.TOTALIVA-V.TOTALDESCUENTO))"
        NumCodigoBus = "CONVERT(VARCHAR(10), FECHAVENTA, 103)"
        NombretablaBus = "VENTAS V, CLIENTES CL "
        frm.sentencia_where = "V.ESTADO <> 5  AND CL.CODCLIENTE=V.CODCLIENTE AND V.CODEMPRESA = "

        frm.Text = "Ventas"
        frm.ordenCodigo.Text = "Fecha"

        frm.ShowDialog()

        If frm.DialogResult = DialogResult.OK Then
            Dim res As parametros = frm.ResultadoBusqueda

            ' The chosen code is used directly from the result. Campo_clave_tablas is reset above
            ' but never set here, and there is no zero check as in BuscarXNumero.
            TextBox1.Text = res.CodBuscar
            AsignarDataBindsBuscar(res.CodBuscar)
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Suggests a list price into TxtMoneda4. A product whose OFERTA value is 1 uses the customer
    ''' type numbered "OFE"; any other uses the customer's own type.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Long)
        Dim resto As Integer
        Dim precio As Decimal
        Dim ds As DataSet
        Dim codigTipoClientePrecio As Long
        Dim NumTipoCliente As String = "OFE"
        Dim cliOfe As Long
        cliOfe = sentFuncion.Validar_Tabla("OFERTA", "PRODUCTOS", "CODPRODUCTO", codigo, EmpCodigo) 'si es ofertable
        If cliOfe = 1 Then
            codigTipoClientePrecio = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", NumTipoCliente, EmpCodigo)

        Else
            codigTipoClientePrecio = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)

        End If
        ds = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo, codigTipoClientePrecio) ' precio de los productos
        detPrecio = ds.Tables("Table")

        ' Tries five passes in order. Pass 1 matches type, currency TextBox6.Tag and priority
        ' TextBox14.Tag. Pass 2 drops the priority. Passes 3 and 4 match currency TextBox15.Tag or
        ' TextBox16.Tag and divide by TxtMoneda1 or TxtMoneda2. Pass 5 takes any currency of the
        ' type.
        resto = 1
        Do
            For i As Integer = 0 To detPrecio.Rows.Count - 1
                Select Case resto
                    Case 1
                        If detPrecio.Rows(i)("codtipocliente") = codigTipoClientePrecio And
                            detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And
                            detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            precio = detPrecio.Rows(i)("precioventa")
                            ' Exit For leaves only the row loop. Setting resto to 5 lets the
                            ' increment below reach 6, which ends the Do loop.
                            resto = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("codtipocliente") = codigTipoClientePrecio And
                            detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            precio = detPrecio.Rows(i)("precioventa")
                            resto = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i)("codtipocliente") = codigTipoClientePrecio And
                                detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            Dim precioaux As Decimal = detPrecio.Rows(i)("precioventa")
                            Dim cotizac As Decimal = TxtMoneda1.Text

                            precio = 0
                            ' Example: a row price of 7000 with a TxtMoneda1 rate of 7 gives 1000.
                            ' A rate of 0 makes the Decimal division throw.
                            precio = precioaux / cotizac
                            resto = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)("codtipocliente") = codigTipoClientePrecio And
                                detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            Dim precioaux As Decimal = detPrecio.Rows(i)("precioventa")
                            Dim cotizac As Decimal = TxtMoneda2.Text

                            precio = 0
                            precio = precioaux / cotizac
                            resto = 5
                            Exit For
                        End If

                    ' Pass 5 has no Exit For, so the last matching row wins. Its price is
                    ' multiplied by the company rate for the row's currency and divided by
                    ' TxtMoneda1, so 10 * 7000 / 7 gives 10000.
                    Case 5

                        If detPrecio.Rows(i)("codtipocliente") = codigTipoClientePrecio Then
                            Dim preciopesos As Decimal = detPrecio.Rows(i)("precioventa")
                            Dim monedaprecio As Long = detPrecio.Rows(i)("codmoneda")
                            Dim cotizac As Decimal = TxtMoneda1.Text
                            precio = 0
                            CotizacionMonedaPrecio(monedaprecio)
                            Dim CotizacionEmpresa As Decimal = TxtMoneda24.Text
                            precio = preciopesos * CotizacionEmpresa
                            precio = precio / cotizac
                            resto = 5
                        End If
                End Select


            Next

            resto = resto + 1
        Loop While resto <= 5

        ' If no pass matched, precio is still 0 and 0 is suggested.
        precio = Math.Round(precio, candecimales)
        TxtMoneda4.Text = precio  'precio de lista de precio
    End Sub
    ''' <summary>
    ''' Fills TxtMoneda24 with the rate for the given currency, which SugerirPrecio reads right
    ''' after the call.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet


        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)


        TxtMoneda24.DataBindings.Clear()

        ' The binding is added only to copy Cotizacion1Venta into the Text. It is removed right
        ' away, so the control keeps the value without staying tied to ds.
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))

        TxtMoneda24.DataBindings.Clear()

        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub

    ''' <summary>
    ''' Sums invoice and promissory-note balances, each converted by its own cotizacion1. Example: a
    ''' saldo of 100 at a rate of 7 adds 700.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0


        dr = Me.SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)

        While dr.Read

            totalsaldo += dr("saldo") * dr("cotizacion1")
        End While
        dr.Close()

        dr = Me.SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)

        While dr.Read

            totalsaldo += dr("saldo") * dr("cotizacion1")
        End While
        dr.Close()


        ' The binding is cleared before Text is set so a stale binding cannot overwrite the total.
        TxtMoneda25.DataBindings.Clear()

        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub

    ''' <summary>
    ''' Sums the saldocliente column for the customer in TextBox2.Tag, passing the sale's currency,
    ''' rate and TextBox5 value to the query. totalsaldo is reset first so repeated calls do not add
    ''' up.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0


        dr = Me.SentSaldoCliente.SaldoCliente(TextBox2.Tag, EmpCodigo, TextBox6.Tag, TxtMoneda1.Text, TextBox5.Text)

        While dr.Read

            totalsaldo += dr("saldocliente")
        End While
        dr.Close()

        TxtMoneda25.DataBindings.Clear()

        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)


    End Sub

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

    End Sub

    ''' <summary>
    ''' Keeps only the listed characters; any other key is suppressed. Enter moves focus to
    ''' TextBox2, and '*' opens the branch lookup instead of being typed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim Texto As Object

        ' Keys.Back and Keys.Enter are 8 and 13, so Chr gives the backspace and carriage-return
        ' characters that KeyChar carries for those keys.
        Texto = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " " & Chr(42)

        If InStr(Texto, Chr(key)) = 0 Then key = 0
        If key = 13 Then TextBox2.Focus()
        ' In a single-line If, every colon-separated statement runs only when the condition holds.
        ' A '*' therefore clears key and fills TextBox17 and Label31 from the chosen branch code.
        If key = 42 Then key = 0 : buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL") : TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo) : Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)

        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda17.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Turns the typed branch number into its code in TextBox17.Tag, where 0 means not found. Empty
    ''' text exits early and leaves Tag and Label31 unchanged.
    ''' </summary>
    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated

        If cmdGrabar.Enabled Then
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If
            Label31.Text = ""


            ' This Tag is the branch code that TxtMoneda3_Validated passes to the stock query.
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)


            If TextBox17.Tag = 0 Then
                'codigo no existe
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()

            Else
                'aqui mostramos la descripcion del item seleccionado
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, EmpCodigo)


            End If

        End If
    End Sub

    Private Sub Label19_Click(sender As Object, e As EventArgs) Handles Label19.Click

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml next to the assembly. A missing file or a missing configuration/Usuario
    ''' node throws. Only "add" entries with these keys are used, and "1" means maximized.
    ''' </summary>
    Sub Configuraciones()
        Dim asmPath As String
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        asmPath = objAssembly.Location
        Dim sPath As String = asmPath
        sPath = Path.GetDirectoryName(asmPath)
        Dim fi As FileInfo = New FileInfo(sPath & "\ElriVo.xml")

        Dim xml As XmlDocument = New XmlDocument
        xml.Load(fi.FullName)

        For Each oConfig As XmlNode In xml("configuration")("Usuario")
            If oConfig.Name = "add" Then
                If oConfig.Attributes.GetNamedItem("key").Value = "VentasConsignacion" Then
                    If oConfig.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If oConfig.Attributes.GetNamedItem("key").Value = "VentasConsignacionColor1" Then
                    ' Color.FromName gives a colour with an ARGB value of 0 for a name it does not
                    ' know. An "add" node without a key or value attribute makes GetNamedItem
                    ' return Nothing, and reading Value then throws.
                    TopLeftColor.Color = Drawing.Color.FromName(oConfig.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If oConfig.Attributes.GetNamedItem("key").Value = "VentasConsignacionColor2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(oConfig.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the window state and the Color1 and Color2 values back into the same entries, then
    ''' saves the file. Only existing "add" entries are updated; missing keys are not created.
    ''' </summary>
    Private Sub VentasConsignacion_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asmPath As String
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        asmPath = objAssembly.Location
        Dim sPath As String = asmPath
        sPath = Path.GetDirectoryName(asmPath)
        Dim fi As FileInfo = New FileInfo(sPath & "\ElriVo.xml")
        Dim xml As XmlDocument = New XmlDocument
        xml.Load(fi.FullName)

        For Each oConfig As XmlNode In xml("configuration")("Usuario")
            If oConfig.Name = "add" Then
                If oConfig.Attributes.GetNamedItem("key").Value = "VentasConsignacion" Then
                    ' Any state other than maximized, including minimized, is stored as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        oConfig.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oConfig.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oConfig.Attributes.GetNamedItem("key").Value = "VentasConsignacionColor1" Then
                    oConfig.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oConfig.Attributes.GetNamedItem("key").Value = "VentasConsignacionColor2" Then
                    oConfig.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xml.Save(fi.FullName)

    End Sub

    ''' <summary>
    ''' KeyUp and MouseDown rerun the validation so that the value rule applies as soon as an arrow
    ''' key or a spinner click changes the value.
    ''' </summary>
    Private Sub NumericUpDown1_KeyUp(sender As Object, e As KeyEventArgs) Handles NumericUpDown1.KeyUp
        NumericUpDown1_Validated(sender, e)
    End Sub

    Private Sub NumericUpDown1_MouseDown(sender As Object, e As MouseEventArgs) Handles NumericUpDown1.MouseDown
        NumericUpDown1_Validated(sender, e)
    End Sub

    ''' <summary>
    ''' The value 1 is skipped. Coming from 0, a step to 1 becomes 2; coming from any other value, 1
    ''' becomes 0. Example: 0 to 1 ends at 2, and 2 to 1 ends at 0.
    ''' </summary>
    Private Sub NumericUpDown1_Validated(sender As Object, e As EventArgs) Handles NumericUpDown1.Validated
        If NumericUpDown1.Value = 1 Then
            If NumeroAnterior = 0 Then
                NumericUpDown1.Value = 2
            Else
                NumericUpDown1.Value = 0
            End If
        End If

        ' The stored value is the reference for the next change, so each correction depends on the
        ' last value that was accepted.
        NumeroAnterior = Convert.ToInt32(NumericUpDown1.Value)
    End Sub

End Class
End Namespace
