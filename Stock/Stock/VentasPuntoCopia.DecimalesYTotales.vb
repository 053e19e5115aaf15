' Sets how many decimals the sale form's amount boxes show, based on the currency. It also loads
' the default VAT rate and price priority, handles clicks on the detail grid, and recomputes the
' sale totals from the detail table detVentasPunto. DecimalMoneda sets canDecimales, which
' MakeTotales uses for all of its rounding, so it has to run before totals are computed in a given
' currency. MakeTotales adds up the rows and applies the discount percentage in TxtMoneda17 while
' cmdGrabar is enabled. It derives VAT through IvaDeLineasConDescuento when a discount applies,
' writes the results into the TxtMoneda boxes, and finishes by calling CalcularVuelto.
Imports MetroFramework
Imports Funcion
Imports System.Data
Imports System.Data.SqlClient
Imports WinPopup
Imports sentMantenimientoPrecio
Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    Sub DecimalMoneda()
        ' DECIMALES is read from the MONEDA row whose NUMMONEDA matches TextBox6. Zero means the
        ' currency has no decimals; any other value gives the amount boxes CANDECIMALESIMPORTE
        ' places.
        decimales = CInt((sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)))
        If decimales = 0 Then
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
        ' The unit price keeps 5 decimals whatever the currency.
        txtPrecio.TxtMonedaDecimales = 5
    End Sub

    Sub DecimalCotizacion()
        ' These quotation boxes follow the company's main-currency setting, not the currency in
        ' TextBox6.
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda30.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda29.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda30.TxtMonedaDecimales = 0
            TxtMoneda29.TxtMonedaDecimales = 0
        End If
    End Sub

    Sub DecimalCotizacionProducto()
        ' The looked-up DECIMALES value is used as a condition. A nonzero value for the currency
        ' code held in TextBox10.Tag gives the product quotation boxes CANDECIMALESIMPORTE places.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda33.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda33.TxtMonedaDecimales = 0
        End If
    End Sub

    Sub DecimalPrecio(ByVal moneda As Long)
        ' Same test as above, for the currency passed in; only TxtMoneda24 is affected.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If

    End Sub

    Private Sub IvaPredeterminado()
        Try
            Dim dsCodIva As New DataSet
            Dim dsCodIvaRec As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ' The default VAT code is picked with PRIORIDAD as the ordering column, and its CODIVA
            ' goes into TextBox12 through a binding.
            dsCodIva = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsCodIva, "Table.CODIVA"))
            ' Reading TextBox12.Text right after binding it picks up the bound code. Val turns
            ' empty text into 0.
            dsCodIvaRec = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsCodIvaRec, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsCodIvaRec, "Table.COHEFICIENTE"))
            ' Clearing the bindings right after adding them keeps the pushed percentage and
            ' coefficient as plain text. Later edits to these boxes are then not written back into
            ' the dataset.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlException
            MsgBox(ex.ToString)
        Finally
            ' This runs even after an SqlException, so a failed lookup also shows the warning.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim dsCodPrioridad As New DataSet
            TextBox14.DataBindings.Clear()
            dsCodPrioridad = sentVentasPunto.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' The priority code is bound to Tag rather than Text, so it is kept out of view.
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("tag", dsCodPrioridad, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' A Tag left as Nothing also compares equal to 0 here, so a failure shown above still
            ' shows the warning.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        ' Pressing Delete asks for confirmation; answering Yes shows a message.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub


    Private Sub dgDetalle_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' With cmdGrabar disabled, clicks in the grid only move focus to cmdNuevo.
        If cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
        Else
            Try
                Dim myDg As DataGrid = DirectCast(sender, DataGrid)
                Dim HTI As DataGrid.HitTestInfo = myDg.HitTest(e.X, e.Y)
                ' Column 0 of the clicked row becomes Linea, which CargarLinea then loads. Any
                ' exception, such as from a click off the rows, is swallowed by the empty Catch,
                ' and focus still goes to TextBox9.
                Me.Linea = (dgDetalle.Item(HTI.Row, 0))
                dgDetalle.Select(HTI.Row)
                CargarLinea()
            Catch
            Finally
                TextBox9.Focus()
            End Try
        End If
    End Sub

    Private Sub MakeTotales()
        Dim tBruto As Decimal = 0
        Dim tIva As Decimal = 0
        Dim tNeto As Decimal = 0
        Dim tCantidad As Decimal = 0
        Dim tNetoFormat As Decimal = 0
        Dim porcDescuento As Decimal = 0
        Dim tBrutoExento As Decimal = 0
        Dim tIvaExento As Decimal = 0
        Dim tNetoExento As Decimal = 0
        Dim cantCantidad As Decimal = 0
        Dim cantRecorrido As Integer
        Dim detVentasPuntoCount As Integer
        Dim TotaldescuentoExento As Decimal
        Dim TotaldescuentoGravado As Decimal
        Dim cantDescuento As Decimal = 0
        Dim tPrecioVenta As Decimal = 0
        Dim stotalStr As String = Nothing
        Dim sexentaStr As String = Nothing
        Dim vTotalSIva As Decimal = 0
        Dim vIva As Decimal = 0
        Dim vTotal As Decimal = 0
        Dim vTotalDescuento As Decimal = 0
        Dim vExenta As Decimal = 0
        Dim vGravadas As Decimal = 0
        Dim vExentaFor As Decimal
        Dim vIvaFor As Decimal
        Dim vGravadoFor As Decimal
        Dim vExentaStr As String
        Dim vIvaStr As String
        Dim vGravadoStr As String
        Dim tIvaFor As Decimal
        ' These two fields are reset so each call sums them afresh. Discounts of rows with VAT
        ' above zero go into descuentogra, the rest into descuentoexe.
        descuentogra = 0
        descuentoexe = 0
        detVentasPuntoCount = detVentasPunto.Rows.Count
        For cantRecorrido = 1 To detVentasPuntoCount
            ' While the sale is editable, a positive percentage in TxtMoneda17 overwrites each
            ' row's PorDesc.
            If cmdGrabar.Enabled = True Then
                If Val(TxtMoneda17.Text) > 0 Then
                    detVentasPunto.Rows(cantRecorrido - 1).Item("PorDesc") = TxtMoneda17.Text
                End If
            End If
            cantCantidad = detVentasPunto.Rows(cantRecorrido - 1).Item("Exenta")
            tBrutoExento = tBrutoExento + cantCantidad
            cantCantidad = detVentasPunto.Rows(cantRecorrido - 1).Item("Gravada")
            tBruto = tBruto + cantCantidad
            cantCantidad = detVentasPunto.Rows(cantRecorrido - 1).Item("Iva")
            tIva = tIva + cantCantidad

            If detVentasPunto.Rows(cantRecorrido - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + detVentasPunto.Rows(cantRecorrido - 1).Item("Descuento")
            Else
                descuentoexe = descuentoexe + detVentasPunto.Rows(cantRecorrido - 1).Item("Descuento")
            End If

            cantDescuento = detVentasPunto.Rows(cantRecorrido - 1).Item("Descuento")
            ' With no percentage, porcDescuento ends up as the plain sum of the rows' Descuento
            ' amounts.
            porcDescuento = porcDescuento + cantDescuento
            cantCantidad = detVentasPunto.Rows(cantRecorrido - 1).Item("cantidad")
            tCantidad = tCantidad + cantCantidad
            cantCantidad = 0
        Next
        If Val(TxtMoneda17.Text) > 0 Then
            ' The percentage replaces the summed row discounts. Example: exempt 500 plus taxed
            ' 1100 at 10% gives 160.
            porcDescuento = ((tBrutoExento + tBruto) * CDec(TxtMoneda17.Text)) / 100
            porcDescuento = Math.Round(porcDescuento, canDecimales)
            If cmdGrabar.Enabled = True Then
                For cantRecorrido = 0 To detVentasPunto.Rows.Count - 1
                    ' Each row's discount is rebuilt from its own exempt plus taxed amounts, so
                    ' the rows are rounded one by one.
                    detVentasPunto.Rows(cantRecorrido).Item("Descuento") = Math.Round(((CDec(detVentasPunto.Rows(cantRecorrido).Item("Exenta")) + CDec(detVentasPunto.Rows(cantRecorrido).Item("Gravada"))) * CDec(TxtMoneda17.Text)) / 100, canDecimales)
                    Dim cantPrecioVenta As Decimal = 0
                    If detVentasPunto.Rows(cantRecorrido).Item("PorIva") = "0" Then
                        cantPrecioVenta = CDec(detVentasPunto.Rows(cantRecorrido).Item("PrecioVentaBruto")) - Math.Round((CDec(detVentasPunto.Rows(cantRecorrido).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text)) / 100, canDecimales)
                    Else
                        cantPrecioVenta = CDec(detVentasPunto.Rows(cantRecorrido).Item("PrecioVentaBruto")) - Math.Round((CDec(detVentasPunto.Rows(cantRecorrido).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text)) / 100, canDecimales)
                        ' When TextBox11 is 1, prices include VAT, so the net price loses its VAT.
                        ' Example: gross 1100 with a 10% discount gives 990, and 990 / 1.10 at a
                        ' 10% rate gives 900.
                        If TextBox11.Text = 1 Then
                            cantPrecioVenta = Math.Round(cantPrecioVenta / (1 + (CDec(detVentasPunto.Rows(cantRecorrido).Item("PorIva")) / 100)), canDecimales)
                        End If
                    End If

                    detVentasPunto.Rows(cantRecorrido).Item("PrecioVentaNeto") = cantPrecioVenta
                Next
            End If
        End If

        TxtMoneda10.Text = porcDescuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        tNeto = tBrutoExento + tBruto
        TxtMoneda9.Text = tNeto
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = tBrutoExento
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        TxtMoneda8.Text = tBruto
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)

        TxtMoneda26.Text = tCantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' When TextBox11 is 0, VAT is added on top. Without a discount, the VAT is the rounded sum
        ' of the rows' Iva.
        If TextBox11.Text = 0 Then
            tIva = Math.Round(tIva, canDecimales)
            If Val(TxtMoneda17.Text) > 0 Then
                ' Each row's own rate applies to its taxed amount less the discount. Example:
                ' taxed 1100 at 10% with a 10% discount gives (1100 - 110) * 10 / 100 = 99.
                tIva = IvaDeLineasConDescuento(False)
                tIva = Math.Round(tIva, canDecimales)
            End If

            TxtMoneda11.Text = tIva
            tIvaFor = tIva
        Else
            If Val(TxtMoneda17.Text) > 0 Then
                tIva = IvaDeLineasConDescuento(True)
                ' Rounding to 0 places makes the included VAT a whole amount, so the second
                ' rounding does not change it. Example: 90.9 becomes 91.
                tIva = Math.Round(tIva, 0)
                tIva = Math.Round(tIva, canDecimales)
            End If
            tIva = Math.Round(tIva, canDecimales)
            TxtMoneda11.Text = tIva
            tIvaFor = tIva
        End If

        TxtMoneda11.Text = tIvaFor
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        tIva = Math.Round(tIva, canDecimales)
        stotalStr = tIva
        ' The text form of the decimal loses its dots, and its comma becomes a dot. Example:
        ' "99,5" becomes "99.5", stored in Tag for SQL use.
        stotalStr = stotalStr.Replace(".", "")
        stotalStr = stotalStr.Replace(",", ".")
        TxtMoneda11.Tag = stotalStr

        ' With VAT included, the taxed base is the taxed amount minus its VAT. Example: 1100 less
        ' 100 gives 1000.
        If TextBox11.Text = 1 Then
            vGravadas = tBruto - tIva
        Else
            vGravadas = tBruto
        End If
        vGravadas = Math.Round(vGravadas, canDecimales)
        sexentaStr = vGravadas
        sexentaStr = sexentaStr.Replace(".", "")
        sexentaStr = sexentaStr.Replace(",", ".")
        TxtMoneda8.Tag = sexentaStr


        vTotalDescuento = CDec(TxtMoneda31.Text)

        ' The final total is exempt plus taxed, minus the percentage or row discounts, minus the
        ' amount typed in TxtMoneda31. Example: 1600 - 160 - 40 = 1400.
        tNeto = ((tBrutoExento + tBruto) - porcDescuento) - vTotalDescuento
        TxtMoneda12.Text = tNeto
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)


        ' Change is recalculated only after TxtMoneda12 holds the new total.
        CalcularVuelto()
    End Sub

    ''' <summary>
    ''' The VAT of the lines once the sale's discount percentage (TxtMoneda17) is taken off each
    ''' line's taxed amount, at each line's own rate: added on top of the price, or included in it
    ''' when ivaIncluido.
    ''' </summary>
    Private Function IvaDeLineasConDescuento(ByVal ivaIncluido As Boolean) As Decimal
        ' The result is left unrounded; MakeTotales rounds it.
        Dim total As Decimal = 0
        For Each fila As DataRow In detVentasPunto.Rows
            Dim gravada As Decimal = CDec(fila("Gravada"))
            Dim porIva As Decimal = CDec(fila("PorIva"))
            ' Rows with PorIva 0 add nothing. Example for VAT included: taxed 1100 at 10% with a
            ' 10% discount gives (1100 - 110) * 10 / 110 = 90.
            total += (gravada - Math.Round(gravada * CDec(TxtMoneda17.Text) / 100, canDecimales)) * porIva / If(ivaIncluido, 100 + porIva, 100)
        Next
        Return total
    End Function


End Class
End Namespace
