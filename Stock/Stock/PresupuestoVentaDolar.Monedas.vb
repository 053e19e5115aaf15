' Sets up the sales quote form's currency, exchange rate, VAT and price-priority defaults, and
' works out the quote totals from the detail table. The default-currency routines put the currency
' into TextBox6 and its code into codmoneda. They then set decimal places for the rate fields and
' the totals fields, and load the day's rates for the date in TextBox5. MakeTotales first rebuilds
' TablaDescuento through creaTablaDescuento, then walks detPresupuestoVentas once. It writes
' exempt, taxed, VAT, discount, item-count and subtotal figures into the TxtMoneda fields and the
' form's shared totals tables.
Option Compare Text

Namespace stock
Partial Public Class PresupuestoVentaDolar
    Inherits System.Windows.Forms.Form

    'orden de linea de

    Private Sub MonedaPredeterminadaDetalle()
        ' Any failure in the lookup, the binding or the three follow-up calls lands in the Catch,
        ' which blanks the currency fields and sets the Tag to 0.
        Try
            Dim Ds2 As New DataSet

            ' Predeterminado is asked for the MONEDA row ordered by PRIORIDAD. The bindings below
            ' show the first row's description, number and code.
            Ds2 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            'obtener la descripcion de la denominacion
            Me.TextBox6.DataBindings.Clear()
            Me.Label21.DataBindings.Clear()

            Me.Label21.DataBindings.Add(New Binding("Text", Ds2, "Table.DESMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", Ds2, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", Ds2, "Table.CODMONEDA"))
            ' codmoneda must be taken after the Tag binding is added, and the three calls below
            ' read TextBox6, so this order has to be kept.
            codmoneda = Me.TextBox6.Tag

            Call DecimalCotizacion()
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
            Me.TextBox6.Tag = 0
            Me.TextBox6.Text = ""
            Me.Label21.Text = ""
        Finally
        End Try
    End Sub
    Private Sub MonedaPredeterminadaMayorista()
        Try

            ' The wholesale default is fixed to the currency numbered DL. Its code and description
            ' are looked up by NUMMONEDA rather than by priority.
            Me.TextBox6.Text = "DL"
            Me.TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text.Trim, Principal.EmpCodigo, True)
            Me.Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text.Trim, Principal.EmpCodigo, True)

            codmoneda = Me.TextBox6.Tag

            Call DecimalCotizacion()
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
            Me.TextBox6.Tag = 0
            Me.TextBox6.Text = ""
            Me.Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim Ds2 As New DataSet
            ' Rates are fetched for the currency code in TextBox6.Tag on the date typed in
            ' TextBox5, so both must be set before this is called.
            Ds2 = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, Me.TextBox6.Tag, Me.TextBox5.Text)

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()
            Me.rbCotizacion2Venta.DataBindings.Clear()
            Me.rbCotizacion1Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Clear()
            Me.rbCotizacion2Compra.DataBindings.Clear()

            Me.rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", Ds2, "Table.Cotizacion1Venta"))
            Me.rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", Ds2, "Table.Cotizacion1Compra"))
            Me.rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", Ds2, "Table.Cotizacion2Venta"))
            Me.rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", Ds2, "Table.Cotizacion2Compra"))

            ' Each Venta button is checked and its bound Tag is copied into the rate field, so the
            ' sale rate is the one shown by default for both rates.
            Me.rbCotizacion1Venta.Checked = True
            Me.TxtMoneda1.Text = rbCotizacion1Venta.Tag
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.rbCotizacion2Venta.Checked = True
            Me.TxtMoneda2.Text = rbCotizacion2Venta.Tag
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            Me.TextBox15.DataBindings.Add(New Binding("Tag", Ds2, "Table.MONEDA1"))
            Me.TextBox16.DataBindings.Add(New Binding("Tag", Ds2, "Table.MONEDA2"))
        Catch
        Finally
            ' This runs even after a swallowed exception, so a failed lookup also ends with the
            ' missing-rate warning whenever either rate field is empty.
            If Me.TxtMoneda1.Text.Length = 0 Or Me.TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaPrecio(Moneda As Long)
        Dim Ds2 As New DataSet
        Ds2 = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, Moneda, Me.TextBox5.Text)

        Me.TxtMoneda24.DataBindings.Clear()
        ' The binding is added only to copy the first row's Cotizacion1Venta into Text. It is then
        ' cleared so the field no longer follows the dataset.
        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", Ds2, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()

        Me.TxtMoneda24.TextoSQL(Me.TxtMoneda24.Text)
    End Sub
    Public Sub CotizacionMonedaProducto()
        Dim Ds2 As New DataSet
        ' Same copy-then-unbind step as CotizacionMonedaPrecio, but for the product's currency
        ' code kept in TextBox10.Tag.
        Ds2 = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, Me.TextBox10.Tag, Me.TextBox5.Text)

        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", Ds2, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()

        Me.TxtMoneda15.TextoSQL(Me.TxtMoneda15.Text)

    End Sub

    Public Sub DecimalMoneda()

        ' DECIMALES is looked up by the currency number shown in TextBox6, not by the code in its
        ' Tag.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, Principal.EmpCodigo, True)

        ' A currency flagged with 0 gets whole amounts. Any other value uses the company-wide
        ' CANDECIMALESIMPORTE. MakeTotales rounds with the resulting canDecimales.
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If

        Me.TxtMoneda4.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda5.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda6.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda7.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda8.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda9.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda10.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda11.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda12.TxtMonedaDecimales = canDecimales
        Me.TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        Me.TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        Me.TxtMonedaTemp3.TxtMonedaDecimales = canDecimales
        Me.txtPrecio.TxtMonedaDecimales = canDecimales
    End Sub

    Public Sub DecimalCotizacion()
        ' The two rate fields follow the company's DecimalPrincipal setting, not the selected
        ' currency's DECIMALES flag.
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) Then
            Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = 0
            Me.TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalCotizacionProducto()

        ' The product currency's DECIMALES flag is read by CODMONEDA. When it is set, TxtMoneda18
        ' always gets 5 places, whatever CANDECIMALESIMPORTE is.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox10.Tag, Principal.EmpCodigo, True) Then
            Me.TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            Me.TxtMoneda18.TxtMonedaDecimales = 5
        Else
            Me.TxtMoneda15.TxtMonedaDecimales = 0
            Me.TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalPrecio(Moneda As Long)
        ' Same rule as DecimalCotizacionProducto, applied to the price-rate field for the currency
        ' code passed in.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Moneda, Principal.EmpCodigo, True) Then
            Me.TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub

    Private Sub IvaPredeterminado()

        Try
            Dim Ds As New DataSet
            Dim Ds2 As New DataSet
            Me.TextBox12.DataBindings.Clear()
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()

            ' The default VAT is the IVA row chosen by PRIORIDAD. Its code is then used to fetch
            ' the percentage and coefficient.
            Ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")

            Me.TextBox12.DataBindings.Add(New Binding("Text", Ds, "Table.CODIVA"))
            Ds2 = sentIva.DsRecorrerDescripcion2(Val(Me.TextBox12.Text), Principal.EmpCodigo)
            Me.TxtMoneda22.DataBindings.Add(New Binding("Text", Ds2, "Table.PORCENTAJEIVA"))
            Me.TxtMoneda23.DataBindings.Add(New Binding("Text", Ds2, "Table.COHEFICIENTE"))

            ' Clearing after adding leaves the copied percentage and coefficient in place as plain
            ' text.
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()

            Me.TxtMoneda22.TextoSQL(Me.TxtMoneda22.Text)
            Me.TxtMoneda23.TextoSQL(Me.TxtMoneda23.Text)

        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString())
        Finally
            If Me.TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try

    End Sub

    Private Sub OrdenPrioridad()
        Try

            Dim Ds As New DataSet
            Me.TextBox14.DataBindings.Clear()
            Ds = sentPresupuestoVenta.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
            ' The first priority code ends up in the Tag; nothing is bound to Text.
            Me.TextBox14.DataBindings.Add(New Binding("tag", Ds, "Table.CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' A Tag left at Nothing also compares equal to 0 in Visual Basic, so a failed load
            ' gives this warning as well.
            If Me.TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        ' After confirmation this handler only shows a message; no row is removed from
        ' detPresupuestoVentas.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim Grilla As System.Windows.Forms.DataGrid
        Dim Posicion As System.Windows.Forms.DataGrid.HitTestInfo
        Dim ev As System.EventArgs

        ' While saving is disabled the quote is not in edit mode, so a click on the grid moves
        ' focus to the New button instead of loading a line.
        If Not Me.cmdGrabar.Enabled Then
            Me.cmdNuevo.Focus()
        Else
            Try
                Grilla = CType(sender, System.Windows.Forms.DataGrid)
                ' A click outside any row gives Row = -1, and the indexer then throws. The empty
                ' Catch silently ignores that click.
                Posicion = Grilla.HitTest(e.X, e.Y)
                ' Column 0 of the clicked row holds the line number that CargarLinea uses to load
                ' that line for editing.
                Me.Linea = dgDetalle(Posicion.Row, 0)
                dgDetalle.Select(Posicion.Row)
                Call CargarLinea()
                ' ev is never assigned, so the validation handler receives Nothing as its event
                ' arguments.
                Call TextBox9_Validated(Me, ev)
            Catch
            Finally
            End Try
        End If
    End Sub

    Private Sub MakeTotales()
        Dim gravt As Decimal, subTotal As Decimal, Descuento As Decimal, totArt As Decimal
        Dim i, n As Integer
        Dim total As Decimal
        Dim total0 As Decimal


        Dim PorcImp As Decimal
        Dim ivatotal As Decimal
        Dim Iva As Decimal
        Dim valor As Decimal

        ' TablaIva and TablaDescuento are form fields, so they are reloaded or rebuilt on every
        ' call before the loop adds into their IMPORTE columns.
        dsIva2 = SentVentas.DsIva(Principal.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")

        dsDescuento = SentVentas.DsDescuento(Principal.EmpCodigo)
        Dim valor3 As Decimal
        Call creaTablaDescuento()

        ' Each detail row adds to the exempt, taxed, VAT, row-discount and quantity sums. Its
        ' taxed amount is also added to the TablaIva row with the same VAT rate.
        For i = 1 To Me.detPresupuestoVentas.Rows.Count
            valor = Me.detPresupuestoVentas.Rows(i - 1)("Exenta")
            total0 = total0 + valor

            'calculo las gravadas 
            valor = Me.detPresupuestoVentas.Rows(i - 1)("Gravada")
            total = total + valor

            'calculo el iva
            valor = Me.detPresupuestoVentas.Rows(i - 1)("Iva")
            ivatotal = ivatotal + valor

            'calculo los descuentos
            valor = Me.detPresupuestoVentas.Rows(i - 1)("Descuento")
            Descuento = Descuento + valor

            'calculo Cantidad de Articulos Vendidos
            valor = Me.detPresupuestoVentas.Rows(i - 1)("cantidad")
            totArt = totArt + valor
            valor = 0
            For n = 1 To Me.TablaIva.Rows.Count
                If Me.detPresupuestoVentas.Rows(i - 1)("Poriva") = Me.TablaIva.Rows(n - 1)("PORCENTAJEIVA") Then
                    valor = Me.TablaIva.Rows(n - 1)("IMPORTE")
                    Me.TablaIva.Rows(n - 1)("IMPORTE") = valor + Me.detPresupuestoVentas.Rows(i - 1)("Gravada")
                End If
            Next

            valor = 0
            For n = 1 To TablaDescuento.Rows.Count
                ' The discount base is taxed plus exempt per discount rate. For example, rows of
                ' 200 and 300 at 10% leave IMPORTE 500 on the 10% row.
                If Me.detPresupuestoVentas.Rows(i - 1)("PorDesc") = Me.TablaDescuento.Rows(n - 1)("PORCENTAJEDESCUENTO") Then
                    valor = Me.TablaDescuento.Rows(n - 1)("IMPORTE")
                    Me.TablaDescuento.Rows(n - 1)("IMPORTE") = valor + Me.detPresupuestoVentas.Rows(i - 1)("Gravada") + Me.detPresupuestoVentas.Rows(i - 1)("Exenta")
                End If

            Next

        Next

        valor = total0 + total
        Me.TxtMoneda9.Text = CStr(valor)
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)

        Me.TxtMoneda7.Text = CStr(total0)
        Me.TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        Me.TxtMoneda8.Text = CStr(total)
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)

        Me.TxtMoneda26.Text = CStr(totArt)
        Me.TxtMoneda26.TextoSQL(Me.TxtMoneda26.Text)

        valor3 = 0
        ' The discount is recalculated from the grouped bases: each positive rate gives
        ' round(IMPORTE × rate / 100). For 500 at 10% that is 50. The row Descuento sum from the
        ' loop is replaced.
        For n = 1 To Me.TablaDescuento.Rows.Count
            If Me.TablaDescuento.Rows(n - 1)("PORCENTAJEDESCUENTO") > 0 Then
                PorcImp = Me.TablaDescuento.Rows(n - 1)("PORCENTAJEDESCUENTO")
                valor = Me.TablaDescuento.Rows(n - 1)("IMPORTE")
                If valor > 0 Then
                    valor3 = valor3 + Math.Round(((valor * PorcImp) / 100), canDecimales)
                End If
            End If
        Next

        Descuento = valor3
        Descuento = Math.Round(Descuento, canDecimales)
        Me.TxtMoneda10.Text = CStr(Descuento)
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)


        ' When TextBox11 is 0, the adjusted VAT is shown and added to the subtotal. Otherwise the
        ' shown VAT and the added VAT are both 0.
        If CDbl(Me.TextBox11.Text) = 0 Then
            ivatotal = sentFuncion.Ajuste(ivatotal, canDecimales)
            Me.TxtMoneda11.Text = CStr(ivatotal)
            Iva = ivatotal
        Else
            Me.TxtMoneda11.Text = CStr(0)
            Iva = 0
        End If
        ivatotal = sentFuncion.Ajuste(ivatotal, canDecimales)

        ' The Tag takes the rows' VAT summed at their own rates; the Text set above is kept.
        Dim vivatotal As String = CStr(ivatotal)
        ' Removing dots and turning the comma into a dot gives a point-decimal string. For
        ' example, "1234,5" becomes "1234.5".
        vivatotal = vivatotal.Replace(".", "") : vivatotal = vivatotal.Replace(",", ".")
        Me.TxtMoneda11.Tag = vivatotal
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)


        ' When TextBox11 is 1, the taxed total is treated as VAT-inclusive, so gravt = total -
        ' ivatotal.
        If CDbl(Me.TextBox11.Text) = 1 Then
            gravt = total - ivatotal
        Else
            gravt = total

        End If

        gravt = Math.Round(gravt, Me.canDecimales)
        Dim vgravt As String = CStr(gravt)
        ' The adjusted taxed base is stored in the Tag in the same point-decimal form as the VAT
        ' Tag.
        vgravt = vgravt.Replace(".", "") : vgravt = vgravt.Replace(",", ".")
        Me.TxtMoneda8.Tag = vgravt

        'calculo el subtotal
        subTotal = total0 + total + Iva - Descuento
        ' For example, exempt 100, taxed 500, VAT 105 and discount 50 give a subtotal of 655.
        Me.TxtMoneda12.Text = CStr(subTotal)
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)

    End Sub

    Private Sub creaTablaDescuento()
        ' The table is rebuilt from scratch on each call. It holds one row per distinct PorDesc
        ' value in the detail, numbered from 1 in Lin.
        TablaDescuento = New DataTable("TablaDescuento")

        Dim Cb As New DataColumn()
        Cb.DataType = GetType(Int64)
        Cb.ColumnName = "Lin"

        Dim Cb1 As New DataColumn()
        Cb1.DataType = GetType(String)
        Cb1.ColumnName = "PORCENTAJEDESCUENTO"

        Dim Cb2 As New DataColumn()
        Cb2.DataType = GetType(String)
        Cb2.ColumnName = "Importe"

        TablaDescuento.Columns.Add(Cb)
        TablaDescuento.Columns.Add(Cb1)
        TablaDescuento.Columns.Add(Cb2)

        Dim Indice As Integer
        Dim Cont As Integer
        Dim Encontre As Boolean
        Dim fila As DataRow
        Dim dblnum As Integer = Me.detPresupuestoVentas.Rows.Count
        Dim FilaNueva As Int32
        For Indice = 1 To dblnum
            Encontre = False
            If TablaDescuento.Rows.Count > 0 Then
                For Cont = 1 To TablaDescuento.Rows.Count
                    ' The inner scan only sets a flag, so a rate already listed is never added
                    ' twice. For example, rates 10, 0, 10 give rows (1, 10) and (2, 0).
                    If Me.detPresupuestoVentas.Rows(Indice - 1)("PorDesc") = TablaDescuento.Rows(Cont - 1)("PORCENTAJEDESCUENTO") Then
                        Encontre = True
                    End If
                Next
            End If

            If Encontre = False Then
                FilaNueva = TablaDescuento.Rows.Count + 1
                fila = TablaDescuento.NewRow
                fila("Lin") = FilaNueva
                TablaDescuento.Rows.Add(fila)
                TablaDescuento.Rows(FilaNueva - 1)("PORCENTAJEDESCUENTO") = Me.detPresupuestoVentas.Rows(Indice - 1)("PorDesc")
                ' IMPORTE starts at 0 so that MakeTotales can add each line's amounts to it.
                TablaDescuento.Rows(FilaNueva - 1)("IMPORTE") = 0
            End If

        Next


    End Sub

End Class
End Namespace
