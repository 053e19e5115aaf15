' Loads exchange rates, decimal settings, the default IVA and the price-priority order into the
' sales-till form, and keeps the sale's totals boxes in step with the detail table detVentas. The
' rate and decimal routines read the currency from TextBox6 or TextBox10 and the date from
' TextBox5, so those boxes must be filled first. The loaders copy a DataSet value into a box by
' adding a binding and then clearing it, so the box keeps the value without staying bound.
' MakeTotales sums the detail rows into the totals boxes and then calls CalcularVuelto. Clicking a
' grid row reloads that line for editing.
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports SentVentasCaja
Imports Funcion
Imports SentIva

Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

#Region "Variables"
    'VARIABLE FUNCION
#End Region

#Region "Cotizacion de la moneda"
    ''' <summary>
    ''' Fills the two sale rates for the currency in TextBox6.Tag on the date in TextBox5.Text; the
    ''' four radio buttons keep the buy and sell rates in their Tag so the user can switch between
    ''' them.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            'CARGAR COTIZACION
            Dim sentMonedaReporte As New DataSet
            sentMonedaReporte = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", sentMonedaReporte, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", sentMonedaReporte, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", sentMonedaReporte, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", sentMonedaReporte, "Table.Cotizacion2Compra"))
            ' The sell rates are chosen by default, so each rate box starts from its radio
            ' button's Tag.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", sentMonedaReporte, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", sentMonedaReporte, "Table.MONEDA2"))
        Catch ex As Exception
            ' When the lookup fails, both boxes are blanked so the check in Finally raises the
            ' warning.
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        Finally
            ' Finally runs on success and on failure, so a date with no rates warns the user in
            ' both cases.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads into TxtMoneda24 the first sell rate of the given currency code on the sale date.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(moneda As Long)
        Dim sentMonedaReporte As New DataSet
        sentMonedaReporte = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        ' Binding and then clearing leaves the first row's value in Text while the box is no
        ' longer tied to the DataSet.
        TxtMoneda24.DataBindings.Add(New Binding("Text", sentMonedaReporte, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same bind-then-clear load as CotizacionMonedaProducto's sibling, but for the product's
    ''' currency held in TextBox10.Tag, into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        'CARGAR COTIZACION
        Dim sentMonedaReporte As New DataSet
        sentMonedaReporte = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", sentMonedaReporte, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
#End Region

#Region "Cantidad de Decimales"
    ''' <summary>
    ''' Sets how many decimals the amount boxes show, based on the DECIMALES value of the currency
    ''' whose NUMMONEDA is in TextBox6.Text.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        ' A zero DECIMALES value means whole amounts; any other value gives CANDECIMALESIMPORTE
        ' decimals.
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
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
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        ' These three boxes always use 2 decimals, whatever the currency.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
    End Sub
    Public Sub DecimalCotizacion()
        ' The rate boxes follow the company-wide DecimalPrincipal setting rather than the sale
        ' currency.
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalCotizacionProducto()
        ' Looks the product currency up by CODMONEDA; the DECIMALES value is converted with CBool,
        ' so any nonzero value counts as true.
        If CBool(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo)) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            ' TxtMoneda18 gets 5 decimals for a currency with decimals; in the other branch all
            ' three boxes get 2, not 0.
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If
    End Sub
    ''' <summary>
    ''' Same check as DecimalCotizacionProducto but for an explicit currency code, giving
    ''' TxtMoneda24 either CANDECIMALESIMPORTE or 0 decimals.
    ''' </summary>
    Public Sub DecimalPrecio(moneda As Long)
        If CBool(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo)) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
#End Region

