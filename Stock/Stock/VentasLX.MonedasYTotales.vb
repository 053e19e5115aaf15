' Handles the currency, exchange rate, VAT and totals side of the sales form. The default-currency
' loaders fill TextBox6 first, because DecimalCotizacion, DecimalMoneda and MonedaCotizacion all
' read its Text or Tag, so they must run after it is set. MakeTotales reads every row of detVentas
' and a fresh VAT table from sentVentas.DsIva, then writes exempt, taxed, discount, VAT and grand
' totals into the TxtMoneda boxes. It also stores dot-decimal copies of some totals in their Tag
' properties. The remaining handlers react to route entry and to clicks and keys on the detail
' grid.
Imports Funcion.sentFuncion
Imports System.Data.SqlClient
Imports MetroFramework
Imports Stock.BD.Conexion
Imports Stock.sentVentas
Imports Stock.sentIva
Imports EsquemasFacturacionElectronica
Imports System.Data.DataTable
Imports System.Windows.Forms

Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled, meaning a sale is being edited. An empty route stops
    ''' here with a message, leaving Label36 and TextBox20.Tag as they were.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If cmdGrabar.Enabled Then
            If TextBox20.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Ruta")
                Exit Sub
            End If
            ' For any route other than "001", TxtMoneda17 is reset to 0 when codpresuX is 0, and
            ' is recalculated through its own Validated handler when detail lines exist. Route
            ' "001" instead makes TxtMoneda17 editable.
            If TextBox20.Text.Trim <> "001" Then
                If detVentas.Rows.Count <> 0 Then
                    If codpresuX = 0 Then TxtMoneda17.Text = 0
                    TxtMoneda17_Validated(Nothing, Nothing)
                Else : If codpresuX = 0 Then TxtMoneda17.Text = 0
                End If
            Else : TxtMoneda17.ReadOnly = False
            End If
            Label36.Text = ""
            ' Validar_Tabla returns 0 when the route number is not found for the company. The Tag
            ' keeps that code, and the description is fetched only after the check passes.
            TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo, "")
            If TextBox20.Tag = 0 Then Mensaje("Codigo no existe...Verifique!!!") : Exit Sub
            Dim D20 As String = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, Principal.EmpCodigo)
            Label36.Text = D20
        End If

    End Sub

    ''' <summary>
    ''' Loads the company's default currency through sentFuncion.Predeterminado and binds its
    ''' description, number and internal code to Label21 and TextBox6. Any exception leaves TextBox6
    ''' with Tag 0 and empty text.
    ''' </summary>
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim dsMoneda2 As New DataSet
            dsMoneda2 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            ' Bindings are cleared first so repeated calls do not stack a second binding on the
            ' same property.
            Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoneda2, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoneda2, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoneda2, "Table.CODMONEDA"))
            ' codmoneda is copied from the bound Tag before the decimal and rate helpers run,
            ' since those read TextBox6.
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
    ''' Selects the currency with number "DL" instead of the default one. It looks up its code and
    ''' description with two separate table queries, and then follows the same sequence as
    ''' MonedaPredeterminadaDetalle.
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

    Private Sub MonedaCotizacion()
        Try
            Dim dsCotizacion As New DataSet 'dataset de donde voy a extraer los datos a cargar
            ' Rates are requested for the currency code in TextBox6.Tag on the date typed in
            ' TextBox5.
            dsCotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            ' The four radio buttons keep the sale and purchase rates for both rate columns in
            ' their Tags. The sale rates of column 1 and column 2 are then copied into TxtMoneda1
            ' and TxtMoneda2.
            rbCotizacion1Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsCotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsCotizacion, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsCotizacion, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsCotizacion, "Table.Cotizacion2Compra"))
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            ' TextBox15 and TextBox16 receive the codes of the two currencies the rates refer to.
            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsCotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsCotizacion, "Table.MONEDA2"))
        Catch
        Finally
            ' The Finally block runs even when loading failed. A missing rate row is therefore
            ' reported as a message, not raised.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the column-1 sale rate for any currency code on the sale date into TxtMoneda24. The
    ''' binding only pulls the first row's value into Text and is removed right away, so later edits
    ''' are not tied to the dataset.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same technique as CotizacionMonedaPrecio, but for the product currency held in
    ''' TextBox10.Tag, writing into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' The DECIMALES value of the currency in TextBox6 decides the display precision. For example,
    ''' 0 gives whole-number amounts, and any other value gives CANDECIMALESIMPORTE places.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else : canDecimales = CANDECIMALESIMPORTE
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
        ' TxtMonedaTemp follows the currency precision. The second and third temporary boxes, the
        ' price box and TxtMoneda30 always use 2 decimals, whatever the currency.
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
    End Sub
    ''' <summary>
    ''' The precision of the two rate boxes depends on the company-wide flag from DecimalPrincipal,
    ''' not on the selected currency.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If

    End Sub
    Public Sub DecimalCotizacionProducto()
        ' The DECIMALES lookup result is used as a Boolean, so any nonzero value counts as true.
        ' When false, the three product boxes fall back to 2 decimals; when true, TxtMoneda18 uses
        ' 5 decimals.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If

    End Sub
    ''' <summary>
    ''' Same rule for the price-rate box TxtMoneda24, but with 0 decimals when the currency has no
    ''' decimals.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' Loads the default VAT code into TextBox12. It then uses that code to fetch its percentage
    ''' and coefficient into TxtMoneda22 and TxtMoneda23.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim dsIva4 As New DataSet
            Dim dsIva5 As New DataSet
            TextBox12.DataBindings.Clear() 'limpio los enlaces
            TxtMoneda22.DataBindings.Clear() 'limpio los enlaces
            TxtMoneda23.DataBindings.Clear() 'limpio los enlaces
            dsIva4 = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsIva4, "Table.CODIVA"))
            ' Val turns an empty or non-numeric TextBox12 into 0 before the percentage lookup.
            dsIva5 = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), Principal.EmpCodigo)
            TxtMoneda22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsIva5, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsIva5, "Table.COHEFICIENTE"))

            ' Bindings are removed after the values arrive, so the boxes keep plain text that
            ' TextoSQL then reformats.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch err As SqlException
            MsgBox(err.ToString)

        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Stores the first CODPRIORIDAD returned by sentVentas.OrdenPrioridad in TextBox14.Tag.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim ds51 As New DataSet
            TextBox14.DataBindings.Clear()
            ds51 = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("tag", ds51, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' In this late-bound comparison, an unset Tag also equals 0, so a failed load produces
            ' the same warning.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The Delete key asks for confirmation and, on Yes, shows the "Borrando" message. This handler
    ''' does not change detVentas.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = vbYes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Outside edit mode a click just moves focus to cmdNuevo. In edit mode the clicked row is
    ''' loaded for editing.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then

            cmdNuevo.Focus()
            Exit Sub
        End If

        Dim DG As DataGrid
        Dim ee As System.EventArgs
        Try
            DG = CType(sender, DataGrid)
            ' The hit test maps the mouse position to a grid row. Column 0 of that row becomes
            ' Linea, which CargarLinea then uses to fill the line fields.
            Dim HTI As DataGrid.HitTestInfo = DG.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(HTI.Row, 0)
            dgDetalle.Select(HTI.Row)
            CargarLinea()

            ' When TextBox9 is disabled, its validation is run by hand, passing an EventArgs
            ' variable that was never assigned.
            If TextBox9.Enabled = False Then
                TextBox9_Validated(Me, ee)
            End If
        Catch
        Finally
            If TextBox9.Enabled = False Then
                TxtMoneda29.Focus()
            Else
                TextBox9.Focus()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Recomputes every total from detVentas, using a fresh copy of the company VAT table as a
    ''' per-rate accumulator for taxed amounts.
    ''' </summary>
    Private Sub MakeTotales()
        descuentogra = 0
        descuentoexe = 0
        Dim sumaexe As Decimal
        Dim SumaGra As Decimal
        Dim SumaIva As Decimal = 0
        Dim sumatotal As Decimal = 0
        Dim sumaexe2 As Decimal = 0
        Dim sumaiva2 As Decimal
        Dim TotalDeIvas As Decimal = 0
        Dim descuentoventatotal As Decimal = 0
        Dim descuentoTotal As Decimal
        Dim canMercaTotal As Decimal
        Dim tablaIvaDivicion As Decimal
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        Dim Totaliva As Decimal
        Dim Cohe As Decimal
        Dim PorIvaFila As Decimal
        Dim Iva As Decimal
        Dim IvaTotal As Decimal
        Dim i, j, X As Integer
        Dim valor2 As Decimal
        Dim TotalIvaText As String
        Dim TotalGravadaText As String
        Dim TotalMoneda As String
        For i = 1 To detVentas.Rows.Count
            valor2 = detVentas.Rows(i - 1)("Exenta")
            sumaexe = sumaexe + valor2
            valor2 = detVentas.Rows(i - 1)("Gravada")
            SumaGra = SumaGra + valor2


            valor2 = detVentas.Rows(i - 1)("Iva")
            SumaIva = SumaIva + valor2

            ' Discounts are split into taxed and exempt by whether the line has VAT. Lines whose
            ' Descuentolinea is 100 add nothing to any discount total.
            If detVentas.Rows(i - 1)("Iva") > 0 And detVentas.Rows(i - 1)("Descuentolinea") <> 100 Then
                descuentogra += detVentas.Rows(i - 1)("Descuento")
            End If
            If detVentas.Rows(i - 1)("Iva") = 0 And detVentas.Rows(i - 1)("Descuentolinea") <> 100 Then
                descuentoexe += detVentas.Rows(i - 1)("Descuento")
            End If

            If detVentas.Rows(i - 1)("descuentolinea") <> 100 Then
                valor2 = detVentas.Rows(i - 1)("Descuento")
                descuentoventatotal = descuentoventatotal + valor2
            End If


            valor2 = detVentas.Rows(i - 1)("cantidad")
            canMercaTotal = canMercaTotal + valor2

            ' Each line's Gravada is added to the IMPORTE of every VAT table row whose
            ' PORCENTAJEIVA equals the line's Poriva.
            For j = 1 To TablaIva.Rows.Count
                If detVentas.Rows(i - 1)("Poriva") = TablaIva.Rows(j - 1)("PORCENTAJEIVA") Then
                    Iva = TablaIva.Rows(j - 1)("IMPORTE")
                    TablaIva.Rows(j - 1)("IMPORTE") = Iva + detVentas.Rows(i - 1)("Gravada")
                End If
            Next
            tablaIvaDivicion = 0
        Next
        TxtMoneda7.Text = sumaexe
        TxtMoneda8.Text = SumaGra
        TxtMoneda26.Text = canMercaTotal
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        TotalDeIvas = 0

        descuentoventatotal = Math.Round(descuentoventatotal, canDecimales)

        TxtMoneda10.Text = descuentoventatotal
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        sumatotal = 0
        ' TxtMoneda9 shows the subtotal with the discount added back to exempt plus taxed.
        sumatotal = sumaexe + SumaGra + descuentoventatotal
        TxtMoneda9.Text = sumatotal
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TotaldeIvas = 0


        ' VAT is computed per rate. When TextBox11 is 1, prices include VAT, so the base is
        ' IMPORTE divided by the coefficient. For example, with 121, coefficient 1.21 and rate 21,
        ' the base is 100 and the VAT is 21.
        For j = 1 To TablaIva.Rows.Count
            If TablaIva.Rows(j - 1)("PORCENTAJEIVA") > 0 Then


                Cohe = TablaIva.Rows(j - 1)("COHEFICIENTE")
                PorIvaFila = TablaIva.Rows(j - 1)("PORCENTAJEIVA")
                TotalIva = TablaIva.Rows(j - 1)("IMPORTE")
                If TotalIva > 0 Then
                    If TextBox11.Text = 1 Then
                        TotalIva = TotalIva / Cohe
                    End If
                    TotalDeIvas = TotalDeIvas + Math.Round(TotalIva * PorIvaFila / 100, canDecimales)
                End If

            End If
        Next
        IvaTotal = TotalDeIvas
        ' In practice only sumaiva2 differs between branches, because TxtMoneda11.Text is
        ' overwritten below with the formatted total. Included VAT (TextBox11 not 0) therefore
        ' adds nothing to the grand total.
        If TextBox11.Text = 0 Then
            IvaTotal = Math.Round(IvaTotal, canDecimales)
            TxtMoneda11.Text = IvaTotal
            sumaiva2 = IvaTotal
        Else
            IvaTotal = Math.Round(IvaTotal, canDecimales)
            TxtMoneda11.Text = 0
            sumaiva2 = 0
        End If
        ' Converts the culture-formatted number to dot-decimal text. For example, "1234,56"
        ' becomes "1234.56", which is stored in Tag.
        TotalIvaText = IvaTotal
        TotalIvaText = TotalIvaText.Replace(".", "")
        TotalIvaText = TotalIvaText.Replace(",", ".")
        TxtMoneda11.Tag = TotalIvaText
        TxtMoneda11.Text = TotalIvaText
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        ' The net taxed amount is the taxed sum minus the VAT plus the discount total. It is
        ' rounded and stored, dot-formatted, in TxtMoneda8.Tag.
        TotalDeIvas = CDec(TxtMoneda8.Text) - IvaTotal + descuentoventatotal
        TotalGravadaText = TotalDeIvas
        TotalGravadaText = Math.Round(CType(TotalGravadaText, Decimal), canDecimales)
        TotalGravadaText = TotalGravadaText.Replace(".", "")
        TotalGravadaText = TotalGravadaText.Replace(",", ".")
        TxtMoneda8.Tag = TotalGravadaText


        ' The exempt total gets the same rounding and dot-formatting into TxtMoneda7.Tag.
        TotalMoneda = TxtMoneda7.Text
        TotalMoneda = Math.Round(CType(TotalMoneda, Decimal), canDecimales)
        TotalMoneda = TotalMoneda.Replace(".", "")
        TotalMoneda = TotalMoneda.Replace(",", ".")
        TxtMoneda7.Tag = TotalMoneda

        ' The grand total is exempt plus taxed plus the VAT added on top. With included VAT, this
        ' is just exempt plus taxed.
        sumatotal = SumaExe + SumaGra + sumaiva2

        TxtMoneda12.Text = sumatotal
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)


        ' TxtMoneda8 and TxtMoneda7 are reformatted last, after their Tags have been taken from
        ' the raw Text.
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

    End Sub

    ''' <summary>
    ''' Rebuilds TablaDescuento with one row per distinct PorDesc value in detVentas. Each row gets
    ''' Lin numbered from 1 and an IMPORTE of 0.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim PORCENTAJEDESCUENTO As DataColumn = New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim IMPORTE As DataColumn = New DataColumn("Importe", GetType(String))

        TablaDescuento.Columns.Add(Lin)
        TablaDescuento.Columns.Add(PORCENTAJEDESCUENTO)
        TablaDescuento.Columns.Add(IMPORTE)

        Dim Valor As Boolean = False
        Dim i, j As Integer

        For i = 1 To detVentas.Rows.Count
            Valor = False
            If TablaDescuento.Rows.Count > 0 Then
                For j = 1 To TablaDescuento.Rows.Count
                    ' The percentage is compared against a string column. Any earlier match marks
                    ' the value as already present, so duplicates add nothing.
                    If detVentas.Rows(i - 1)("PorDesc") = TablaDescuento.Rows(j - 1)("PORCENTAJEDESCUENTO") Then
                        Valor = True
                    End If
                Next
            End If

            If Not Valor Then
                Dim num As Integer
                Dim RowNew As DataRow
                ' The new row is added before its fields are set, so index num - 1 refers to it.
                ' For example, PorDesc values 10, 10 and 5 give rows (1, "10", 0) and (2, "5", 0).
                num = TablaDescuento.Rows.Count + 1
                RowNew = TablaDescuento.NewRow
                RowNew("Lin") = num
                TablaDescuento.Rows.Add(RowNew)
                TablaDescuento.Rows(num - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1)("PorDesc")

                TablaDescuento.Rows(num - 1)("IMPORTE") = 0
            End If
        Next


    End Sub


End Class
End Namespace
