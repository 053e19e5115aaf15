' Holds the currency, exchange-rate, VAT and totals logic of the sales quote form
' (PresupuestoVenta). Picking the default currency looks up its code and name, sets how many
' decimals the amount boxes show, and loads that day's exchange rates into the rate boxes.
' IvaPredeterminado and OrdenPrioridad load the default VAT rate and the price-priority order, and
' warn when either is missing. MakeTotales walks the detail table detPresupuestoVentas and adds
' its amounts into the exempt, taxed, VAT, discount and grand-total boxes. It rounds with
' canDecimales, which DecimalMoneda sets, so the currency has to be set before totals are
' computed.
Imports System.Data.SqlClient

Namespace stock
Partial Public Class PresupuestoVenta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access helpers: sentIva looks up VAT descriptions, and SentVentas supplies the VAT and
    ''' discount datasets that MakeTotales reads.
    ''' </summary>
    Private sentIva As SentIva.Iva
    Private SentVentas As SentVentas.Ventas
    ''' <summary>
    ''' Internal currency code (CODMONEDA) of the currency now selected, copied from TextBox6.Tag.
    ''' </summary>
    Private codmoneda As Long
    ''' <summary>
    ''' Raw DECIMALES value of the selected currency; zero means the currency is shown without
    ''' decimals.
    ''' </summary>
    Private decimales As Integer
    Private txtPrecio As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' One row per VAT rate, whose IMPORTE is filled with taxed amounts while MakeTotales runs.
    ''' </summary>
    Private TablaIva As DataTable
    Private dsIva2 As DataSet

    ''' <summary>
    ''' One row per distinct detail discount percentage, rebuilt by creaTablaDescuento each time
    ''' totals are computed.
    ''' </summary>
    Private TablaDescuento As DataTable
    Private dsDescuento As DataSet

    ''' <summary>
    ''' The rate radio buttons carry the day's rate values in their Tag through data binding, not in
    ''' their Text.
    ''' </summary>
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Looks up the currency numbered "DL" and stores its code in TextBox6.Tag and its name in
    ''' Label21. Decimals and rates are then loaded in order: DecimalMoneda reads TextBox6.Text and
    ''' MonedaCotizacion reads TextBox6.Tag. Any failure resets the currency to code 0 with empty
    ''' text.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), Principal.EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), Principal.EmpCodigo)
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
    ''' Fetches the rates for the company, the currency in TextBox6.Tag and the date in TextBox5.
    ''' The selling rates of the first and second currency go into TxtMoneda1 and TxtMoneda2, and
    ''' the currency ids go into the Tags of TextBox15 and TextBox16.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            Dim dsMoneda As New DataSet
            dsMoneda = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)
            ' Old bindings are cleared first, because adding a second binding to the same property
            ' of a control throws.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.Cotizacion2Compra"))
            ' Checking each selling-rate button and then copying its bound Tag into the text box
            ' is how the rate value reaches TxtMoneda1 and TxtMoneda2.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.MONEDA2"))
        Catch
        Finally
            ' Errors in the Try are swallowed. Either rate box left empty, because of an error or
            ' because there is no row for that date, ends in the same warning.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adding the binding and clearing it at once leaves TxtMoneda24 with the value the binding
    ''' pushed, with no live link to dsMoneda afterwards.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsMoneda As New DataSet
        dsMoneda = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same one-time bind-and-clear pattern as CotizacionMonedaPrecio, but for the product's
    ''' currency held in TextBox10.Tag, writing into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dsMoneda As New DataSet
        dsMoneda = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Public Sub DecimalMoneda()
        ' Looks the currency up by its number (TextBox6.Text), not by code. A currency flagged
        ' with 0 decimals forces whole amounts, and any other value takes the company-wide importe
        ' decimal count.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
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
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp3.TxtMonedaDecimales = canDecimales

        ' canDecimales is also the rounding precision MakeTotales uses for discounts, VAT and
        ' adjustments.
        txtPrecio.TxtMonedaDecimales = canDecimales
    End Sub
    Public Sub DecimalCotizacion()
        ' Rate boxes follow a company-wide setting rather than the currency's own DECIMALES flag.
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalCotizacionProducto()
        'TextBox10.Tag . Moneda del produccto
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo) = True Then
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' Same DECIMALES test as DecimalCotizacionProducto, applied to the price rate box for the
    ''' currency passed in.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo) = True Then
            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Sub IvaPredeterminado()
        Try
            Dim dsCotizacion As New DataSet
            Dim dsDescripcion As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ' Takes the default VAT chosen by the PRIORIDAD column. TextBox12 stays bound to
            ' CODIVA, while TxtMoneda22 and TxtMoneda23 get one-time copies of the rate percentage
            ' and coefficient.
            dsCotizacion = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.CODIVA"))
            dsDescripcion = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), Principal.EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsDescripcion, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dsDescripcion, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch exp As SqlException
            MsgBox(exp.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim dsOrdenPrecio As New DataSet
            TextBox14.DataBindings.Clear()
            ' TextBox14.Tag keeps a live binding to CODPRIORIDAD of the returned row. A Tag of 0
            ' is treated as having no priority order set up.
            dsOrdenPrecio = sentPresupuestoVenta.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", dsOrdenPrecio, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        ' Pressing Delete on the detail grid asks for a Yes/No confirmation before the message is
        ' shown.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' With saving disabled, a click on the grid only moves focus to cmdNuevo and loads no
        ' line.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Dim myDataGrid As DataGrid
        Dim myHitTestInfo As System.Windows.Forms.DataGrid.HitTestInfo
        Try
            myDataGrid = CType(sender, DataGrid)
            ' The clicked row's first column gives the line number, and CargarLinea loads that
            ' line. A click outside any row gives Row -1, so Item throws and the empty Catch
            ' ignores it.
            myHitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(myHitTestInfo.Row, 0)
            dgDetalle.Select(myHitTestInfo.Row)
            CargarLinea()
            Dim eParametro As System.EventArgs
            ' Runs the TextBox9 validation as if the user had left that field, passing an unset
            ' EventArgs.
            TextBox9_Validated(Me, eParametro)
        Catch
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Recomputes every total from detPresupuestoVentas. The VAT and discount tables are reloaded
    ''' or rebuilt on each call, so their IMPORTE sums start again from zero.
    ''' </summary>
    Private Sub MakeTotales()
        '*********************************CARGA IVA**************************************
        dsIva2 = SentVentas.DsIva(Principal.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")

        '*********************************CARGA DESCUENTO**************************************
        dsDescuento = SentVentas.DsDescuento(Principal.EmpCodigo)

        creaTablaDescuento() 'Me aseguro que en la tabla del detalle existe una línea que contendrá el en descuento el porcentaje de descuento.

        '*********************************IVAS**************************************
        Dim exenta As Decimal
        Dim Gravada As Decimal
        Dim Gravada5 As Decimal
        Dim iva As Decimal
        Dim iva5 As Decimal
        Dim Canidad As Decimal
        Dim z As Integer
        Dim Descuento1 As Decimal
        Dim reglon As Integer
        Dim cantreglones As Integer = detPresupuestoVentas.Rows.Count
        Dim numaux As Decimal


        For reglon = 1 To cantreglones
            numaux = detPresupuestoVentas.Rows(reglon - 1).Item("Exenta")
            exenta = exenta + numaux
            numaux = detPresupuestoVentas.Rows(reglon - 1).Item("Gravada")
            Gravada = Gravada + numaux
            numaux = detPresupuestoVentas.Rows(reglon - 1).Item("Iva")
            iva = iva + numaux
            numaux = detPresupuestoVentas.Rows(reglon - 1).Item("Descuento")
            Descuento1 = Descuento1 + numaux
            numaux = detPresupuestoVentas.Rows(reglon - 1).Item("cantidad")
            Canidad = Canidad + numaux


            '*********************************CARGA IVA**************************************
            numaux = 0
            For z = 1 To TablaIva.Rows.Count
                ' Each line's taxed amount is added to the VAT-table row whose PORCENTAJEIVA
                ' equals the line's Poriva.
                If detPresupuestoVentas.Rows(reglon - 1).Item("Poriva") = TablaIva.Rows(z - 1).Item("PORCENTAJEIVA") Then
                    numaux = TablaIva.Rows(z - 1).Item("IMPORTE")
                    TablaIva.Rows(z - 1).Item("IMPORTE") = numaux + detPresupuestoVentas.Rows(reglon - 1).Item("Gravada")
                End If
            Next

            '*********************************CARGA DESCUENTO**************************************
            numaux = 0
            For z = 1 To TablaDescuento.Rows.Count
                ' For discounts the base is taxed plus exempt. For example, lines at 10% with
                ' Gravada 1000 and Exenta 500 add 1500 to the 10% row.
                If detPresupuestoVentas.Rows(reglon - 1).Item("PorDesc") = TablaDescuento.Rows(z - 1).Item("PORCENTAJEDESCUENTO") Then
                    numaux = TablaDescuento.Rows(z - 1).Item("IMPORTE")
                    TablaDescuento.Rows(z - 1).Item("IMPORTE") = numaux + detPresupuestoVentas.Rows(reglon - 1).Item("Gravada") + detPresupuestoVentas.Rows(reglon - 1).Item("Exenta")
                End If
            Next

        Next
        '*****************************************************
        Gravada5 = exenta + Gravada 'DISCRIMINADO 1
        ' TxtMoneda9 shows exempt plus taxed before VAT and discount.
        TxtMoneda9.Text = Gravada5
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = exenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        TxtMoneda8.Text = Gravada
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)

        '*********************************
        TxtMoneda26.Text = Canidad 'Cantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        '*********************************CARGA DESCUENTO**************************************
        Dim descuento As Decimal
        Dim porcentaje As Decimal
        Dim importe As Decimal
        descuento = 0
        ' Each rate above zero with a positive base adds round(base × rate / 100, canDecimales).
        ' For example, 1500 at 10% gives 150, and 333 at 5% with 2 decimals gives 16.65. This
        ' replaces the per-line Descuento sum gathered in the loop.
        For z = 1 To TablaDescuento.Rows.Count
            If TablaDescuento.Rows(z - 1).Item("PORCENTAJEDESCUENTO") > 0 Then
                porcentaje = TablaDescuento.Rows(z - 1).Item("PORCENTAJEDESCUENTO")
                importe = TablaDescuento.Rows(z - 1).Item("IMPORTE")
                If importe > 0 Then
                    descuento = descuento + Math.Round((importe * porcentaje) / 100, canDecimales)
                End If

            End If
        Next
        Descuento1 = descuento
        Descuento1 = Math.Round(Descuento1, canDecimales)
        TxtMoneda10.Text = Descuento1
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        ' TextBox11 = 0 means VAT is added on top, so it is shown and counted in the total. With 1
        ' the VAT is already inside Gravada, so 0 is shown and nothing is added.
        If TextBox11.Text = 0 Then ' NO
            iva = sentFuncion.Ajuste(iva, canDecimales) 'PRECIO SIN IVA
            TxtMoneda11.Text = iva
            iva5 = iva
        Else
            TxtMoneda11.Text = 0
            iva5 = 0
        End If

        iva = sentFuncion.Ajuste(iva, canDecimales)
        ' The Tag gets a dot-decimal form of the adjusted VAT: with comma-decimal formatting
        ' "1.234,56" becomes "1234.56".
        Dim i As String = iva
        i = i.Replace(".", "")
        i = i.Replace(",", ".")
        TxtMoneda11.Tag = i

        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        ' When VAT is included, the net taxed base stored in TxtMoneda8.Tag is Gravada minus VAT.
        ' For example, 1210 with 210 VAT gives 1000.
        If TextBox11.Text = 1 Then 'INCLUIDO

            numaux = Gravada - iva 'PRECIO CON IVA
        Else
            numaux = Gravada
        End If

        numaux = sentFuncion.Ajuste(numaux, canDecimales)
        Dim j As String = numaux
        j = j.Replace(".", "")
        j = j.Replace(",", ".")
        TxtMoneda8.Tag = j

        ' Example: exempt 100, taxed 1000, VAT 100 added on top and discount 50 gives a total of
        ' 1150. With VAT included, iva5 is 0 and the total is 1050.
        Gravada5 = exenta + Gravada + iva5 - Descuento1
        TxtMoneda12.Text = Gravada5 'TOTAL FACTURA
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)


    End Sub

    Private Sub creaTablaDescuento()


        ' Percentage and amount columns are Strings. MakeTotales compares and sums them through
        ' late-bound conversion, and "IMPORTE" finds the "Importe" column because column lookup
        ' ignores case.
        TablaDescuento = New DataTable("TablaDescuento")
        Dim idCat As New DataColumn("Lin", GetType(Int64))
        Dim descripcionCAT As New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim descripcionPRO As New DataColumn("Importe", GetType(String))

        TablaDescuento.Columns.Add(idCat)
        TablaDescuento.Columns.Add(descripcionCAT)
        TablaDescuento.Columns.Add(descripcionPRO)

        Dim a As Integer
        Dim i As Integer
        Dim sw As Boolean
        Dim nuevaLin As Integer
        'Buscamos si existe el descuento en la tabla de descuentos

        For i = 1 To detPresupuestoVentas.Rows.Count
            sw = False
            If TablaDescuento.Rows.Count > 0 Then ' Contiene descuentos
                For a = 1 To TablaDescuento.Rows.Count
                    If detPresupuestoVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(a - 1).Item("PORCENTAJEDESCUENTO") Then
                        sw = True
                        Exit For
                    End If
                Next
            End If

            ' One row per distinct PorDesc, numbered from 1 in Lin with a zero amount. An empty
            ' detail table leaves this table empty, so no discount is computed.
            If sw = False Then ' significa que no existe el descuento entonces lo agrego
                nuevaLin = TablaDescuento.Rows.Count + 1
                dim fila = TablaDescuento.NewRow
                fila("Lin") = nuevaLin
                TablaDescuento.Rows.Add(fila)
                TablaDescuento.Rows(nuevaLin - 1).Item("PORCENTAJEDESCUENTO") = detPresupuestoVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(nuevaLin - 1).Item("IMPORTE") = 0
            End If

        Next
    End Sub
End Class
End Namespace
