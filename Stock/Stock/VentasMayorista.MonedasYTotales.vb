' Sets the decimal places of the form's amount boxes from currency lookups, loads a product
' exchange rate, the default IVA and the price priority into controls, reloads a detail line when
' the grid is clicked, and recomputes the totals from the detVentas table. Lookup results reach
' the controls by adding a data binding, which copies the current row's value into the control,
' and usually clearing that binding right away. MakeTotales rounds IVA with canDecimales, so its
' figures follow whichever currency DecimalMoneda last applied. MakeTotales and creaTablaDescuento
' both read detVentas and write form-level state: descuentogra, descuentoexe and TablaDescuento.
Imports vb = Microsoft.VisualBasic
Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads Cotizacion1Venta for the currency in TextBox10.Tag and the value in TextBox5 into
    ''' TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim data As DataSet = New DataSet
        data = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", data, "Table.Cotizacion1Venta"))
        ' Clearing right after the binding is added keeps the copied value but detaches the box,
        ' so later edits do not flow back into the dataset.
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Looks up the currency numbered in TextBox6. A DECIMALES value of zero means whole amounts,
    ''' and any other value gives CANDECIMALESIMPORTE places to the totals boxes.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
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
        ' These three boxes keep 2 decimals whatever the currency.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
    End Sub
    ''' <summary>
    ''' The rate boxes 1 and 2 follow the company-wide DecimalPrincipal setting rather than any
    ''' currency.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalCotizacionProducto()
        ' This is the same lookup as in DecimalMoneda, but keyed by CODMONEDA. A True result gives
        ' CANDECIMALESIMPORTE places to 15 and 28 and 5 places to 18, and otherwise all three fall
        ' back to 2.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If
    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = True Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            ' Unlike the product boxes, a currency without decimals sets TxtMoneda24 to 0 places,
            ' not 2.
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Sub IvaPredeterminado()
        Try
            Dim dsIvaPredeterminado As DataSet = New DataSet
            Dim dsDescripcionPredeterminado As DataSet = New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ' Picks the IVA code by PRIORIDAD. The binding on TextBox12 stays attached, unlike the
            ' two rate boxes below.
            dsIvaPredeterminado = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", dsIvaPredeterminado, "Table.CODIVA"))
            ' Val returns 0 when TextBox12 stayed empty, so the description lookup then runs with
            ' code 0.
            dsDescripcionPredeterminado = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsDescripcionPredeterminado, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dsDescripcionPredeterminado, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            ' An empty percentage means no default IVA was loaded, whether the result was empty or
            ' a SQL error was caught.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try
            Dim dsOrdenPrioridad As DataSet = New DataSet
            TextBox14.DataBindings.Clear()
            dsOrdenPrioridad = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' The priority code is bound to Tag, not Text, and that binding is left attached.
            TextBox14.DataBindings.Add(New Binding("tag", dsOrdenPrioridad, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)

        Finally
            ' A failed load leaves Tag as Nothing. Nothing = 0 is True in late-bound
            ' comparison, so the message appears then as well.
            If TextBox14.Tag = 0 Then Mensaje("No existe orden en Precio Prioridad, por favor verifique")
        End Try
    End Sub
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' 6 is the value of MsgBoxResult.Yes.
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = 6 Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' While saving is disabled, a click on the grid only moves focus to cmdNuevo.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
        Else
            Dim myGrid As DataGrid
            ' An exception in any step below stops the remaining steps with no message, and the
            ' steps that already ran stay applied.
            Try
                myGrid = CType(sender, DataGrid)
                ' Column 0 of the row under the pointer is taken as the line number that
                ' CargarLinea loads.
                Dim myHitTest As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
                Linea = dgDetalle(myHitTest.Row, 0)
                dgDetalle.Select(myHitTest.Row)
                CargarLinea()
                TxtMoneda31.Text = sentFuncion.TraeCostoMasIva(TextBox9.Tag)
                TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                ' Gets the list of type 2 and suggests a price from it for the line's product in
                ' TextBox9.Tag. The product validation is then run directly, as if the box had
                ' been left.
                listaprecioDetalle = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", 2, EmpCodigo)
                SugerirPrecioLista(TextBox9.Tag, listaprecioDetalle)
                TextBox9_Validated(Me, Nothing)
            Catch
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sums Exenta, Gravada, Iva, discounts and quantities over every detVentas row. It then writes
    ''' the exempt, taxed, discount, gross, IVA, subtotal and grand-total boxes and tags.
    ''' </summary>
    Private Sub MakeTotales()
        descuentogra = 0
        descuentoexe = 0
        Dim Total, TotalDescuento, Total_Descuento As Decimal
        Dim Total_Exenta, Total_Gravada, Sub_Total As Decimal
        Dim Total_Exe, Total_Gra, Sub_Exe, Total_Sub, Total_desc As Decimal
        Dim TotalCantidad, detcantidad, Total_Iva As Decimal
        Dim mtoTotalDescuento, montoTotal, mtoTotal, mtoSubTotal, mtoDescuento, mtoIva As Decimal
        Dim i As Integer
        Dim ValordetExenta, ValorDetGravada, Resultado, Resultado_Exenta, Resultado_Gravada, Resultado_SubTotal, Resultado_IVA As Decimal
        Dim Valor, ValorIva, ValordetCantidad As Decimal
        Dim r, s, t As String
        For i = 1 To detVentas.Rows.Count
            ValordetExenta = detVentas.Rows(i - 1).Item("Exenta")
            Total_Exenta = Total_Exenta + ValordetExenta
            ValorDetGravada = detVentas.Rows(i - 1).Item("Gravada")
            Total_Gravada = Total_Gravada + ValorDetGravada
            Valor = detVentas.Rows(i - 1).Item("Iva")
            Total_Iva = Total_Iva + Valor
            ' And does not short-circuit, so both columns are read for every row. A row whose line
            ' discount is 100 adds nothing to any discount sum.
            If detVentas.Rows(i - 1).Item("Iva") > 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                descuentogra = descuentogra + detVentas.Rows(i - 1).Item("Descuento")
            End If
            If detVentas.Rows(i - 1).Item("Iva") = 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                descuentoexe = descuentoexe + detVentas.Rows(i - 1).Item("Descuento")
            End If

            If detVentas.Rows(i - 1).Item("descuentolinea") <> 100 Then
                ValorDetGravada = detVentas.Rows(i - 1).Item("Descuento")
                Total_desc = Total_desc + ValorDetGravada
            End If
            ValordetCantidad = detVentas.Rows(i - 1).Item("cantidad")
            detcantidad = detcantidad + ValordetCantidad
            ValordetCantidad = 0
            ValordetExenta = 0
            ValorDetGravada = 0
            Valor = 0
        Next i
        TxtMoneda7.Text = Total_Exenta
        TxtMoneda8.Text = Total_Gravada
        TxtMoneda26.Text = detcantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        Total = 0
        Total_desc = Math.Round(Total_desc, 2)
        TxtMoneda10.Text = Total_desc
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        Resultado_Gravada = 0
        ' Adds the discount back onto the line amounts. For example, Exenta 100, Gravada 121 and
        ' discount 10 give 231.
        Resultado_Gravada = Total_Exenta + Total_Gravada + Total_desc
        TxtMoneda9.Text = Resultado_Gravada
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        ' When TextBox11 is non-zero, IVA is shown as 0 and left out of the grand total. Total_Iva
        ' is still rounded and used for the tag and the subtotal. CDbl throws on non-numeric text.
        If CDbl(TextBox11.Text) = 0 Then
            Total_Iva = Math.Round(Total_Iva, canDecimales)
            TxtMoneda11.Text = Total_Iva
            ValorIva = Total_Iva
        Else
            Total_Iva = Math.Round(Total_Iva, canDecimales)
            TxtMoneda11.Text = 0
            ValorIva = 0
        End If
        TxtMoneda11.Text = ValorIva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        r = Total_Iva
        ' With a comma decimal separator, this turns text such as 1.234,56 into 1234.56 for the
        ' tag.
        r = r.Replace(".", "")
        r = r.Replace(",", ".")
        TxtMoneda11.Tag = r
        ' TxtMoneda8 still holds the plain Total_Gravada here, because its TextoSQL call comes at
        ' the end. For example, 121 minus IVA 21 plus discount 10 gives 110.
        Resultado_SubTotal = (CDec(TxtMoneda8.Text) - Total_Iva) + Total_desc
        t = Resultado_SubTotal
        ' Math.Round rounds midpoints to even, so 110.5 stores 110 and 111.5 stores 112.
        TxtMoneda8.Tag = Math.Round(CDec(t), 0)
        TotalCantidad = CDec(TxtMoneda7.Text)
        s = TotalCantidad
        TxtMoneda7.Tag = Math.Round(CDec(s), 0)
        ' Unlike TxtMoneda9, this total leaves out the discount. For example, 100 + 121 + IVA 21
        ' gives 242, or 221 when TextBox11 is non-zero.
        Resultado_IVA = Total_Exenta + Total_Gravada + ValorIva
        TxtMoneda12.Text = Resultado_IVA
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub
    ''' <summary>
    ''' Replaces TablaDescuento with one row per distinct PorDesc value in detVentas, in first-seen
    ''' order, numbered from 1 in Lin with Importe 0. For example, rates 5, 10, 5 give rows (1, 5,
    ''' 0) and (2, 10, 0).
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim PorcentajeDescuento As New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim Importe As New DataColumn("Importe", GetType(String))
        TablaDescuento.Columns.Add(Lin)
        TablaDescuento.Columns.Add(PorcentajeDescuento)
        TablaDescuento.Columns.Add(Importe)
        Dim Esta As Boolean = False
        Dim i, j As Integer
        Dim fila As DataRow
        Dim fila_actual As Integer
        For i = 1 To detVentas.Rows.Count
            Esta = False
            If TablaDescuento.Rows.Count > 0 Then
                For j = 1 To TablaDescuento.Rows.Count
                    ' The comparison is late-bound against a string column, and the scan continues
                    ' after a match.
                    If detVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(j - 1).Item("PORCENTAJEDESCUENTO") Then
                        Esta = True
                    End If
                Next
            End If
            If Esta = False Then
                fila_actual = TablaDescuento.Rows.Count + 1
                fila = TablaDescuento.NewRow
                fila("Lin") = fila_actual
                ' The row is added first and then filled through index fila_actual - 1. That index
                ' is its position, because rows are only ever appended.
                TablaDescuento.Rows.Add(fila)
                TablaDescuento.Rows(fila_actual - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(fila_actual - 1).Item("IMPORTE") = 0
            End If
        Next
    End Sub
End Class
End Namespace
