' Computes an invoice total, loads the default currency, its exchange rates and the default VAT
' rate through data bindings, and splits the total into instalments held in the in-memory table
' detcobranza and shown in DgCuotas. totales writes the total to TxtMoneda7 and, once a schedule
' exists and a start date is set, calls GeneraCuotas, which rebuilds myDataSet2 and detcobranza
' from scratch. Each row is written by loading the entry fields TxtMoneda16, TxtMoneda13 and
' TextBox25 and then calling MakeDataSetCobranza. The shared fields Linea_2 (a 1-based row number)
' and EstadoDetalle2 (2 means edit) decide whether that call overwrites an existing row or appends
' a new one. Most handlers return at once while cmdGrabar is disabled.
Option Compare Text
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports stock.ClaseMensaje

Namespace stock
Partial Public Class DebitosClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the invoice total from the exempt, taxed, rounding and discount fields, where an
    ''' empty field counts as zero; non-numeric text makes CDec throw.
    ''' </summary>
    Private Sub totales()
        Dim TotalFactura, MonedaBillete, Diferencia, Redondeo, TotalExenta, TotalGravada As Decimal


        If TxtMoneda6.Text.Length = 0 Then TxtMoneda6.Text = ""
        If TxtMoneda9.Text.Length = 0 Then TxtMoneda9.Text = ""

        If TxtMoneda6.Text <> "" Then
            TotalExenta = CDec(TxtMoneda6.Text)
        End If
        If TxtMoneda9.Text <> "" Then
            TotalGravada = CDec(TxtMoneda9.Text)
        End If


        If TxtMoneda3.Text.Trim <> "" Then
            Diferencia = CDec(TxtMoneda3.Text)
        Else
            Diferencia = 0.0
        End If
        If TxtMoneda8.Text.Trim <> "" Then
            Redondeo = CDec(TxtMoneda8.Text)
        Else
            Redondeo = 0.0
        End If
        ' Rounding is added and the discount is subtracted, e.g. exempt 100 + taxed 200 + rounding
        ' 0.50 - discount 10 = 290.50.
        TotalFactura = TotalExenta + TotalGravada + Redondeo - Diferencia
        TxtMoneda7.Text = TotalFactura
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        ' Regenerates only when a schedule already exists and a start date is entered;
        ' GeneraCuotas discards any rows edited by hand.
        If detcobranza.Rows.Count <> 0 Then
            If TextBox22.Text.Trim <> "" Then
                GeneraCuotas()
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' Option Compare Text makes the caption comparison case-insensitive; the duplicate check
        ' runs only in the "&Grabar" mode.
        If Not cmdGrabar.Enabled Then Exit Sub
        If cmdGrabar.Text = "&Grabar" Then
            If TextBox3.Text.Trim = "" Then
                Mensaje("Ingrese el Tipo de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If
            Dim c As Long
            Dim comp As Long
            comp = TextBox3.Tag
            ' A positive result means a sale with this number already exists for the company and
            ' the comprobante type stored in TextBox3.Tag; the type code is appended to the filter
            ' text.
            c = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox6.Text.Trim, Principal.EmpCodigo.ToString + " AND CODCOMPROBANTE = " + comp.ToString + " ", True)
            If c > 0 Then
                Mensaje("Comprobante de Ventas ya Existe")
                ' Clears the number and returns focus so that a duplicate cannot be kept.
                TextBox6.Text = ""
                TextBox6.Focus()
            End If
        End If

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        If cmdGrabar.Text = "&Grabar" Then
            TextBox5.Text = TextBox5.Text.ToUpper
            Label17.Text = ""
            ' Tag receives the looked-up vendor code, and zero is treated as "not found"; the
            ' number is uppercased first so the lookup sees the stored form.
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox5.Text, Principal.EmpCodigo, True)
            If TextBox5.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox5.Focus()
                Exit Sub
            Else
                Label17.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox5.Text, Principal.EmpCodigo, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty branch field is allowed and skips the lookup entirely.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        If TextBox17.Text.Length = 0 Then Exit Sub
        Label9.Text = ""
        TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)
        If TextBox17.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox17.Focus()
            Exit Sub
        Else
            ' Unlike the vendor lookup, the description is fetched by the code kept in Tag rather
            ' than by the typed number.
            Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, Principal.EmpCodigo, True)
        End If

    End Sub
    ''' <summary>
    ''' Rejects an empty discount by keeping focus on the field, but only while saving is enabled.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not cmdGrabar.Enabled Then Exit Sub
        If TxtMoneda3.Text = "" Then
            Mensaje("Debe ingresar un monto de descuento")
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TxtMoneda6_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not cmdGrabar.Enabled Then Exit Sub
        If TxtMoneda6.Text = "" Then
            Mensaje("Debe cargar un monto para Total Exenta")
            TxtMoneda6.Focus()
        End If
    End Sub


    Private Sub TxtMoneda9_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not cmdGrabar.Enabled Then Exit Sub
        If TxtMoneda9.Text = "" Then
            Mensaje("Debe ingresar un Total Gravada")
            TxtMoneda9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any change to the rounding amount recomputes the total and, through totales, the instalment
    ''' schedule.
    ''' </summary>
    Private Sub TxtMoneda8_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        totales()
    End Sub

    ''' <summary>
    ''' Binds the default currency's first row to TextBox4 and Label16. TextBox4.Tag must be bound
    ''' before MonedaCotizacion runs, because that call reads Tag as the currency code. Any failure
    ''' is caught, and a message appears only when no currency number was bound.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim dtsMonedaPredeterminada As New DataSet
        Try
            dtsMonedaPredeterminada = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox4.DataBindings.Clear()
            Label16.DataBindings.Clear()
            Label16.DataBindings.Add(New Binding("Text", dtsMonedaPredeterminada, "Table.DESMONEDA"))
            TextBox4.DataBindings.Add(New Binding("Text", dtsMonedaPredeterminada, "Table.NUMMONEDA"))
            TextBox4.DataBindings.Add(New Binding("Tag", dtsMonedaPredeterminada, "Table.CODMONEDA"))
            ' codmoneda is read right after binding, so it holds the default currency's code
            ' before the decimal and rate loads run.
            codmoneda = TextBox4.Tag
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()


        Catch
            If TextBox4.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Loads the rates for the company, the currency in TextBox4.Tag and the date in TextBox7. Each
    ''' radio button's Tag is bound to one rate column, and the sale rates are then selected as the
    ''' defaults.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim dtsMonedaCotizacion As New DataSet
        Try
            dtsMonedaCotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox4.Tag, TextBox7.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dtsMonedaCotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dtsMonedaCotizacion, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dtsMonedaCotizacion, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dtsMonedaCotizacion, "Table.Cotizacion2Compra"))

            ' Setting Checked also raises the CheckedChanged handlers, but those do nothing while
            ' cmdGrabar is disabled, so the rate text is assigned explicitly here.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            ' Runs in Finally, so the warning appears both after an exception and when the query
            ' simply returned no rate for that date.
            If (TxtMoneda1.Text.Length = 0) Or (TxtMoneda2.Text.Length = 0) Then Mensaje("No existe una cotización cargada para la fecha " & TextBox7.Text & " , por favor ingrese una")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the default VAT code, loads that VAT's percentage and coefficient, and keeps the
    ''' coefficient in iva.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Dim dtsIvaPredeterminada As New DataSet
        Dim dtsIva As New DataSet
        Try
            TxtMoneda4.DataBindings.Clear()
            TxtMoneda5.DataBindings.Clear()
            dtsIvaPredeterminada = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox9.DataBindings.Add(New Binding("Text", dtsIvaPredeterminada, "Table.CODIVA"))
            dtsIva = SentIva.DsRecorrerDescripcion2(Val(TextBox9.Text), Principal.EmpCodigo)
            TxtMoneda4.DataBindings.Add(New Binding("Text", dtsIva, "Table.PORCENTAJEIVA"))
            TxtMoneda5.DataBindings.Add(New Binding("Text", dtsIva, "Table.COHEFICIENTE"))
            ' The coefficient is copied into iva before its binding is removed; clearing the
            ' binding leaves the text in place for the check in Finally.
            iva = TxtMoneda5.Text
            TxtMoneda5.DataBindings.Clear()

        Catch
        Finally
            If TxtMoneda5.Text = "" Then Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the instalment count to zero and clears the entry fields and the schedule total, then
    ''' focuses the count.
    ''' </summary>
    Private Sub limpiaFormaPago()
        NumericUpDown1.Value = 0.0
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""

        TextBox25.Text = ""
        TxtMoneda14.Text = ""
        NumericUpDown1.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the entry fields and leaves the instalment count and the total untouched.
    ''' </summary>
    Private Sub limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""

        TextBox25.Text = ""
    End Sub
    ''' <summary>
    ''' Replaces detcobranza with an empty table. Importe and Vencimiento are stored as strings, so
    ''' the totals code converts them back to numbers. Lin is the row's 1-based position and is what
    ''' Linea_2 refers to.
    ''' </summary>
    Private Function MakeTableFpago()
        detcobranza = New DataTable("detcobranza")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim cuota As New DataColumn("Cuota", GetType(Long))
        Dim Importe As New DataColumn("Importe", GetType(String))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))

        detcobranza.Columns.Add(Lin)
        detcobranza.Columns.Add(cuota)
        detcobranza.Columns.Add(Importe)
        detcobranza.Columns.Add(Vencimiento)
    End Function
    ''' <summary>
    ''' Writes the entry fields into detcobranza. Empty cuota and importe fields are first set to
    ''' "0". The table is attached to myDataSet2 only once.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If TxtMoneda16.Text.Length = 0 Then
            TxtMoneda16.Text = 0
        End If
        If TxtMoneda13.Text.Length = 0 Then
            TxtMoneda13.Text = 0
        End If

        If myDataSet2.Tables.Contains("detcobranza") = False Then
            myDataSet2.Tables.Add(detcobranza)
        End If
        ' Edit mode overwrites row Linea_2 - 1 and then resets both Linea_2 and EstadoDetalle2, so
        ' the next call appends again.
        If EstadoDetalle2 = 2 Then
            detcobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detcobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text

            detcobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim Nitem As Integer
            ' A new row's line number is the count plus one, e.g. with 3 rows it gets Lin 4 and is
            ' written at index 3.
            Nitem = detcobranza.Rows.Count + 1
            Dim aux As DataRow
            aux = detcobranza.NewRow
            aux("Lin") = Nitem
            detcobranza.Rows.Add(aux)
            detcobranza.Rows(Nitem - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", Nitem, TxtMoneda16.Text)
            detcobranza.Rows(Nitem - 1).Item("Importe") = TxtMoneda13.Text
            detcobranza.Rows(Nitem - 1).Item("Vencimiento") = TextBox25.Text
        End If
    End Function

    ''' <summary>
    ''' Styles DgCuotas. MappingName must equal the table name "detcobranza" for the style to apply,
    ''' and the Lin column has width 0 so it stays hidden while still holding the line number.
    ''' </summary>
    Private Function MakeDataStyleCobranza()

        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "detcobranza"
        ts1.AlternatingBackColor = Color.LightGray
        'crear colulmnas
        Dim TextCol As DataGridTextBoxColumn

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Lin"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cuota"
        TextCol.HeaderText = "Cuota"
        TextCol.Width = 65
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Importe"
        TextCol.HeaderText = "Importe"
        TextCol.Width = 95
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Vencimiento"
        TextCol.HeaderText = "Vencimiento"
        TextCol.Width = 105
        ts1.GridColumnStyles.Add(TextCol)

        ts1.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so all changes go through the entry fields and
        ' MakeDataSetCobranza.
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(ts1)
    End Function
    Private Function agregarcuotas()
        limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Loads row Linea_2 into the entry fields and switches to edit mode, so the next
    ''' MakeDataSetCobranza overwrites that row instead of appending.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detcobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detcobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detcobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function
    ''' <summary>
    ''' Requires an amount and a due date, then appends or overwrites a row, reapplies the style,
    ''' rebinds the grid and rechecks the sum against the invoice total.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar un importe de cuota")
            TxtMoneda13.Focus()
            Exit Function
        ElseIf TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        Else
            MakeDataSetCobranza()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detcobranza")
            MakeTotalesCobranza()
        End If
    End Function
    ''' <summary>
    ''' Rebuilds the whole schedule from the instalment count, the start date in TextBox22 and the
    ''' total in TxtMoneda7, resetting the edit state so every row is appended.
    ''' </summary>
    Private Function GeneraCuotas()
        If cmdGrabar.Enabled = False Then Exit Function
        Dim i, CantCuotas As Integer
        Dim ImporteCuota As Decimal
        Dim I1 As Integer
        Dim DiferenciaCuota, ImporteTotal As Decimal
        myDataSet2 = New DataSet
        MakeTableFpago()
        limpiardetallepago()
        Linea_2 = 0
        EstadoDetalle2 = 0
        CantCuotas = NumericUpDown1.Value 'cant. de Cuotas
        ' Converting the start date text to Date throws if the text is not a valid date.
        Dim Vence As Date = TextBox22.Text  ' Fecha inicio de Vencimiento
        If CantCuotas = 0 Then 'Crea una cuota al contado
            ImporteCuota = TxtMoneda7.Text
        Else
            ' A currency whose DECIMALES value is "0" rounds instalments to whole units; any other
            ' value uses candecimales.
            If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox4.Text.Trim, Principal.EmpCodigo, True) = "0" Then
                I1 = 0
            Else
                I1 = candecimales
            End If
            ' Example: 1000 split into 3 instalments at 2 decimals gives 333.33 each.
            ImporteCuota = Math.Round(CDbl(TxtMoneda7.Text / CantCuotas), I1)
        End If
        If CantCuotas = 0 Then 'Crea una cuota al contado

            ' With a count of zero, the loop 0 To 0 runs once and creates a single instalment
            ' numbered 0 for the full total.
            For i = 0 To CantCuotas
                TxtMoneda16.Text = i
                TxtMoneda13.Text = ImporteCuota
                Call TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = Vence
                ' Each next due date is one month plus VencimientoFactura days later, e.g. start
                ' 10 Jan with 0 extra days gives 10 Feb and then 10 Mar.
                Vence = Vence.AddMonths(1)
                Vence = Vence.AddDays(VencimientoFactura)
                ImporteTotal = ImporteTotal + ImporteCuota
                MakeDataSetCobranza()
                limpiardetallepago()
            Next
        Else
            For i = 1 To CantCuotas 'crea cuotas a partir de la 1º
                TxtMoneda16.Text = i
                TxtMoneda13.Text = ImporteCuota
                Call TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = Vence
                Vence = Vence.AddMonths(1)
                Vence = Vence.AddDays(VencimientoFactura)
                ImporteTotal = ImporteTotal + ImporteCuota
                MakeDataSetCobranza()
                limpiardetallepago()
            Next
            ' Moves the rounding remainder onto one row. Example: 3 × 333.33 = 999.99 is below
            ' 1000, so 0.01 goes to the first row. Example: 200 / 3 gives 3 × 66.67 = 200.01, so
            ' 0.01 comes off the last row.
            Select Case ImporteTotal
                Case Is < TxtMoneda7.Text
                    DiferenciaCuota = Math.Round(CDbl(TxtMoneda7.Text - ImporteTotal), I1)
                    ' Importe holds text, and the late-bound addition turns it into a number
                    ' before the adjusted value is stored back.
                    detcobranza.Rows(0).Item("Importe") += DiferenciaCuota
                    ImporteTotal = ImporteTotal + DiferenciaCuota
                Case Is > TxtMoneda7.Text
                    DiferenciaCuota = Math.Round(CDbl(ImporteTotal - TxtMoneda7.Text), I1)
                    detcobranza.Rows(CantCuotas - 1).Item("Importe") -= DiferenciaCuota
                    ImporteTotal = ImporteTotal - DiferenciaCuota
            End Select
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detcobranza")
        ' After the adjustment, the displayed schedule total equals the invoice total.
        TxtMoneda14.Text = ImporteTotal
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function
    ''' <summary>
    ''' The hit-tested row's hidden column 0 (Lin) gives the 1-based line number, and that row is
    ''' then loaded for editing. Any exception from the lookup or the load is swallowed by the empty
    ''' Catch.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid) ' cast the sender object to DataGrid
            Dim hti As DataGrid.HitTestInfo ' to get the row and column position
            hti = dg.HitTest(e.X, e.Y) ' get the coordinates from the event argument 'e'
            Linea_2 = DgCuotas.Item(hti.Row, 0)
            DgCuotas.Select(hti.Row) 'the highlighed row in the grid
            CargarLinea2()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Same as cargardetalle2 but formats the fields through TextoText and puts focus on the
    ''' amount, which is the usual field to change.
    ''' </summary>
    Private Sub CargarLinea2()

        TxtMoneda16.Text = detcobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda16.TextoText(TxtMoneda16.Text)
        TxtMoneda13.Text = detcobranza.Rows(Linea_2 - 1).Item("Importe")
        TxtMoneda13.TextoText(TxtMoneda13.Text)
        TextBox25.Text = detcobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    ''' <summary>
    ''' Each rate radio button copies its bound rate from Tag into the matching rate field, only
    ''' while saving is enabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Not cmdGrabar.Enabled Then Exit Sub
        TxtMoneda1.Text = rbCotizacion1Compra.Tag
        Call TxtMoneda1.TextoText(TxtMoneda1.Text)
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Not cmdGrabar.Enabled Then Exit Sub
        TxtMoneda1.Text = rbCotizacion1Venta.Tag
        Call TxtMoneda1.TextoText(TxtMoneda1.Text)
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Not cmdGrabar.Enabled Then Exit Sub
        TxtMoneda2.Text = rbCotizacion2Compra.Tag
        Call TxtMoneda2.TextoText(TxtMoneda2.Text)
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Not cmdGrabar.Enabled Then Exit Sub
        TxtMoneda2.Text = rbCotizacion2Venta.Tag
        Call TxtMoneda2.TextoText(TxtMoneda2.Text)
    End Sub

    ''' <summary>
    ''' Sums every row's Importe text as Decimal into TxtMoneda14 and warns while saving if the sum
    ''' differs from the invoice total, e.g. 333.34 + 333.33 + 333.33 = 1000 gives no warning.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim SumaImportes, Importes As Decimal
        Dim I1 As Integer
        Dim TotalCuotas, TotalFactura As Decimal
        SumaImportes = 0
        For I1 = 1 To detcobranza.Rows.Count
            Importes = detcobranza.Rows(I1 - 1).Item("Importe")
            SumaImportes = SumaImportes + Importes
        Next
        TxtMoneda14.Text = SumaImportes
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        TotalCuotas = TxtMoneda14.Text
        TotalFactura = TxtMoneda7.Text
        If TotalCuotas <> TotalFactura Then
            If cmdGrabar.Enabled Then Mensaje("la suma de los importes no coinciden con el total de la factura")
        End If
    End Sub

    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, formatted through TextoText, with no comparison against the
    ''' invoice total and no message.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim SumaImportes As Decimal
        Dim I1 As Integer

        SumaImportes = 0
        For I1 = 1 To detcobranza.Rows.Count
            SumaImportes = SumaImportes + detcobranza.Rows(I1 - 1).Item("Importe")
        Next
        TxtMoneda14.Text = SumaImportes
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub
    ''' <summary>
    ''' Disables GroupBox1 and GroupBox3 together; HabilitarPaneles re-enables exactly the same
    ''' pair.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False

        GroupBox3.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True

        GroupBox3.Enabled = True
    End Sub

    ''' <summary>
    ''' The up and down arrows in the start-date field both move focus to the instalment count.
    ''' </summary>
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
            Case Else
        End Select
    End Sub

End Class
End Namespace
