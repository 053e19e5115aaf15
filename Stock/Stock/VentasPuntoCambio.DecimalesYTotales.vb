' Sets how many decimals the form's amount boxes show, loads a default VAT rate and a priority
' code, and computes the sale totals from the detail rows. The decimal routines look up the
' currency's DECIMALES value and give each box either Principal.CANDECIMALESIMPORTE or zero.
' DecimalMoneda also stores that count in canDecimales, which MakeTotales and
' IvaDeLineasConDescuento use for all their rounding. MakeTotales sums the rows of detVentasPunto
' and, while cmdGrabar is enabled, writes the sale-wide discount percentage from TxtMoneda17 back
' into every row. It then fills the total boxes and finishes by calling CalcularVuelto.
Imports System.Data.SqlClient
Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    Public Sub DecimalMoneda()
        ' The lookup uses the MONEDA row whose NUMMONEDA matches TextBox6.Text for the current
        ' company, and its result is read as a number where zero means no decimals.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
        ' Every listed box gets the same count, so with CANDECIMALESIMPORTE at 2 and a non-zero
        ' DECIMALES value, all of them show 2 decimals.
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

        ' The price box keeps five decimals whatever the currency.
        txtPrecio.TxtMonedaDecimales = 5
    End Sub
    Public Sub DecimalCotizacion()
        ' DecimalPrincipal's Boolean result for the company picks either CANDECIMALESIMPORTE or
        ' zero for these four boxes.
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda30.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda29.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda30.TxtMonedaDecimales = 0
            TxtMoneda29.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalCotizacionProducto()
        ' The lookup searches by CODMONEDA using the code held in TextBox10.Tag, and its result is
        ' tested as a Boolean, so any non-zero DECIMALES value counts as true.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda33.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda33.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)
        ' This is the same lookup as above, but for the currency code passed in.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Sub IvaPredeterminado()
        Dim Ds As New DataSet
        Dim Dsdos As New DataSet
        Try
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            ' Binding the first row's CODIVA into TextBox12 is what copies the default code into
            ' the box.
            Ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", Ds, "Table.CODIVA"))
            ' The code just bound is read back with Val, so an empty box looks up code 0.
            Dsdos = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), Principal.EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", Dsdos, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", Dsdos, "Table.COHEFICIENTE"))

            ' The bindings are removed right after the values arrive, so the boxes keep them as
            ' plain text that no longer follows the datasets.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlException
            MsgBox(ex.ToString)
        Finally
            ' Finally also runs after a SqlException. An empty rate box means no default was
            ' found, so the message shows in both cases, and any other exception still propagates
            ' after it.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    Private Sub OrdenPrioridad()
        Dim Ds As New DataSet
        Try
            TextBox14.DataBindings.Clear()
            Ds = sentVentasPunto.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
            ' CODPRIORIDAD is bound to the Tag rather than the Text, so the code is held without
            ' being shown.
            TextBox14.DataBindings.Add(New Binding("tag", Ds, "Table.CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' After a failure is shown above, a Tag that was never bound compares equal to
            ' 0, so the message still shows.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub
    Private Sub dgDetalle_KeyDown(sender As Object, e As KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs) Handles dgDetalle.MouseUp
        ' While saving is disabled, a click on the grid only moves focus to cmdNuevo and no line
        ' is loaded.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
        Else
            Try
                Dim MyGrid As DataGrid = CType(sender, DataGrid)
                Dim MyHit As DataGrid.HitTestInfo
                ' HitTest turns the click position into a row, and Linea takes that row's first
                ' column before CargarLinea runs. Any exception here is swallowed, and focus
                ' always returns to TextBox9.
                MyHit = MyGrid.HitTest(e.X, e.Y)
                Linea = dgDetalle.Item(MyHit.Row, 0)
                dgDetalle.Select(MyHit.Row)
                CargarLinea()
            Catch
            Finally
                TextBox9.Focus()
            End Try
        End If
    End Sub
    Private Sub MakeTotales()
        Dim Exenta, Gravada, Iva, MontoIva, Descuento, Cantidad, Monto As Decimal
        ' These two form fields are rebuilt from zero on every call, so repeated calls never add
        ' up.
        descuentogra = 0
        descuentoexe = 0
        Dim Tamano, Fila As Integer
        Dim Sustituye, aux As String

        ' Fila counts from 1, so every row access subtracts one.
        Tamano = detVentasPunto.Rows.Count
        Fila = 1
        While Fila <= Tamano
            ' While editing, the sale-wide discount percentage is copied into each row's PorDesc.
            If cmdGrabar.Enabled = True Then
                If Val(TxtMoneda17.Text) > 0 Then
                    detVentasPunto.Rows(Fila - 1).Item("PorDesc") = TxtMoneda17.Text
                End If
            End If
            Monto = detVentasPunto.Rows(Fila - 1).Item("Exenta")
            Exenta = Exenta + Monto
            Monto = detVentasPunto.Rows(Fila - 1).Item("Gravada")
            Gravada = Gravada + Monto
            Monto = detVentasPunto.Rows(Fila - 1).Item("Iva")
            MontoIva = MontoIva + Monto
            ' A row with positive Iva adds its Descuento to descuentogra and any other row adds it
            ' to descuentoexe. For example, a row with Iva 100 and Descuento 50 adds 50 to
            ' descuentogra.
            If detVentasPunto.Rows(Fila - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + detVentasPunto.Rows(Fila - 1).Item("Descuento")
            Else
                descuentoexe = descuentoexe + detVentasPunto.Rows(Fila - 1).Item("Descuento")
            End If

            Monto = detVentasPunto.Rows(Fila - 1).Item("Descuento")
            Descuento = Descuento + Monto
            Monto = detVentasPunto.Rows(Fila - 1).Item("cantidad")
            Cantidad = Cantidad + Monto
            Monto = 0
            Fila = Fila + 1
        End While
        ' With a percentage set, the summed row discounts are replaced by that percentage of the
        ' exempt plus taxed total. For example, 20000 + 80000 at 5% gives 5000, rounded to
        ' canDecimales.
        If Val(TxtMoneda17.Text) > 0 Then
            Descuento = (Exenta + Gravada) * CDec(TxtMoneda17.Text) / 100
            Descuento = Math.Round(Descuento, canDecimales)
            If cmdGrabar.Enabled = True Then
                Fila = 0
                While Fila <= detVentasPunto.Rows.Count() - 1
                    ' Each row's discount is rounded separately, so the rows can add up to a
                    ' slightly different figure than the total computed above.
                    detVentasPunto.Rows(Fila).Item("Descuento") = Math.Round((CDec(detVentasPunto.Rows(Fila).Item("Exenta")) + CDec(detVentasPunto.Rows(Fila).Item("Gravada"))) * CDec(TxtMoneda17.Text) / 100, canDecimales)
                    Dim aux1 As Decimal = 0

                    ' Both branches take the discount off the gross price. When the rate is
                    ' non-zero and TextBox11 is 1, the VAT is then removed too: 1100 less 10% is
                    ' 990, and at a rate of 10 that gives 990 / 1.1 = 900.
                    If detVentasPunto.Rows(Fila).Item("PorIva") = "0" Then
                        aux1 = CDec(detVentasPunto.Rows(Fila).Item("PrecioVentaBruto")) - Math.Round(CDec(detVentasPunto.Rows(Fila).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100, canDecimales)
                    Else
                        aux1 = CDec(detVentasPunto.Rows(Fila).Item("PrecioVentaBruto")) - Math.Round(CDec(detVentasPunto.Rows(Fila).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100, canDecimales)

                        If TextBox11.Text = 1 Then
                            aux1 = Math.Round(aux1 / (1 + (CDec(detVentasPunto.Rows(Fila).Item("PorIva")) / 100)), canDecimales)
                        End If
                    End If

                    detVentasPunto.Rows(Fila).Item("PrecioVentaNeto") = aux1
                    Fila = Fila + 1
                End While
            End If
        End If

        TxtMoneda10.Text = Descuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        Monto = Exenta + Gravada
        TxtMoneda9.Text = Monto
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda7.Text = Exenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = Gravada
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda26.Text = Cantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' TextBox11 at 0 treats VAT as added on top of the price and 1 as included in it. Without
        ' a discount percentage, the sum of the rows' Iva values is used as it stands.
        If TextBox11.Text = 0 Then
            MontoIva = Math.Round(MontoIva, canDecimales)
            If Val(TxtMoneda17.Text) > 0 Then
                ' Each row's own rate applies to its taxed amount less the discount. Example:
                ' Gravada 110000 at 10% with a 10% discount gives (110000 - 11000) * 10 / 100 = 9900.
                MontoIva = IvaDeLineasConDescuento(False)
                MontoIva = Math.Round(MontoIva, canDecimales)
            End If
            TxtMoneda11.Text = MontoIva
            Iva = MontoIva
        Else
            If Val(TxtMoneda17.Text) > 0 Then
                ' In the included case, Gravada 110000 at 10% with a 10% discount gives (110000 -
                ' 11000) * 10 / 110 = 9000. Rounding to 0 first makes the VAT a whole number
                ' before canDecimales applies.
                MontoIva = IvaDeLineasConDescuento(True)
                MontoIva = Math.Round(MontoIva, 0)
                MontoIva = Math.Round(MontoIva, canDecimales)
            End If
            MontoIva = Math.Round(MontoIva, canDecimales)
            TxtMoneda11.Text = MontoIva
            Iva = MontoIva
        End If
        TxtMoneda11.Text = Iva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        MontoIva = Math.Round(MontoIva, canDecimales)
        aux = MontoIva
        ' Dots are dropped and commas turned into dots, so a text such as 1234,5 is stored in the
        ' Tag as 1234.5.
        Sustituye = aux.Replace(".", "")
        Sustituye = Sustituye.Replace(",", ".")
        TxtMoneda11.Tag = Sustituye

        Dim AuxTotal As Decimal
        ' When VAT is included, the net taxed amount is Gravada minus its VAT, for example 110000
        ' - 10000 = 100000.
        If TextBox11.Text = 1 Then
            AuxTotal = Gravada - MontoIva
        Else
            AuxTotal = Gravada
        End If
        AuxTotal = Math.Round(AuxTotal, canDecimales)
        aux = AuxTotal
        Sustituye = aux.Replace(".", "")
        Sustituye = Sustituye.Replace(",", ".")
        TxtMoneda8.Tag = Sustituye


        Dim Entregado As Decimal = TxtMoneda31.Text

        ' What remains is the gross total less the discount and the amount in TxtMoneda31. For
        ' example, 100000 - 5000 - 50000 = 45000.
        Monto = Exenta + Gravada - Descuento - Entregado

        TxtMoneda12.Text = Monto
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' CalcularVuelto runs only after TxtMoneda12 holds the new balance.
        CalcularVuelto()
    End Sub

    ''' <summary>
    ''' The VAT of the lines once the sale's discount percentage (TxtMoneda17) is taken off each
    ''' line's taxed amount, at each line's own rate: added on top of the price, or included in it
    ''' when ivaIncluido.
    ''' </summary>
    Private Function IvaDeLineasConDescuento(ByVal ivaIncluido As Boolean) As Decimal
        Dim total As Decimal = 0
        For Each fila As DataRow In detVentasPunto.Rows
            Dim gravada As Decimal = CDec(fila("Gravada"))
            Dim porIva As Decimal = CDec(fila("PorIva"))
            ' The discount is rounded per row before the rate applies, and the divisor is 100 +
            ' rate when VAT is included and 100 otherwise. For example, Gravada 110000 at 10% with
            ' a 10% discount adds 9000 when included and 9900 when added on top.
            total += (gravada - Math.Round(gravada * CDec(TxtMoneda17.Text) / 100, canDecimales)) * porIva / If(ivaIncluido, 100 + porIva, 100)
        Next
        Return total
    End Function
End Class
End Namespace
