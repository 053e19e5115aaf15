' Sets how many decimals the form's amount fields show, based on the selected currency's settings.
' It also loads the default IVA rate and price priority into bound controls, reacts to clicks on
' the detail grid and recomputes the quote totals. MakeTotales walks detPresupuestoVentas and
' groups taxable amounts by IVA rate into TablaIva. It groups gross amounts by discount rate into
' TablaDescuento, which creaTablaDescuento rebuilds first. The canDecimales value set by
' DecimalMoneda is the rounding precision MakeTotales uses, and TextBox11 decides whether IVA is
' added to the total or taken out of the taxable amount.
Option Compare Text

Imports FnFE
Imports SentInformes
Imports System.Data.SqlClient
Imports System.Environment
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class PresupuestoVentaDolarTigre
    Inherits System.Windows.Forms.Form

    Private ReadOnly sentIva As SentIva.Iva
    Private ReadOnly SentVentas As SentVentas.Ventas

    ''' <summary>
    ''' Raw DECIMALES value read for the currency in TextBox6; only its zero or non-zero state is
    ''' used.
    ''' </summary>
    Private decimales As Integer
    Private ReadOnly txtPrecio As TxtMoneda.TxtMoneda

    ''' <summary>
    ''' Reloaded on every MakeTotales call, and its IMPORTE column then accumulates taxable amounts
    ''' per IVA rate.
    ''' </summary>
    Private TablaIva As DataTable
    Private dsIva2 As DataSet

    Private TablaDescuento As DataTable
    Private dsDescuento As DataSet

    Sub DecimalMoneda()
        ' A currency whose DECIMALES is 0 makes every amount field whole-number. Any other value
        ' uses the company-wide CANDECIMALESIMPORTE. The same canDecimales later drives the
        ' rounding in MakeTotales.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo, True)
        If decimales = 0 Then canDecimales = 0 Else canDecimales = Principal.CANDECIMALESIMPORTE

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
        txtPrecio.TxtMonedaDecimales = canDecimales
    End Sub
    ''' <summary>
    ''' Decimals of the two fields set here come from a company-level flag, not from the currency.
    ''' </summary>
    Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    Sub DecimalCotizacionProducto()
        ' Looks up the currency by its code held in TextBox10.Tag, not by the number in TextBox6
        ' used by DecimalMoneda.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo, True) Then
            'Si Decimales Producto
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            ' This field gets a fixed five decimals whenever the product's currency allows
            ' decimals.
            TxtMoneda18.TxtMonedaDecimales = 5
        Else
            'No Decimales Producto
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub
    Sub DecimalPrecio(ByVal moneda As Long)
        ' Same rule as DecimalCotizacionProducto, but for a currency code passed in by the caller.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo, True) Then
            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Sub IvaPredeterminado()
        Dim dsIva As New DataSet
        ' This local shadows the dsIva2 field, so the table MakeTotales loads into that field is
        ' left alone.
        Dim dsIva2 As New DataSet

        Try
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            ' Takes the IVA entry chosen by PRIORIDAD. The binding copies its CODIVA into
            ' TextBox12, which the next lookup reads.
            dsIva = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", dsIva, "Table.CODIVA"))

            dsIva2 = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), Principal.EmpCodigo)

            TxtMoneda22.DataBindings.Add(New Binding("Text", dsIva2, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dsIva2, "Table.COHEFICIENTE"))

            ' Bindings are dropped right after they fill the Text values, so the fields keep plain
            ' copies and later edits don't write back to the dataset.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlException
            MsgBox(ex.ToString)
        Finally
            ' Runs even after a SqlException, so a failed lookup also ends with the missing-IVA
            ' warning.
            If (TxtMoneda22.Text = "") Then Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try
            Dim dsOrden As New DataSet
            TextBox14.DataBindings.Clear()
            dsOrden = sentPresupuestoVenta.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
            ' Binds Tag rather than Text, so the priority code is held without being shown.
            TextBox14.DataBindings.Add(New Binding("tag", dsOrden, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Lookup errors are shown above. A Tag still Nothing also compares equal to 0
            ' here, so a failed lookup shows the warning too.
            If TextBox14.Tag = 0 Then Mensaje("No existe orden en Precio Prioridad, por favor verifique")
        End Try
    End Sub
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' On Yes the handler only shows a message.
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' With saving disabled, grid clicks are ignored and focus moves to cmdNuevo.
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim myDataGrid As System.Windows.Forms.DataGrid
            myDataGrid = CType(sender, System.Windows.Forms.DataGrid)
            Dim myHitTestInfo As System.Windows.Forms.DataGrid.HitTestInfo
            ' A click on the header or on empty space gives Row -1. Indexing then throws and the
            ' empty Catch swallows it, so nothing is loaded.
            myHitTestInfo = myDataGrid.HitTest(e.X, e.Y)

            ' Column 0 of the clicked row holds the line key that CargarLinea uses to fill the
            ' edit fields.
            Linea = dgDetalle(myHitTestInfo.Row, 0)
            dgDetalle.Select(myHitTestInfo.Row)
            CargarLinea()
            ' Reruns TextBox9's validation so fields that depend on the loaded line are refreshed.
            TextBox9_Validated(Me, Nothing)
        Catch

        Finally

        End Try
    End Sub
    Private Sub MakeTotales()

        dsIva2 = SentVentas.DsIva(Principal.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")

        dsDescuento = SentVentas.DsDescuento(Principal.EmpCodigo)
        ' Must run before the loop below, which only adds into discount rows that already exist.
        creaTablaDescuento()

        Dim TotExenta As Decimal
        Dim TotGravada As Decimal
        Dim TotIva As Decimal
        Dim TotCantidad As Decimal
        Dim totaltemp As Decimal
        Dim TotDescuento As Decimal

        Dim TotGeneral As Decimal
        Dim TotGravadaUS As Decimal
        Dim ajustePost As Decimal

        Dim i As Integer
        Dim j As Integer
        Dim tempd As Decimal
        Dim tempIva As Decimal

        Dim Str As String
        Dim Str2 As String

        'recorre el detalle para calcular los totales
        For i = 1 To detPresupuestoVentas.Rows.Count
            ' Each detail row adds to the running sums. It also adds its Gravada to the IVA row
            ' with the same rate, and its Gravada plus Exenta to the discount row with the same
            ' rate.
            tempd = detPresupuestoVentas.Rows(i - 1)("Exenta")
            TotExenta = TotExenta + tempd
            tempd = detPresupuestoVentas.Rows(i - 1)("Gravada")
            TotGravada = TotGravada + tempd
            tempd = detPresupuestoVentas.Rows(i - 1)("Iva")
            TotIva = TotIva + tempd
            tempd = detPresupuestoVentas.Rows(i - 1)("Descuento")
            TotDescuento = TotDescuento + tempd
            tempd = detPresupuestoVentas.Rows(i - 1)("cantidad")
            TotCantidad = TotCantidad + tempd
            tempIva = 0

            'recorre la tabla iva, para calcular la imponible
            For j = 1 To TablaIva.Rows.Count
                ' A detail rate with no matching PORCENTAJEIVA row is counted in TotGravada but in
                ' no IVA group.
                If detPresupuestoVentas.Rows(i - 1)("Poriva") = TablaIva.Rows(j - 1)("PORCENTAJEIVA") Then
                    tempIva = TablaIva.Rows(j - 1)("IMPORTE")
                    TablaIva.Rows(j - 1)("IMPORTE") = tempIva + detPresupuestoVentas.Rows(i - 1)("Gravada")
                End If
            Next
            tempIva = 0
            For j = 1 To TablaDescuento.Rows.Count
                If detPresupuestoVentas.Rows(i - 1)("PorDesc") = TablaDescuento.Rows(j - 1)("PORCENTAJEDESCUENTO") Then
                    tempIva = TablaDescuento.Rows(j - 1)("IMPORTE")
                    ' IMPORTE is a string column here, so the running value is converted to
                    ' Decimal, summed and stored back as text.
                    TablaDescuento.Rows(j - 1)("IMPORTE") = tempIva + detPresupuestoVentas.Rows(i - 1)("Gravada") + detPresupuestoVentas.Rows(i - 1)("Exenta")
                End If
            Next
        Next

        totaltemp = TotGravada + TotExenta
        TxtMoneda9.Text = totaltemp
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = TotExenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        TxtMoneda8.Text = TotGravada
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)

        TxtMoneda26.Text = TotCantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        Dim totDescuentoGravado As Decimal = 0

        ' The discount is recomputed per rate group and rounded once per group. For example, lines
        ' at 10% with bases 150 and 50 form one group of 200, which gives a discount of 20. The
        ' per-line Descuento sum from the loop is then replaced.
        For j = 1 To TablaDescuento.Rows.Count
            ' Groups at 0%, and groups whose base is not positive, add nothing.
            If TablaDescuento.Rows(j - 1)("PORCENTAJEDESCUENTO") > 0 Then
                Dim por As Decimal = TablaDescuento.Rows(j - 1)("PORCENTAJEDESCUENTO")
                Dim total As Decimal = TablaDescuento.Rows(j - 1)("IMPORTE")
                If total > 0 Then
                    totDescuentoGravado = totDescuentoGravado + Math.Round(total * por / 100, canDecimales)
                End If
            End If
        Next

        TotDescuento = totDescuentoGravado

        TotDescuento = Math.Round(TotDescuento, canDecimales)
        TxtMoneda10.Text = TotDescuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        ' When TextBox11 is 0, IVA is shown and carried into the general total through ajustePost.
        ' Any other value shows 0 and adds nothing.
        If TextBox11.Text = 0 Then
            TotIva = sentFuncion.Ajuste(TotIva, canDecimales)
            TxtMoneda11.Text = TotIva
            ajustePost = TotIva
        Else
            TxtMoneda11.Text = 0
            ajustePost = 0
        End If

        TotIva = sentFuncion.Ajuste(TotIva, canDecimales)
        Str = TotIva
        ' Turns a comma-decimal string such as 1.234,50 into 1234.50 for the Tag.
        Str = Str.Replace(".", "")
        Str = Str.Replace(",", ".")

        TxtMoneda11.Tag = Str
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        ' When TextBox11 is 1, IVA is taken out of the taxable amount instead of added to it.
        If TextBox11.Text = 1 Then
            TotGravadaUS = TotGravada - TotIva

            If TxtMoneda17.Text = 0 Then
                ' If TxtMoneda17 is 0, IVA is recomputed as the 10% contained in the taxable
                ' amount. A taxable amount of 110 gives 110 / 1.1 = 100, so IVA is 10 and the net
                ' taxable amount is 100.
                TotIva = Math.Round(((Convert.ToDouble(TotGravada) / 1.1) * 10) / 100, canDecimales)
                TotGravadaUS = TotGravada - TotIva

                Str = TotIva
                Str = Str.Replace(".", "")
                Str = Str.Replace(",", ".")
                TxtMoneda11.Tag = Str
            End If
        Else
            TotGravadaUS = TotGravada
        End If

        ' The net taxable amount is stored in TxtMoneda8.Tag in the same dot-decimal form, while
        ' the field's text keeps the gross value.
        TotGravadaUS = sentFuncion.Ajuste(TotGravadaUS, canDecimales)
        Str2 = TotGravadaUS
        Str2 = Str2.Replace(".", "")
        Str2 = Str2.Replace(",", ".")

        TxtMoneda8.Tag = Str2

        ' For example, exempt 50 plus taxable 100 plus added IVA 10, minus a discount of 15, gives
        ' 145.
        TotGeneral = TotExenta + TotGravada + ajustePost - TotDescuento
        TxtMoneda12.Text = TotGeneral
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub
    Private Sub creaTablaDescuento()
        ' Built fresh on each call, so amounts from an earlier total do not carry over.
        TablaDescuento = New DataTable("TablaDescuento")
        Dim Linea As New DataColumn("Lin", GetType(System.Int64))
        Dim Porcentaje As New DataColumn("PORCENTAJEDESCUENTO", GetType(System.String))
        Dim Importe As New DataColumn("Importe", GetType(System.String))

        TablaDescuento.Columns.Add(Linea)
        TablaDescuento.Columns.Add(Porcentaje)
        TablaDescuento.Columns.Add(Importe)

        Dim encontro As Boolean = False

        ' Adds one row for each distinct PorDesc, in order of first appearance. Rates 10, 0, 10, 5
        ' give rows Lin 1 = 10, Lin 2 = 0 and Lin 3 = 5, each with IMPORTE 0.
        For i As Integer = 1 To detPresupuestoVentas.Rows.Count
            encontro = False
            If TablaDescuento.Rows.Count > 0 Then
                For j As Integer = 1 To TablaDescuento.Rows.Count
                    If detPresupuestoVentas.Rows(i - 1)("PorDesc") = TablaDescuento.Rows(j - 1)("PORCENTAJEDESCUENTO") Then encontro = True
                Next
            End If
            If encontro = False Then
                Dim nRow As DataRow
                Dim lin As Integer = TablaDescuento.Rows.Count + 1
                nRow = TablaDescuento.NewRow
                nRow("Lin") = lin
                TablaDescuento.Rows.Add(nRow)
                ' The new row is last, so index lin - 1 reaches it. "IMPORTE" matches the
                ' "Importe" column because DataTable column lookup ignores case.
                TablaDescuento.Rows(lin - 1)("PORCENTAJEDESCUENTO") = detPresupuestoVentas.Rows(i - 1)("PorDesc")
                TablaDescuento.Rows(lin - 1)("IMPORTE") = 0
            End If
        Next
    End Sub

End Class
End Namespace
