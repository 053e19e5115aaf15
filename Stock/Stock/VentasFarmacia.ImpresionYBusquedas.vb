' Handles part of the sales form: arrow-key focus movement between fields, stock and discount
' checks on an entered quantity, invoice printing through Crystal Reports, search dialogs for
' products and sales, price suggestion from a product's price list, and the customer balance and
' credit figures. The methods share form-level state rather than passing values. The search
' helpers leave the chosen key in Campo_clave_tablas and results in Campo_numero_tablas and
' Campo_descripcion_tablas, and callers read these right after the dialog closes. The reader dr,
' the printer name nomImpresora, the answer sino and the totals are shared the same way.
Imports System.Data.SqlClient
Imports Funcion
Imports BD.Datos
Imports Reportes
Imports CrystalDecisions.CrystalReports.Engine
Imports WinPopup
Imports System.IO
Imports System.Globalization
Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up and Down arrows (key codes 38 and 40) move focus to the neighbouring field; any other key
    ''' is left to the control's normal handling.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba 
                TxtMoneda4.Focus()
            Case 40 'abajo
                TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba 
                TextBox4.Focus()
            Case 40 'abajo
                TextBox24.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both arrows send focus to TextBox26, so the spinner's own arrow keys never change its value
    ''' here.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba  
                TextBox26.Focus()
            Case 40 'abajo 
                TextBox26.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both arrows jump to NumericUpDown1, which in turn hands focus on to TextBox26.
    ''' </summary>
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba 
                NumericUpDown1.Focus()
            Case 40 'abajo 
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs after the quantity field validates. It checks the quantity against the product's stock
    ''' in the current branch and then picks the percentage shown in TxtMoneda29. Messages only move
    ''' focus; nothing here cancels the entry or undoes the value.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim CantidadingresadasinIva, cant, cantidad, cantidaddiferencia As Decimal

        ' An empty field becomes 0, so CDec below does not fail on blank input.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If CDec(TxtMoneda3.Text) < 0 Then
            Mensaje("Cantidad no puede ser negativa...Verifique!!!")
            TxtMoneda3.Focus()
        End If
        ' The stock check runs only when ProductoServicio returns non-zero for the product. In
        ' that case each stock row for the product and branch is checked.
        If sentVentas.ProductoServicio(TextBox9.Tag) <> 0 Then
            dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), txtNumSucursal.Tag)
            CantidadingresadasinIva = TxtMoneda3.Text
            Do While dr.Read
                cant = dr.Item("cantidad")
                ' With negative stock disallowed, zero or less on hand is rejected outright.
                ' Otherwise a quantity above the available amount sends focus back to the product
                ' field.
                If StockNegativo = 0 Then 'no se permite stock Negativo
                    If cant <= 0 Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    Else
                        If TxtMoneda3.Text > cant Then
                            Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                        End If
                    End If
                Else 'se permite stock Negativo 
                    ' With negative stock allowed, exceeding stock asks for confirmation. A "NO"
                    ' or empty answer in sino returns focus to the product.
                    If TxtMoneda3.Text > cant Then
                        confirmarVentaMercaderiaSinStock()
                        If sino = "NO" Or sino = "" Then
                            TextBox9.Focus()
                        End If
                    End If
                End If
            Loop
        End If


        dr.Close()

        ' The product's quantity threshold decides the percentage. For example, with porcen 5,
        ' porcencantidad 3 and a threshold of 10, entering 12 shows 8, while entering 9 shows 5.
        cantidad = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        If CantidadingresadasinIva >= cantidad Then
            cantidaddiferencia = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            TxtMoneda29.Text = porcen + cantidaddiferencia
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Else
            TxtMoneda29.Text = porcen
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If
    End Sub
    ''' <summary>
    ''' Asks whether to print, then prints on a cached printer. The name is looked up from
    ''' sentdetpc.Ultimo only when nomImpresora is still empty, and the last row read wins. Any
    ''' lookup error is swallowed, which leaves the name empty and shows the "no printer" message
    ''' instead.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea imprimir este Comprobante"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, txtNumSucursal.Tag)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(nomImpresora)
            End If
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Loads the report file named by nombrereport from the application folder and fills it from
    ''' the invoice in TextBox1. It then prints one uncollated copy on the given printer and
    ''' releases the report.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)
        Dim appPath As String
        Dim rptFile As String
        Dim Sis As New Funcion.Sistema
        Dim inf As New SentInformes.Informes

        appPath = Sis.AppPath(False)
        Dim nombre As CrystalDecisions.CrystalReports.Engine.ReportDocument


        Try

            ' When the path ends in "bin", the last four characters (the separator plus "bin") are
            ' cut, so "C:\App\bin" becomes "C:\App". A path shorter than three characters makes
            ' Substring throw; the Finally has no Catch, so that exception still leaves the
            ' method.
            Dim path As String = appPath.Substring(appPath.Length - 3, 3)

            If path = "bin" Then
                appPath = appPath.Substring(0, appPath.Length - 4)
            End If
        Finally

        End Try

        rptFile = appPath

        rptFile = rptFile & "\" & nombrereport & ".rpt"
        nombre = New CrystalDecisions.CrystalReports.Engine.ReportDocument

        nombre.Load(rptFile)

        ' The schema path is passed to the data builder rather than loaded here.
        appPath += "\DsBalance.xsd"

        ' A form Tag of 1 selects the standard layout; any other value selects the continuous
        ' layout.
        If Me.Tag = 1 Then
            nombre.SetDataSource(inf.impFacturaNuevoFormato(appPath, EmpCodigo, EmpDescripcion, txtNumSucursal.Tag, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        Else
            nombre.SetDataSource(inf.impFacturaNuevoFormatoContinuo(appPath, EmpCodigo, EmpDescripcion, txtNumSucursal.Tag, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        End If

        nombre.PrintOptions.PrinterName = nomImpresora
        nombre.PrintToPrinter(1, False, 0, 0)
        nombre.Close()
        nombre.Dispose()
    End Sub


    ''' <summary>
    ''' Opens the product search and then rebinds TextBox9 to the barcode rows returned for the
    ''' chosen key. After a cancel the key stays 0.
    ''' </summary>
    Public Sub buscar()
        Dim ds As New DataSet
        buscar_producto()

        TextBox9.DataBindings.Clear()
        ds.Dispose()
        ds.Clear()

        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' Fills the shared search fields with the product table joined to its line, then shows
    ''' BuscarCodigo. Campo_clave_tablas is reset first, so a cancelled dialog leaves 0.
    ''' </summary>
    Public Sub buscar_producto()
        Dim busc As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        busc.sentencia_where = "P.CODEMPRESA = "
        busc.Text = "Producto"

        busc.ShowDialog()
        If busc.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim vP As parametros
            vP = busc.ResultadoBusqueda
            Campo_clave_tablas = vP.CodBuscar
        End If
        busc.Dispose()
    End Sub

    ''' <summary>
    ''' Converts the rate text from "1.234,56" style to "1234.56" by dropping dots and turning
    ''' commas into points. A rate of "0" becomes "1". A chosen product copies its barcode and
    ''' description into the line fields.
    ''' </summary>
    Private Sub BuscarProductos()
        Dim pas, precio As String
        pas = TxtMoneda1.Text
        pas = pas.Replace(".", "")
        pas = pas.Replace(",", ".")

        If pas = "0" Then
            pas = "1"
        End If

        If CALCIVA = 0 Then
            precio = TxtMoneda19.Text
        Else
            precio = CDec(TxtMoneda22.Text)
        End If
        precio = precio.Replace(".", "")
        precio = precio.Replace(",", ".")
        ' The extra column sums PRODUCTOSUCURSAL quantities over every branch, with 0 when the
        ' product has no stock rows.
        Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")

        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Builds the rate and percentage with the invariant culture so the SQL text always uses "." as
    ''' the decimal mark; for example, 1234,5 typed in a comma culture becomes "1234.5". A rate of
    ''' "0" is replaced by "1" so the price expression never divides by zero.
    ''' </summary>
    Private Sub BuscarProductosUltimo()
        Dim pas, precio, fecha As String
        pas = CDec(TxtMoneda1.Text).ToString(CultureInfo.InvariantCulture)

        If pas = "0" Then
            pas = "1"
        End If

        If CALCIVA = 0 Then
            precio = CDec(TxtMoneda19.Text).ToString(CultureInfo.InvariantCulture)
        Else
            precio = CDec(TxtMoneda22.Text).ToString(CultureInfo.InvariantCulture)
        End If
        ' Single quotes in the date are doubled so the text stays inside its SQL string literal.
        fecha = TextBox5.Text.Trim.Replace("'", "''")
        ' The price column converts prices in another currency than TextBox6.Tag using
        ' fnUltimaCotizacion at the sale date, divides by the rate, then adds the precio
        ' percentage and rounds to canDecimales. A same-currency price only gets the percentage:
        ' price 100 with precio 10 shows 110. Only prices for tipoprecio are listed.
        Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipoprecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & "))", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fecha & "' AS DATETIME))/" & pas & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fecha & "' AS DATETIME))/" & pas & " * " & precio & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & precio & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Me.Label21.Text.Trim, VbStrConv.ProperCase) & "", "", "", "", "")


        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Lists sales from two calendar years back onward, excluding ESTADO 5, read with NOLOCK. A
    ''' chosen sale loads in this order: header bindings, the CargarDatos flag, the detail lines,
    ''' then the customer balance.
    ''' </summary>
    Public Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("VENTAS V WITH (NOLOCK) " & vbCrLf & "INNER JOIN TIPOCOMPROBANTE TC WITH (NOLOCK) ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf & "INNER JOIN CLIENTES C WITH (NOLOCK) ON V.CODCLIENTE = C.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "YEAR(V.FECHAVENTA) >= (YEAR(GETDATE())-2) AND V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If
    End Sub

    ''' <summary>
    ''' Generic search over any table. The string "0" converts implicitly to the numeric key, so a
    ''' cancel reads back as 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim busc As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"

        busc.Text = nombre_tabla

        busc.ShowDialog()


        If busc.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim vP As parametros
            vP = busc.ResultadoBusqueda
            Campo_clave_tablas = vP.CodBuscar

        End If
        busc.Dispose()
    End Sub

    ''' <summary>
    ''' Makes up to five passes over the product's price rows, each less strict than the last. Pass
    ''' 1 needs list, currency, priority and branch to match. Pass 2 drops the branch. Passes 3 and
    ''' 4 match list and the TextBox15 or TextBox16 currency and convert the price. Pass 5 needs
    ''' only the list. A match sets j to 6, so no case fires for later rows and the loop ends.
    ''' Within a pass the first matching row wins; with no match the price is 0.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i, j As Integer
        Dim codformapago, precio, pasoprecio As Decimal
        Dim ds As DataSet

        Dim codlista, codigomoneda As Long
        codlista = CODIGO_LISTA
        ds = sentVentas.PreciosProducto(codigo, EmpCodigo).DataSet
        detPrecio = ds.Tables("Table")
        pasoprecio = 0
        j = 1


        Do While True
            For i = 0 To detPrecio.Rows.Count - 1

                codigomoneda = detPrecio.Rows(i)("codmoneda")
                DecimalPrecio(codigomoneda)
                CotizacionMonedaPrecio(codigomoneda)


                ' txtPrecio is overwritten by every row read, even after a match, so the result is
                ' carried in pasoprecio, not in the text box.
                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                precio = txtPrecio.Text
                codformapago = detPrecio.Rows(i)("codlista")

                Select Case j
                    Case 1

                        If detPrecio.Rows(i)("codlista") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag And detPrecio.Rows(i)("CODSUCURSAL") = txtNumSucursal.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            pasoprecio = txtPrecio.Text
                            j = 6
                        End If
                    Case 2
                        If detPrecio.Rows(i)("CODLISTA") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            pasoprecio = txtPrecio.Text
                            j = 6
                        End If

                    Case 3
                        If detPrecio.Rows(i)("CODLISTA") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            Dim TraspasoCotizacion1 As Decimal
                            Dim TraspasoCotizacion2 As Decimal
                            TraspasoCotizacion1 = TxtMoneda1.Text
                            TraspasoCotizacion2 = TxtMoneda2.Text
                            ' The conversion multiplies by TxtMoneda2 and divides by TxtMoneda1,
                            ' rounding with Ajuste. For example, 10 × 7000 / 1 gives 70000.
                            txtPrecio.Text = sentFuncion.Ajuste((precio * TraspasoCotizacion2) / TraspasoCotizacion1, canDecimales)
                            pasoprecio = txtPrecio.Text
                            j = 6
                        End If
                    Case 4
                        If detPrecio.Rows(i)("CODLISTA") = codlista And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            Dim TraspasoCotizacion1 As Decimal
                            Dim TraspasoCotizacion2 As Decimal
                            TraspasoCotizacion1 = TxtMoneda1.Text
                            TraspasoCotizacion2 = TxtMoneda2.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio * TraspasoCotizacion2) / TraspasoCotizacion1, canDecimales)
                            pasoprecio = txtPrecio.Text
                            j = 6
                        End If
                    Case 5

                        If detPrecio.Rows(i)("CODLISTA") = codlista Then
                            Dim TraspasoCotizacion1 As Decimal
                            Dim TraspasoCotizacion2 As Decimal
                            TraspasoCotizacion1 = TxtMoneda1.Text
                            TraspasoCotizacion2 = TxtMoneda2.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio * TraspasoCotizacion2) / TraspasoCotizacion1, canDecimales)
                            pasoprecio = txtPrecio.Text
                            j = 6
                        End If
                End Select

            Next
            j = j + 1
            If j > 5 Then Exit Do
        Loop

        precioventalista = pasoprecio

        TxtMoneda4.Text = pasoprecio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub

    ''' <summary>
    ''' Adds the balances from the two readers, each multiplied by its cotizacion1. The bindings are
    ''' cleared before the total is written, so the field shows the computed value without a bound
    ''' source.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub

    ''' <summary>
    ''' Sums the customer's balance and cheque amounts over all rows. The due dates and counts come
    ''' from the last row read. minimafecha becomes the earlier of the note and invoice due dates
    ''' when their counts are positive. It is not cleared here, so with both counts at zero it keeps
    ''' its earlier value.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0
        totalcheques = 0
        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, EmpCodigo, TextBox5.Text)
        Dim VencimientoFactura, vencimientoPagare As String
        Dim cuentafactura, cuentapagare As Integer

        While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldocliente")
            totalcheques = totalcheques + dr.Item("saldocheque")
            VencimientoFactura = dr.Item("vencimientofactura")
            vencimientoPagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        End While
        dr.Close()

        If cuentapagare > 0 Then minimafecha = vencimientoPagare

        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                If CDate(VencimientoFactura) < CDate(minimafecha) Then
                    minimafecha = VencimientoFactura
                End If
            Else
                minimafecha = VencimientoFactura
            End If
        End If
        TxtMoneda25.DataBindings.Clear()
        ' Shows the credit still available. For example, a limit of 1000 with a balance of 300
        ' shows 700.
        TxtMoneda25.Text = LimiteCredito - totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
    End Sub
End Class
End Namespace
