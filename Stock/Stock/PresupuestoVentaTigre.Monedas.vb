' Holds the currency, VAT, price-priority and totals logic of the budget form.
' MonedaPredeterminadaDetalle or MonedaPredeterminadaMayorista sets the currency in TextBox6
' (number in Text, code in Tag) and then calls DecimalCotizacion, DecimalMoneda and
' MonedaCotizacion, in that order, because the later steps read those two values. MonedaCotizacion
' reads the date in TextBox5 to get exchange rates. MakeTotales reads the rows of
' detPresupuestoVentas and sums them per VAT percentage into TablaIva and per discount percentage
' into TablaDescuento, which creaTablaDescuento rebuilds first. It then writes totals that are
' rounded to canDecimales, the value DecimalMoneda set. Option Compare Text makes string
' comparisons, including the percentage matches, case-insensitive.
Option Compare Text
Imports System.Data.SqlClient
Namespace stock
Partial Public Class PresupuestoVentaTigre
    Inherits System.Windows.Forms.Form

    Private ReadOnly sentPresupuestoVenta As SentPresupuestoVenta.PresupuestoVenta
    Private ReadOnly sentIva As SentIva.Iva
    Private ReadOnly SentVentas As SentVentas.Ventas
    ''' <summary>
    ''' Gets the same decimal count as the amount boxes in DecimalMoneda.
    ''' </summary>
    Private ReadOnly txtPrecio As TxtMoneda.TxtMoneda

    Private Sub MonedaPredeterminadaDetalle()
        Try

            Dim dsmoneda As New DataSet


            ' The "Table" of the returned DataSet must have the DESMONEDA, NUMMONEDA and CODMONEDA
            ' columns that are bound below.
            dsmoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox6.DataBindings.Clear()
            Me.Label21.DataBindings.Clear()
            Me.Label21.DataBindings.Add(New Binding("Text", dsmoneda, "Table.DESMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", dsmoneda, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", dsmoneda, "Table.CODMONEDA"))
            ' The code comes from the Tag that the binding just filled, so the bindings must be
            ' added before this line.
            codmoneda = Me.TextBox6.Tag
            ' DecimalMoneda reads TextBox6.Text and MonedaCotizacion reads TextBox6.Tag, so the
            ' currency must be set before these calls.
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()



        Catch
            ' If anything fails, the currency is cleared to code 0 with empty texts. codmoneda
            ' keeps its old value if the failure came before it was assigned.
            Me.TextBox6.Tag = 0
            Me.TextBox6.Text = ""
            Me.Label21.Text = ""
        Finally

        End Try
    End Sub
    Private Sub MonedaPredeterminadaMayorista()
        Try

            ' Unlike the default-priority path, the currency number is fixed here, and the code
            ' and description are looked up by that number.
            Me.TextBox6.Text = "DL"
            Me.TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text.Trim, EmpCodigo, True)
            Me.Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text.Trim, EmpCodigo, True)
            codmoneda = Me.TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            Me.TextBox6.Tag = 0
            Me.TextBox6.Text = ""
            Me.Label21.Text = ""
        Finally

        End Try
    End Sub
    Private Sub MonedaCotizacion()
        Try
            Dim dsMonedacotizacion As New DataSet
            ' Gets the rates for the currency code in TextBox6.Tag on the date typed in TextBox5.
            dsMonedacotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, Me.TextBox6.Tag, Me.TextBox5.Text)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()

            Me.rbCotizacion2Venta.DataBindings.Clear()
            Me.rbCotizacion1Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Clear()
            Me.rbCotizacion2Compra.DataBindings.Clear()

            Me.rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsMonedacotizacion, "Table.Cotizacion1Venta"))
            Me.rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsMonedacotizacion, "Table.Cotizacion1Compra"))
            Me.rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsMonedacotizacion, "Table.Cotizacion2Venta"))

            Me.rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsMonedacotizacion, "Table.Cotizacion2Compra"))
            Me.rbCotizacion1Venta.Checked = True


            ' Only the two sale rates are copied into the visible boxes: rate 1 into TxtMoneda1
            ' and rate 2 into TxtMoneda2. The purchase rates stay only in the radio buttons' Tags.
            Me.TxtMoneda1.Text = Me.rbCotizacion1Venta.Tag
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.rbCotizacion2Venta.Checked = True
            Me.TxtMoneda2.Text = Me.rbCotizacion2Venta.Tag
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            Me.TextBox15.DataBindings.Add(New Binding("Tag", dsMonedacotizacion, "Table.MONEDA1"))

            Me.TextBox16.DataBindings.Add(New Binding("Tag", dsMonedacotizacion, "Table.MONEDA2"))
        Catch
        Finally
            ' Finally runs even after the empty Catch swallows an error, so a failed lookup or a
            ' date with no rate always ends in this message.
            If (TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0) Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adding a binding and clearing it at once works as a one-time copy. The rate stays in Text,
    ''' and the box is no longer tied to the DataSet.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsMonedacotizacion As New DataSet
        dsMonedacotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, Me.TextBox5.Text)
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", dsMonedacotizacion, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.TextoSQL(Me.TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same one-time copy as CotizacionMonedaPrecio, but the currency code is the product's, taken
    ''' from TextBox10.Tag.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dsMonedacotizacion As New DataSet
        dsMonedacotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, Me.TextBox10.Tag, Me.TextBox5.Text)
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", dsMonedacotizacion, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()

        Me.TxtMoneda15.TextoSQL(Me.TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' The currency is looked up by its number (TextBox6.Text). A DECIMALES of 0 gives whole-number
    ''' amounts, and any other value gives CANDECIMALESIMPORTE. MakeTotales later rounds with this
    ''' same canDecimales.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo, True)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE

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
    ''' <summary>
    ''' The decimals of the rate boxes follow a company-wide flag, not the selected currency.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(EmpCodigo) Then
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = 0
            Me.TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' Looks up by code (TextBox10.Tag), not by number. When the flag is true, TxtMoneda18 gets a
    ''' fixed 5 decimals and not CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox10.Tag, EmpCodigo, True) Then
            Me.TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda18.TxtMonedaDecimales = 5

        Else
            Me.TxtMoneda15.TxtMonedaDecimales = 0
            Me.TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' Same test as DecimalCotizacionProducto, but for the currency code passed in and only for
    ''' TxtMoneda24.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo, True) Then
            Me.TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            Me.TxtMoneda24.TxtMonedaDecimales = 0

        End If
    End Sub
    ''' <summary>
    ''' Binds the default VAT code to TextBox12, then uses Val of that text to get the percentage
    ''' and coefficient. Both are copied once into TxtMoneda22 and TxtMoneda23 by binding and then
    ''' clearing.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim dsiva As New DataSet
            Dim dsivaDescripcion As New DataSet

            Me.TextBox12.DataBindings.Clear()
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            dsiva = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            Me.TextBox12.DataBindings.Add(New Binding("Text", dsiva, "Table.CODIVA"))

            dsivaDescripcion = sentIva.DsRecorrerDescripcion2(Val(Me.TextBox12.Text), EmpCodigo)
            Me.TxtMoneda22.DataBindings.Add(New Binding("Text", dsivaDescripcion, "Table.PORCENTAJEIVA"))
            Me.TxtMoneda23.DataBindings.Add(New Binding("Text", dsivaDescripcion, "Table.COHEFICIENTE"))
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            Me.TxtMoneda22.TextoSQL(Me.TxtMoneda22.Text)
            Me.TxtMoneda23.TextoSQL(Me.TxtMoneda23.Text)
        Catch ex As SqlException
            ' Only SQL errors are caught here. Other exceptions still pass through Finally and
            ' then go up to the caller.
            MsgBox(ex.ToString)
        Finally
            ' An empty percentage, from a failure or from no default VAT, shows the message.
            If Me.TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If


        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try
            Dim dsprioridad As New DataSet
            Me.TextBox14.DataBindings.Clear()
            ' TextBox14.Tag ends up holding the CODPRIORIDAD of the returned "Table".
            dsprioridad = sentPresupuestoVenta.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            Me.TextBox14.DataBindings.Add(New Binding("tag", dsprioridad, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' A priority code of zero shows the warning, even after an error has already been
            ' reported above.
            If Me.TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then

            ' Confirming only shows the "Borrando" message; nothing else happens in this handler.
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If

    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' While saving is disabled, a click on the grid only moves focus to the New button and
        ' loads no line.
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
        Else
            Try
                Dim gridFacturacionVentas As DataGrid

                gridFacturacionVentas = CType(sender, DataGrid)
                ' The hit test finds the row under the pointer. The value in its first column
                ' becomes Linea, which CargarLinea then loads. Any failure, such as a click
                ' outside the rows, is ignored by the empty Catch.
                Dim hti As DataGrid.HitTestInfo = gridFacturacionVentas.HitTest(e.X, e.Y)
                Linea = dgDetalle.Item(hti.Row, 0)
                dgDetalle.Select(hti.Row)
                CargarLinea()
                TextBox9_Validated(Me, Nothing)      ''''' recalcula integrando monedas

            Catch

            Finally

            End Try
        End If
    End Sub

    Private Sub MakeTotales()
        ' TablaIva is reloaded on every call, so its IMPORTE sums start again from what the query
        ' returns and don't carry over from the last call.
        dsIva2 = Me.SentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table") ''  El primer dataset de  detallePresFactura() se  llama Table
        dsDescuento = Me.SentVentas.DsDescuento(EmpCodigo)
        ' Rebuilds TablaDescuento with one zero-amount row per distinct PorDesc before the loop
        ' adds to it.
        creaTablaDescuento()
        Dim vbExenta As Decimal, vbGravada As Decimal, vbIva As Decimal, vblinea As Integer, vbsubTotal As Decimal
        Dim i As Integer, j As Integer, vblinea2 As String, vblinea3 As String, desc1linea As Decimal, descuento As Decimal, flete As Decimal
        Dim vbdescuento As Decimal, vbivaFlete As Decimal, varDescuento As Decimal, descuni As Decimal, viva As Decimal, PrDescuFlete As Decimal, variva As Decimal
        Dim vbz As Decimal, vbpdesc As Decimal, vbpdescuen As Decimal, obsdesc As Decimal, vblinea4 As String, descDevo As Decimal, vbdescuentooriginal As Decimal
        Dim cantidad As Decimal, vbterminos As String
        Dim cuenta As Integer, cuenta2 As Integer, Lin As Decimal
        For i = 1 To Me.detPresupuestoVentas.Rows.Count
            vbz = detPresupuestoVentas.Rows(i - 1).Item("Exenta")
            vbExenta = vbExenta + vbz
            vbz = detPresupuestoVentas.Rows(i - 1).Item("Gravada")
            vbGravada = vbGravada + vbz
            vbz = detPresupuestoVentas.Rows(i - 1).Item("Iva")
            vbIva = vbIva + vbz
            vbz = detPresupuestoVentas.Rows(i - 1).Item("Descuento")
            vbdescuento = vbdescuento + vbz
            vbz = detPresupuestoVentas.Rows(i - 1).Item("cantidad")
            cantidad = cantidad + vbz
            vbz = 0
            ''''  ACUMULA IMPORTE GRAVADA SEGUN PORCENTAJES DE  IVA
            For j = 1 To Me.TablaIva.Rows.Count
                ' A line adds its Gravada only to the VAT row whose PORCENTAJEIVA equals its
                ' Poriva. A line whose percentage matches no row adds to no VAT row, but it still
                ' counts in vbGravada.
                If detPresupuestoVentas.Rows(i - 1).Item("Poriva") = TablaIva.Rows(j - 1).Item("PORCENTAJEIVA") Then
                    vbz = Me.TablaIva.Rows(j - 1).Item("IMPORTE")
                    Me.TablaIva.Rows(j - 1).Item("IMPORTE") = vbz + detPresupuestoVentas.Rows(i - 1).Item("Gravada")
                End If
            Next
            ''''  ACUMULA IMPORTE GRAVADA + IMPORTE EXENTA SEGUN PORCENTAJES DE   DESCUENTOS
            vbz = 0
            For j = 1 To Me.TablaDescuento.Rows.Count
                If detPresupuestoVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(j - 1).Item("PORCENTAJEDESCUENTO") Then
                    vbz = Me.TablaDescuento.Rows(j - 1).Item("IMPORTE")
                    ' Each discount bucket gathers Gravada plus Exenta for its percentage. IMPORTE
                    ' is a string column, so each sum is stored back as text.
                    Me.TablaDescuento.Rows(j - 1).Item("IMPORTE") = vbz + detPresupuestoVentas.Rows(i - 1).Item("Gravada") + detPresupuestoVentas.Rows(i - 1).Item("Exenta")
                End If
            Next
        Next
        vbz = vbExenta + vbGravada
        Me.TxtMoneda9.Text = vbz
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Me.TxtMoneda7.Text = vbExenta
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Me.TxtMoneda8.Text = vbGravada
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)

        Me.TxtMoneda26.Text = cantidad
        Me.TxtMoneda26.TextoSQL(Me.TxtMoneda26.Text)

        ''' ACUMULAR POR PORCENTAJES DE DESCUENTO
        obsdesc = 0
        For j = 1 To Me.TablaDescuento.Rows.Count
            ' Buckets with a percentage or amount of zero or less add nothing. Each bucket's
            ' discount is rounded before it is summed. For example, with canDecimales 0, 5% of 200
            ' gives 10 and 10% of 57 gives 5.7, which rounds to 6, for a total of 16.
            If Me.TablaDescuento.Rows(j - 1).Item("PORCENTAJEDESCUENTO") > 0 Then
                varDescuento = Me.TablaDescuento.Rows(j - 1).Item("PORCENTAJEDESCUENTO") ''''   Porcentaje de  descuento
                vbz = Me.TablaDescuento.Rows(j - 1).Item("IMPORTE")    ''''   importe  para el descuento
                If vbz <= 0 Then
                Else
                    obsdesc = obsdesc + Math.Round((vbz * varDescuento) / 100, canDecimales)   ''''' total  descuento
                End If
            End If
        Next
        ''' PONER VALOR A DESCUENTO
        vbdescuento = obsdesc
        vbdescuento = Math.Round(vbdescuento, canDecimales)

        Me.TxtMoneda10.Text = vbdescuento
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)

        ''' DESCUENTO SEGUN PORCENTAJES DE AJUSTES PARA TOTALES
        If Me.TextBox11.Text = 0 Then
            variva = sentFuncion.Ajuste(vbIva, canDecimales)
            Me.TxtMoneda11.Text = variva

            viva = variva
        Else
            Me.TxtMoneda11.Text = 0
            viva = 0
        End If

        variva = sentFuncion.Ajuste(vbIva, canDecimales)


        ' This is the tax part of (gravada − discount) at a 1.1 factor. For example, gravada 1100
        ' with no discount gives 1100 − 1000 = 100.
        variva = sentFuncion.Ajuste((vbGravada - vbdescuento) - (vbGravada - vbdescuento) / 1.1, canDecimales)


        ' The number is turned into text in the current culture, thousands dots are removed, and
        ' the decimal comma becomes a dot. For example, "1.234,5" becomes "1234.5" for the Tag.
        Dim ax As String = variva
        ax = ax.Replace(".", "")
        ax = ax.Replace(",", ".")

        Me.TxtMoneda11.Tag = ax

        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        If Me.TextBox11.Text = 1 Then
            ' When TextBox11 is 1, the subtotal is gravada minus that tax. If TxtMoneda17 is 0,
            ' the tax is worked out again from gravada alone, without the discount:
            ' gravada/1.1·10/100. For example, 1100 gives 100 and a subtotal of 1000.
            vbsubTotal = vbGravada - variva
            If Me.TxtMoneda17.Text = 0 Then

                variva = Math.Round(((vbGravada / 1.1 * 10) / 100), canDecimales)
                vbsubTotal = vbGravada - variva
                Dim ab As String = variva
                ab = ab.Replace(".", "")
                ab = ab.Replace(",", ".")

                Me.TxtMoneda11.Tag = ab
            End If
        Else
            vbsubTotal = vbGravada
        End If

        vbsubTotal = sentFuncion.Ajuste(vbsubTotal, canDecimales)
        Dim ac As String = vbsubTotal
        ac = ac.Replace(".", "")
        ac = ac.Replace(",", ".")
        ' The net subtotal goes only into the Tag, in dot-decimal form. TxtMoneda8.Text keeps the
        ' gross gravada set earlier.
        Me.TxtMoneda8.Tag = ac

        ' For example, exenta 200 + gravada 1000 + viva 100 − discount 50 gives 1250. viva is
        ' nonzero only when TextBox11 is 0.
        vbz = (vbExenta + vbGravada + viva) - vbdescuento
        Me.TxtMoneda12.Text = vbz
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
    End Sub
    ''' <summary>
    ''' Adds one row per distinct detail PorDesc, in the order they first appear, numbered from 1,
    ''' with IMPORTE "0". For example, PorDesc 5, 0, 5 gives rows (1,"5") and (2,"0").
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim PORCENTAJEDESCUENTO As New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim importe As New DataColumn("Importe", GetType(String))

        TablaDescuento.Columns.Add(Lin)
        TablaDescuento.Columns.Add(PORCENTAJEDESCUENTO)
        TablaDescuento.Columns.Add(importe)

        Dim i As Integer, j As Integer
        Dim vbRegistra As Boolean = False
        For i = 1 To detPresupuestoVentas.Rows.Count
            If Me.TablaDescuento.Rows.Count > 0 Then
                For j = 1 To Me.TablaDescuento.Rows.Count
                    ' Compares the detail value with the stored string, which VB converts
                    ' implicitly under Option Compare Text.
                    If detPresupuestoVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(j - 1).Item("PORCENTAJEDESCUENTO") Then
                        vbRegistra = True
                    End If
                Next
            End If
            If vbRegistra = False Then
                Dim oRow As DataRow
                Dim vbnumeroreg As Integer = TablaDescuento.Rows.Count + 1
                oRow = TablaDescuento.NewRow()

                oRow.Item("Lin") = vbnumeroreg

                TablaDescuento.Rows.Add(oRow)
                ' The new row was just added last, so index vbnumeroreg − 1 points to it.
                Me.TablaDescuento.Rows(vbnumeroreg - 1).Item("PORCENTAJEDESCUENTO") = detPresupuestoVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(vbnumeroreg - 1).Item("IMPORTE") = 0
            End If
            ' The flag is reset for every detail line, so each line is checked against the table
            ' from scratch.
            vbRegistra = False
        Next
    End Sub

End Class
End Namespace
