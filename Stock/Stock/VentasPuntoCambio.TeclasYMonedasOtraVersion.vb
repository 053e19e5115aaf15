' Handles keyboard navigation, field validation and currency setup for a point-of-sale form. Enter
' moves focus forward along TextBox9 or TextBox10, then TxtMoneda3 to TxtMoneda6, and finally
' hands it to txtFocus; the arrow keys step between the same fields. The validation handlers for
' client, voucher type, voucher number and currency run only while cmdGrabar is enabled, and they
' fill shared form fields such as codcompro, numero, nomImpresora and codmoneda. A currency change
' has to run DecimalMoneda, DecimalCotizacion and MonedaCotizacion so that the decimal places and
' exchange rates match the currency code in TextBox6 and the date in TextBox5.
Imports BD.Tools
Imports WinPopup
Imports sentLimiteCredito.sentLimiteCredito
Imports csInifile
Imports System.Console
Imports TxtMoneda
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports SentAjustes
Imports Fecha.FechaText
Imports BD
Imports BD.ClaseConect
Imports SentDevolucion.SentDevolucion
Imports ZalroRex.ZalroRex
Imports SentPresupuesto.SentPresupuesto
Imports sentEntregaMercaderia.SentVentasMercaderias
Imports SentVentas.SentVentas
Imports SentCliente.SentCliente
Imports SentMoneda.SentMoneda
Imports SentTransferencias.SentTransferencia
Imports SentProducto.sentProducto
Imports System.Globalization.CultureInfo
Imports Stock.Ventas
Imports MetroFramework
Imports Stock.MdBuscador
Imports Funcion.Funcion
Imports Stock.VentasPunto
Namespace Stock

Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing '*' (character code 42) opens the product search, but only while cmdGrabar is
    ''' enabled. The '*' is always swallowed, so it never ends up in the text. A nonzero
    ''' Campo_clave_tablas after the search means a product was picked: its key goes into Tag and
    ''' its visible number into Text.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim intKey As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        If intKey = 42 Then
            If cmdGrabar.Enabled = True Then
                Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                End If
            End If
            e.Handled = True
        End If

        ' Enter ends entry on this field by giving focus to txtFocus with the marker "linea" in
        ' its text.
        If intKey = Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If


        ' A NUL character (code 0) is marked handled so it is never inserted; the other KeyPress
        ' handlers in this class repeat this check.
        If intKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to the address box TextBox18 and Down goes on to the first amount field.
    ''' TextBox9 and TextBox10 both lead down to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim intKey As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        If intKey = 13 Then
            TxtMoneda3.Focus()
        End If

        If intKey = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Enter branches on TxtMoneda4. If TxtMoneda4 holds exactly "0", focus jumps to TxtMoneda32;
    ''' otherwise the line is finished through txtFocus, skipping TxtMoneda4 to TxtMoneda6. The
    ''' comparison is on text, so a value such as "0.00" does not count as zero here.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim intKey As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        If intKey = 13 Then
            If TxtMoneda4.Text = "0" Then
                TxtMoneda32.Focus()
            Else
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If

        End If

        If intKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' TxtMoneda4 and TxtMoneda5 only pass focus forward on Enter, leading to TxtMoneda6, which
    ''' finishes the line.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim intKey As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        If intKey = 13 Then
            TxtMoneda5.Focus()
        End If

        If intKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()

            Case Keys.Down
                TxtMoneda5.Focus()

        End Select

    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim intKey As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        If intKey = 13 Then
            TxtMoneda6.Focus()
        End If

        If intKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda6 is the last amount field, so Enter here finishes the line the same way TextBox9
    ''' does.
    ''' </summary>
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim intKey As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        If intKey = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If intKey = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Down from TxtMoneda6 wraps around to TextBox9, so the arrow keys cycle through the fields in
    ''' a loop.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()

            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Whatever message the dependent-code check returns is shown, then the client's data is loaded
    ''' only if saving is still enabled and a client number was entered. Each lookup is keyed by
    ''' NUMCLIENTE and limited to EmpCodigo.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
        If cmdGrabar.Enabled Then
            If TextBox2.Text <> "" Then
                tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                LimiteCredito = sentFuncion.Descripcion_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo) 'parte de la carga de las bases de datos para saber la direccion de la venta
                ' The client's vendor code goes into TextBox7.Tag. The vendor number is then found
                ' from that code and the vendor name from that number, so the three lookups must
                ' run in this order.
                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim, EmpCodigo)
                '############################# Verifica si el cliente debe facturas ##########################
                minimafecha = ""
                If TextBox13.Text = 1 Then ' Solo vereifica si el cliente debe facturas cuando es a CRedito
                    If minimafecha <> "" Then ' Verifica si el cliente tiene facturas pendientes
                        Dim dias As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                        If dias > VencimientoFactura Then
                            Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días!!!")
                        End If
                    End If
                End If
                '############################# Verifica si el cliente debe facturas ##########################
            End If
        End If
        ' These run even when saving is disabled or the box is empty, so codCliente and Cliente
        ' always mirror TextBox2.Tag and Label19 after validation.
        codCliente = TextBox2.Tag
        Cliente = Label19.Text
    End Sub

    ''' <summary>
    ''' Validating the voucher type resolves codcompro, sets the cash/credit flag and reserves the
    ''' next voucher number for this machine and branch.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled Then
            If TextBox3.Text <> "" Then
                Dim Cadena As String
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                If (TextBox3.Text = "CON") Then
                    Cadena = "CON"
                End If
                If (TextBox3.Text = "CRE") Then
                    Cadena = "CON"
                End If
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Cadena, EmpCodigo)


                ' TextBox13 becomes 0 when RadioButton1 is checked and 1 otherwise.
                ' TextBox2_Validated reads a value of 1 as a credit sale.
                If RadioButton1.Checked = True Then
                    TextBox13.Text = 0
                Else
                    TextBox13.Text = 1
                End If
                nombrereport = "impfacturaultimo"
                ' A zero codcompro means the lookup found nothing, so the entry is cleared and
                ' focus returns. Execution still continues into the number query below.
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                End If
                ' These are reset first so that a failed or empty query leaves TextBox4 blank,
                ' which the check below treats as having no number range.
                nomImpresora = ""
                TextBox4.Text = ""
                Try
                    dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, TextBox17.Tag)
                    Try
                        ' The next number is the stored "ultimo" plus one. If several rows come
                        ' back, the last row read supplies numero, the printer name and the text.
                        ' Errors from the reader are swallowed, and the reader is closed in the
                        ' Finally block.
                        Do While dr.Read
                            numero = dr.Item("ultimo") + 1
                            nomImpresora = dr.Item("impresora")
                            TextBox4.Text = numero
                        Loop
                    Catch

                    Finally
                        dr.Close()
                    End Try
                Catch

                End Try

                If TextBox4.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()

                Else

                    ' The number is left-padded with zeros to 7 digits. For example, ultimo 41
                    ' gives numero 42 and then "0000042". The loop bound is computed once, so "42"
                    ' gets exactly 5 zeros, and values of 7 or more digits are left as they are.
                    Dim i As Integer
                    Dim Cadena2 As String = TextBox4.Text.Trim
                    If Cadena2.Trim.Length < 7 Then
                        For i = 1 To 7 - Cadena2.Trim.Length
                            Cadena2 = "0" & Cadena2
                        Next
                    End If
                    ' Tag keeps the padded number on its own, while Text shows the full voucher
                    ' number, made of the branch prefix IpMaquinaSuc, then IpMaquina, then the
                    ' padded number.
                    TextBox4.Tag = Cadena2
                    TextBox4.Text = ""
                    TextBox4.Text = IpMaquinaSuc & IpMaquina & TextBox4.Tag
                End If

            End If

            ' GroupBox4 is disabled whenever saving is enabled, even when the voucher type was
            ' rejected above.
            GroupBox4.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Rejects a voucher number that already exists in VentasPunto for the same company, voucher
    ''' type and branch.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If TextBox4.Text <> "" Then
                Dim duplicado As Long
                ' This local codcompro comes from TextBox3.Tag, not from the class field of the
                ' same name that TextBox3_Validated fills.
                Dim codcompro As Long = TextBox3.Tag
                ' The extra conditions on CODCOMPROBANTE and CODSUCURSAL are added to the company
                ' filter argument as SQL text. Any nonzero codventa found means the number is
                ' taken.
                duplicado = sentFuncion.Validar_Tabla("codventa", "VentasPunto", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codcompro & " AND CODSUCURSAL = " & TextBox17.Tag & " ")
                If duplicado > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the currency code typed in TextBox6 and stores its CODMONEDA in Tag; a Tag of 0
    ''' means the code does not exist.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim Mensue As String
        If cmdGrabar.Enabled Then

            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                Mensue = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                Label21.Text = Mensue
                ' DecimalMoneda reads DECIMALES using TextBox6.Text, and MonedaCotizacion uses
                ' TextBox6.Tag with the date in TextBox5, so both values must already be set when
                ' these calls run.
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the default currency, which Predeterminado picks using the PRIORIDAD column. Binding
    ''' shows the first row in TextBox6 and Label21. Here the bindings stay attached, unlike in the
    ''' other loaders.
    ''' </summary>
    Private Sub MonedaPredeterminadaDetalle()
        Dim dsMoneda As New DataSet
        Try
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))

            ' codmoneda takes the CODMONEDA that the binding has just pushed into Tag.
            codmoneda = TextBox6.Tag

            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Sets the fixed currency code "DL" and looks up its CODMONEDA and description. The decimal
    ''' and rate setup then runs as in the default loader.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try

            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)

            codmoneda = TextBox6.Tag

            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Fetches the exchange-rate row for the currency in TextBox6.Tag on the date in TextBox5.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dsMoneda2 As New DataSet

            dsMoneda2 = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()

            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            ' Each of the four radio buttons keeps one rate in its Tag through a binding, so that
            ' the rate can later be read from the selected button.
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsMoneda2, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsMoneda2, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsMoneda2, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsMoneda2, "Table.Cotizacion2Compra"))

            ' The sale rates are the initial choice: TxtMoneda1 gets rate 1 for sale and
            ' TxtMoneda2 gets rate 2 for sale.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            ' TextBox15 and TextBox16 keep the codes of the two currencies that the rates refer
            ' to.
            TextBox15.DataBindings.Add(New Binding("Tag", dsMoneda2, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsMoneda2, "Table.MONEDA2"))

        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adding the binding copies Cotizacion1Venta from the first row into Text. Clearing it right
    ''' away keeps that value but stops the box from following the DataSet.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsMoneda As New DataSet

        dsMoneda = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)

        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)


    End Sub


    ''' <summary>
    ''' Same copy-then-unbind pattern, for the currency whose code is in TextBox10.Tag, filling
    ''' TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dsMoneda As New DataSet

        dsMoneda = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    ''' <summary>
    ''' A DECIMALES value of 0 means whole numbers only. Otherwise the amount boxes use
    ''' CANDECIMALESIMPORTE places; for example, with DECIMALES 0 all of them are set to 0 places.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo))
        If decimales = 0 Then '= solo numeros enteros
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If

        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales

        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales

        TxtMoneda25.TxtMonedaDecimales = canDecimales
        TxtMoneda27.TxtMonedaDecimales = canDecimales

        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp3.TxtMonedaDecimales = canDecimales

        ' The unit price always allows 5 decimal places, whatever the currency's setting.
        txtPrecio.TxtMonedaDecimales = 5
    End Sub

    ''' <summary>
    ''' The rate boxes use CANDECIMALESIMPORTE places when DecimalPrincipal reports decimals for the
    ''' company, and 0 otherwise.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda30.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda29.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = "0"
            TxtMoneda2.TxtMonedaDecimales = "0"
            TxtMoneda30.TxtMonedaDecimales = "0"
            TxtMoneda29.TxtMonedaDecimales = "0"
        End If
    End Sub

    ''' <summary>
    ''' Sets decimals for the product-side rate boxes from the DECIMALES flag of the currency in
    ''' TextBox10.Tag. The lookup result is compared with True, so it depends on Visual Basic
    ''' converting it to Boolean.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) = True Then

            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda33.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = "0"
            TxtMoneda18.TxtMonedaDecimales = "0"
            TxtMoneda33.TxtMonedaDecimales = "0"

        End If
    End Sub

    ''' <summary>
    ''' Same rule as above, applied to the price box TxtMoneda24 for a currency code passed in.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = True Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = "0"
        End If
    End Sub

    ''' <summary>
    ''' Loads the default VAT code and then its percentage and coefficient. Both DataSets are read
    ''' by binding and the boxes are then unbound, so the controls keep plain copies of the values.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Dim dsIva As New DataSet
        Dim dsCoheficiente As New DataSet
        Dim CodigoIva As Long
        Try


            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()


            dsIva = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", dsIva, "Table.CODIVA"))


            ' The coefficient lookup is keyed by the code that the first binding has just written
            ' to TextBox12, so the two steps must run in this order. Val turns empty text into 0.
            dsCoheficiente = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsCoheficiente, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dsCoheficiente, "Table.COHEFICIENTE"))

            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Loads the code of the price-priority order into TextBox14.Tag.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Dim dsoPrioridad As New DataSet

        Try
            TextBox14.DataBindings.Clear()

            dsoPrioridad = sentVentasPunto.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", dsoPrioridad, "Table.CODPRIORIDAD"))

        Catch
        Finally
            ' A Tag that was never set compares equal to 0 under Visual Basic rules, so an empty
            ' result or a swallowed error also triggers this warning.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try

    End Sub


    ''' <summary>
    ''' The Delete key asks for Yes/No confirmation, and only the Yes answer reaches the message
    ''' call.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown

        If e.KeyCode = Keys.Delete Then

            Dim resp As MsgBoxResult = MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo)
            If resp = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If

        End If
    End Sub


    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

    End Sub

End Class
End Namespace