#Region "Iva Predeterminado"
    ''' <summary>
    ''' Finds the default IVA code with the PRIORIDAD column, then loads that code's percentage and
    ''' coefficient into TxtMoneda22 and TxtMoneda23.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim sentIvaPredeterminado As New DataSet
            Dim sentDescIva As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            sentIvaPredeterminado = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", sentIvaPredeterminado, "Table.CODIVA"))

            ' The code must already be in TextBox12.Text, which the binding above fills; Val turns
            ' an empty box into 0.
            sentDescIva = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", sentDescIva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", sentDescIva, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlException
            MsgBox(ex.ToString)
        Finally
            ' An empty percentage box is treated as "no default IVA configured".
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
#End Region

#Region "Orden de Precio en la prioridad"
    ''' <summary>
    ''' Stores the code of the first price-priority row in TextBox14.Tag.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim sentOrdenprie As New DataSet
            TextBox14.DataBindings.Clear()
            sentOrdenprie = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", sentOrdenprie, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
            ' With Tag set to Nothing, the comparison with 0 in Finally is true in Visual Basic,
            ' so a failure also shows the warning.
            TextBox14.Tag = Nothing
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub
#End Region

#Region "DataGrid Detalle"
    Private Sub dgDetalle_KeyDown(sender As Object, e As KeyEventArgs) Handles dgDetalle.KeyDown
        ' Delete asks for confirmation first and then calls Mensaje.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", vbYesNo) = vbYes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs) Handles dgDetalle.MouseUp
        ' While saving is disabled, a click only moves focus to cmdNuevo and no line is loaded.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Dim hti As DataGrid.HitTestInfo
        Dim dg As DataGrid
        Dim ee As System.EventArgs
        Try
            dg = sender
            ' HitTest turns the click point into a grid row; column 0 of that row gives the line
            ' number stored in Linea.
            hti = dg.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
            TxtMoneda31.Text = sentFuncion.TraeCostoMasIva(TextBox9.Tag)
            TxtMoneda31.TextoSQL(TxtMoneda31.Text)
            ' Looks up the price list whose TIPOLISTA is 2 and suggests a price from it for the
            ' product in TextBox9.Tag.
            listaprecioDetalle = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", 2, EmpCodigo)
            SugerirPrecioLista(TextBox9.Tag, listaprecioDetalle)
            ' Runs the product box's validation by hand so the fields that depend on the product
            ' are refreshed; ee is never assigned, so the handler receives Nothing.
            TextBox9_Validated(Me, ee)
        Catch ex As Exception

        Finally
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Recomputes the sale totals from every row of detVentas and writes them to the totals boxes.
    ''' </summary>
    Private Sub MakeTotales()
        ' ESTA PARTE DEL PROCEDIMIENTO ES PARA OBTENER DESCUENTOS INDIVIDUALES ...
        descuentogra = 0
        descuentoexe = 0
        ' ESTA PARTE DEL PROCEDIMIENTO ES LA Q ESTA CONSULTANDO TOT. DEL PEDIDO
        Dim tBruta, tGravadas, tExentas, Ttotal, Tdescuento, Ttotal2, total, total2, bruto, tcantidad As Decimal
        Dim bruto2 As Decimal = 0
        tBruta = 0
        tGravadas = 0
        Ttotal = 0
        tExentas = 0
        Tdescuento = 0
        tcantidad = 0
        Dim i As Integer

        For i = 1 To detVentas.Rows.Count
            total = detVentas.Rows(i - 1).Item("Exenta")
            tExentas = tExentas + total
            bruto = detVentas.Rows(i - 1).Item("Gravada")
            tBruta = tBruta + bruto
            total = detVentas.Rows(i - 1).Item("Iva")
            Ttotal = Ttotal + total

            ' Rows with a 100 percent line discount are left out of all discount sums; the rest
            ' are split by IVA into taxed (Iva > 0) and exempt (Iva = 0) discounts.
            If detVentas.Rows(i - 1).Item("Iva") > 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then

                descuentogra = descuentogra + detVentas.Rows(i - 1).Item("Descuento")

            End If
            If detVentas.Rows(i - 1).Item("Iva") = 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then

                descuentoexe = descuentoexe + detVentas.Rows(i - 1).Item("Descuento")

            End If

            If detVentas.Rows(i - 1).Item("descuentolinea") <> 100 Then
                total = detVentas.Rows(i - 1).Item("Descuento")
                Tdescuento = Tdescuento + total
            End If

            total = detVentas.Rows(i - 1).Item("cantidad")
            tcantidad = tcantidad + total
            total = 0
        Next
        TxtMoneda7.Text = tExentas
        TxtMoneda8.Text = tBruta
        TxtMoneda26.Text = tcantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' ESTA PARTE DEL PROCEDIMIENTO ES PARA ENVIAR DESCUENTO

        bruto2 = 0

        Tdescuento = Math.Round(Tdescuento, 2)
        TxtMoneda10.Text = Tdescuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        total = 0
        ' Gross total = exempt + taxed + discount; for example 100 + 210 + 15 gives 325 in
        ' TxtMoneda9.
        total = tExentas + tBruta + Tdescuento
        TxtMoneda9.Text = total
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        ' redondear el iva con decimales parametrizados
        Dim tot2 As Decimal
        ' A nonzero TextBox11 value shows the IVA as 0 and leaves it out of the grand total, but
        ' Ttotal is still rounded to the currency's decimals.
        If TextBox11.Text = 0 Then
            Ttotal = Math.Round(Ttotal, canDecimales)
            TxtMoneda11.Text = Ttotal
            tot2 = Ttotal
            TxtMoneda11.Text = tot2
        Else
            Ttotal = Math.Round(Ttotal, canDecimales)
            TxtMoneda11.Text = 0
            tot2 = 0
            TxtMoneda11.Text = tot2
        End If

        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        Dim sIva As String = ""
        sIva = Ttotal
        ' The rounded IVA is turned into text in the current culture and then into a dot-decimal
        ' form, so for example "1.234,56" becomes "1234.56".
        sIva = sIva.Replace(".", "")
        sIva = sIva.Replace(",", ".")
        TxtMoneda11.Tag = sIva

        ' The Tag keeps the taxed amount less IVA plus discount, rounded to whole units; for
        ' example 1100 − 100 + 0 gives 1000. Math.Round rounds halves to the even number, so 2.5
        ' becomes 2.
        total2 = (CDec(TxtMoneda8.Text) - Ttotal) + Tdescuento
        Dim st2 As String
        'redondeo
        st2 = total2
        TxtMoneda8.Tag = Math.Round(CDec(st2), 0)
        'redondeo para sistema
        bruto = TxtMoneda7.Text
        Dim st3 As String
        st3 = bruto
        TxtMoneda7.Tag = Math.Round(CDec(st3), 0)

        ' The grand total uses tot2, so it includes IVA only when TextBox11 is 0.
        bruto = tExentas + tBruta + tot2
        TxtMoneda12.Text = bruto
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        ' Recomputed last, after the new grand total has been written.
        CalcularVuelto()
    End Sub
#Region "Crear tabla de Descuentos 15/11/2010"
    ''' <summary>
    ''' Rebuilds TablaDescuento from scratch with one row for each distinct PorDesc value in
    ''' detVentas, numbered from 1 in Lin, with Importe set to 0.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")

        Dim colum As DataColumn

        colum = New DataColumn("Lin", GetType(System.Int64))

        TablaDescuento.Columns.Add(colum)

        colum = New DataColumn("PORCENTAJEDESCUENTO", GetType(System.String))

        TablaDescuento.Columns.Add(colum)

        colum = New DataColumn("Importe", GetType(System.String))

        TablaDescuento.Columns.Add(colum)

        Dim control As Boolean = False
        Dim h As Integer
        For h = 1 To detVentas.Rows.Count
            control = False

            If TablaDescuento.Rows.Count > 0 Then
                Dim k As Integer
                For k = 1 To TablaDescuento.Rows.Count
                    ' Every existing row is checked; a single match marks the percentage as
                    ' already listed.
                    If detVentas.Rows(h - 1)("PorDesc") = TablaDescuento.Rows(k - 1)("PORCENTAJEDESCUENTO") Then

                        control = True
                    End If

                Next
            End If
            If control = False Then

                Dim f, auxlinea As Integer
                Dim Dr As DataRow

                ' Lin is the new row's position; for PorDesc values 10, 10 and 5 the table ends
                ' with rows (1, 10) and (2, 5).
                auxlinea = TablaDescuento.Rows.Count + 1
                Dr = TablaDescuento.NewRow()

                Dr("Lin") = auxlinea
                TablaDescuento.Rows.Add(Dr)

                TablaDescuento.Rows(auxlinea - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(h - 1)("PorDesc")
                TablaDescuento.Rows(auxlinea - 1)("IMPORTE") = 0
            End If

        Next

    End Sub
#End Region
End Class
End Namespace
