' Builds and edits the payment schedule of a supplier debit form: it loads the exchange rates for
' a currency and date, splits the voucher total into monthly installments, and lets the user edit
' single rows from the grid. GeneraCuotas creates a fresh myDataSet2 and detcobranza table. It
' then fills rows through MakeDataSetCobranza, styles DgCuotas and shows the corrected total.
' Clicking the grid sets the shared Linea_2, a 1-based row number, and EstadoDetalle2 = 2, so the
' next MakeDataSetCobranza call overwrites that row instead of appending one. Most input handlers
' do nothing while cmdGrabar is disabled. Option Compare Text makes the string comparisons below,
' such as the textfocus2 markers, case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form

#Region "Funciones Privadas"

    ''' <summary>
    ''' Fetches the rates for the company, the currency code kept in TextBox4.Tag and the date in
    ''' TextBox7, and binds them into the Tag of the four rate radio buttons. It then preselects the
    ''' sale rates as the defaults for both rate boxes. Any exception is swallowed, but the Finally
    ''' block still warns whenever either rate box ends up empty.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim MyDataSet As New DataSet
            MyDataSet = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox4.Tag, TextBox7.Text)

            ' Limpio binding con Detalle
            TxtMoneda1.DataBindings.Clear()
            ' Bindings must be cleared before they are added again on a repeat call, because
            ' Windows Forms rejects a second binding to the same property of a control.
            TxtMoneda2.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            ' Actualizo con datos de Moneda
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", MyDataSet, "Table.Cotizacion1Venta"))
            ' Each binding reads the first row of the dataset's table named "Table", so only one
            ' rate row per date is used.
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", MyDataSet, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", MyDataSet, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", MyDataSet, "Table.Cotizacion2Compra"))

            ' **********************************************************************
            rbCotizacion1Venta.Checked = True
            ' The Tag was filled by the binding just added, so it can be copied straight into the
            ' rate box without waiting for the CheckedChanged handler, which is skipped while
            ' cmdGrabar is disabled.
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            rbCotizacion2Venta.Checked = True
            ' **********************************************************************

        Catch

        Finally
            ' The check runs even after a swallowed failure, so a date with no rate row still
            ' produces the warning.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then

                Mensaje("No existe una cotización cargada para la fecha " & TextBox7.Text & " , por favor ingrese una")
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Resets the installment count, the entry fields and the schedule total. Setting the count to
    ''' 0 can raise NumericUpDown1_ValueChanged, which may regenerate the schedule.
    ''' </summary>
    Private Sub limpiaFormaPago()
        NumericUpDown1.Value = 0
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        TxtMoneda14.Text = ""
        NumericUpDown1.Focus()
    End Sub

    ''' <summary>
    ''' Clears only the three per-row entry fields and leaves the count and total untouched, so the
    ''' next row can be typed in or generated.
    ''' </summary>
    Private Sub limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    ''' <summary>
    ''' Replaces the shared detcobranza field with an empty table. Importe and Vencimiento are kept
    ''' as text, so later sums rely on late-bound conversion back to numbers. The table is not yet
    ''' in any DataSet; MakeDataSetCobranza attaches it.
    ''' </summary>
    Private Function MakeTableFpago()
        detcobranza = New DataTable("detcobranza")
        'creamos las columnas que va a tener nuestra tabla. (campos del archivo de datos)
        Dim mCol As DataColumn
        mCol = New DataColumn("Lin", GetType(Long))
        Dim mCol2 As DataColumn
        mCol2 = New DataColumn("Cuota", GetType(Long))
        Dim mCol3 As DataColumn
        mCol3 = New DataColumn("Importe", GetType(String))
        Dim mCol4 As DataColumn
        mCol4 = New DataColumn("Vencimiento", GetType(String))
        detcobranza.Columns.Add(mCol)
        detcobranza.Columns.Add(mCol2)
        detcobranza.Columns.Add(mCol3)
        detcobranza.Columns.Add(mCol4)
    End Function

    ''' <summary>
    ''' Turns the three entry fields into one table row: it overwrites row Linea_2 when in edit mode
    ''' (EstadoDetalle2 = 2) and appends a row otherwise. Empty number or amount fields become 0.
    ''' Text that is not numeric makes the implicit conversion throw.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If TxtMoneda16.Text.Length = 0 Then
            TxtMoneda16.Text = 0
        End If
        If TxtMoneda13.Text.Length = 0 Then
            TxtMoneda13.Text = 0
        End If

        Dim MNumeroCuota As Long = TxtMoneda16.Text
        Dim MImporte As Decimal = TxtMoneda13.Text


        ' **** Dataset , tabla y columnas ****
        If myDataSet2.Tables.Contains("detcobranza") = False Then
            ' The table is added by name only once. GeneraCuotas always replaces the dataset and
            ' the table together, so a new table is never added to a dataset that already holds an
            ' older one.
            myDataSet2.Tables.Add(detcobranza)
        End If

        ' Linea_2 is the hidden Lin value of the clicked row. Lin equals row index + 1 because
        ' rows are only ever appended here. Leaving edit mode lets the next call append again.
        If EstadoDetalle2 = 2 Then 'estoy en modificacion
            detcobranza.Rows(Linea_2 - 1)("Cuota") = MNumeroCuota
            detcobranza.Rows(Linea_2 - 1)("Importe") = MImporte
            detcobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim MCantFilas As Integer
            Dim newRow As DataRow
            ' With 3 rows already present the new row gets Lin 4 and index 3, which keeps the Lin
            ' = index + 1 rule the grid click relies on.
            MCantFilas = detcobranza.Rows.Count + 1 ' para saber cuantas filas tiene
            newRow = detcobranza.NewRow
            newRow.Item("Lin") = MCantFilas
            detcobranza.Rows.Add(newRow)
            detcobranza.Rows(MCantFilas - 1)("Cuota") = MNumeroCuota
            detcobranza.Rows(MCantFilas - 1)("Importe") = MImporte
            detcobranza.Rows(MCantFilas - 1)("Vencimiento") = TextBox25.Text
        End If

    End Function

    ''' <summary>
    ''' Formats DgCuotas for the detcobranza table. MappingName must match the table name, or the
    ''' grid ignores the style. The grid is made read-only, so rows are changed only through the
    ''' entry fields.
    ''' </summary>
    Private Function MakeDataStyleCobranza() 'en el DataGrid
        Dim tsLineas As New DataGridTableStyle
        tsLineas.MappingName = "detcobranza"
        tsLineas.AlternatingBackColor = System.Drawing.Color.LightGray

        Dim csLineas As DataGridTextBoxColumn
        csLineas = New DataGridTextBoxColumn
        csLineas.MappingName = "Lin"
        csLineas.HeaderText = "Lin" 'opcional
        ' Width 0 hides Lin, but it stays grid column 0, and DgCuotas_MouseUp reads the row number
        ' from there.
        csLineas.Width = 0
        tsLineas.GridColumnStyles.Add(csLineas)

        csLineas = New DataGridTextBoxColumn
        csLineas.MappingName = "Cuota"
        csLineas.HeaderText = "Cuota" 'opcional
        csLineas.Width = 65
        tsLineas.GridColumnStyles.Add(csLineas)

        csLineas = New DataGridTextBoxColumn
        csLineas.MappingName = "Importe"
        csLineas.HeaderText = "Importe"
        csLineas.Width = 95
        tsLineas.GridColumnStyles.Add(csLineas)

        csLineas = New DataGridTextBoxColumn
        csLineas.MappingName = "Vencimiento"
        csLineas.HeaderText = "Vencimiento"
        csLineas.Width = 105
        tsLineas.GridColumnStyles.Add(csLineas)

        tsLineas.SelectionBackColor = Color.PaleGreen
        'muestro los datos en el grilla
        DgCuotas.ReadOnly = True
        ' Clearing first keeps repeated calls from stacking a second style for the same table.
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(tsLineas)
    End Function

    ''' <summary>
    ''' Prepares an empty entry for the next manual installment and puts the cursor on its number.
    ''' </summary>
    Private Function agregarcuotas()
        limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Loads row Linea_2 into the entry fields and switches to edit mode, so the next
    ''' MakeDataSetCobranza overwrites this row instead of appending one.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detcobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detcobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detcobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' Validates that an amount and a due date were entered, then writes the row, restyles and
    ''' rebinds the grid, and rechecks the total. It returns True only on success; the early exits
    ''' return Nothing, which the caller's If treats as False.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar un importe de cuota")
            TxtMoneda13.Focus()
            Exit Function
        End If

        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        End If

        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detcobranza") 'cargo la grilla con el set de datos
        MakeTotalesCobranza()
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the whole schedule from the voucher total (TxtMoneda7), the installment count and
    ''' the first due date (TextBox22), discarding any rows entered by hand. Example: a total of 100
    ''' over 3 months with 2 decimals gives 33.33 each; the sum of 99.99 is 0.01 short, so row 0
    ''' becomes 33.34.
    ''' </summary>
    Private Function GeneraCuotas()
        If Me.cmdGrabar.Enabled = False Then Exit Function
        myDataSet2 = New DataSet
        MakeTableFpago()
        limpiardetallepago()
        Linea_2 = 0
        EstadoDetalle2 = 0

        Dim cantMeses As Integer
        Dim Decimales As Integer
        Dim MImporte, SumaCuotas, Diferencia As Decimal
        Dim Fecha_fac As Date

        cantMeses = CInt(NumericUpDown1.Value)    'cantidad de meses que se va a pagar la factura
        Fecha_fac = CDate(TextBox22.Text) ' fecha que tiene que figurar en el primer mes
        ' A count of 0 is treated as a single payment of the whole total, so no division or
        ' rounding is done.
        If cantMeses = 0 Then
            MImporte = TxtMoneda7.Text
        Else

            ' The currency lookup decides the precision: when it returns "0" amounts are rounded
            ' to whole units, otherwise candecimales places are used.
            If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox4.Text.Trim, Principal.EmpCodigo, True) = "0" Then
                Decimales = 0
            Else
                Decimales = candecimales
            End If

            ' Math.Round with a digit count rounds midpoints to even, and any remaining cents are
            ' corrected after the loop.
            MImporte = Math.Round(TxtMoneda7.Text / cantMeses, Decimales)
        End If

        If cantMeses = 0 Then
            ' The loop from 0 To 0 runs once, so a count of 0 yields one row numbered 0 for the
            ' full total.
            For cuota As Integer = 0 To cantMeses
                TxtMoneda16.Text = cuota   'numero de cuota
                TxtMoneda13.Text = MImporte  'importe
                TextBox25.Text = Fecha_fac  'fecha tent. de vencimiento
                Fecha_fac = Fecha_fac.AddMonths(1)   'le sumo un Mes
                ' The extra days build up: with VencimientoFactura = 5, the third installment
                ' falls two months plus 10 days after the first. AddMonths clamps to the last day
                ' of shorter months.
                Fecha_fac = Fecha_fac.AddDays(VencimientoFactura)
                SumaCuotas = SumaCuotas + MImporte
                MakeDataSetCobranza() ' pasa datos al dataset
                limpiardetallepago()
            Next cuota
        Else
            For cuota As Integer = 1 To cantMeses
                TxtMoneda16.Text = cuota   'numero de cuota
                TxtMoneda13.Text = MImporte  'importe
                ' The date is stored as text in the current culture format, and CargarLinea2 and
                ' TextBox25_Validated read it back as such.
                TextBox25.Text = Fecha_fac  'fecha tent. de vencimiento
                Fecha_fac = Fecha_fac.AddMonths(1)   'le sumo un Mes
                Fecha_fac = Fecha_fac.AddDays(VencimientoFactura)
                SumaCuotas = SumaCuotas + MImporte
                MakeDataSetCobranza() ' pasa datos al dataset
                limpiardetallepago()
            Next cuota

            If SumaCuotas < TxtMoneda7.Text Then
                Diferencia = Math.Round(TxtMoneda7.Text - SumaCuotas, Decimales)
                ' A sum that falls short goes onto the first installment. The cell holds text, so
                ' the late-bound += converts it, adds the difference and stores the result back as
                ' text.
                detcobranza.Rows(0)("Importe") += Diferencia
                SumaCuotas = SumaCuotas + Diferencia
            ElseIf SumaCuotas > TxtMoneda7.Text Then
                Diferencia = Math.Round(SumaCuotas - TxtMoneda7.Text, Decimales)
                ' An excess comes off the last installment. cantMeses - 1 is the last index
                ' because the table was rebuilt with exactly cantMeses rows. Example: 200 over 3
                ' with 0 decimals gives 67 each, 201 in all, so the last row becomes 66.
                detcobranza.Rows(cantMeses - 1)("Importe") -= Diferencia
                SumaCuotas = SumaCuotas - Diferencia
            End If
        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detcobranza") 'cargo la grilla con el set de datos

        'TxtMoneda14 es el que va en el detalle de FPago
        'TxtMoneda7 es el que viene de la factura
        TxtMoneda14.Text = SumaCuotas
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Function

    ''' <summary>
    ''' Reads the hidden Lin value from column 0 of the clicked row and loads that row for editing.
    ''' A click outside the rows gives row -1; that read throws, the Catch absorbs it, and Linea_2
    ''' and the fields stay as they were.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try

            Dim dg As DataGrid = CType(sender, DataGrid)

            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)

            Linea_2 = DgCuotas.Item(hti.Row, 0) 'obtengo lineadetalle
            DgCuotas.Select(hti.Row)
            CargarLinea2()
        Catch

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same loading as cargardetalle2, but it formats both numeric fields for display and focuses
    ''' the amount, since that is usually what gets edited.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detcobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda16.TextoText(TxtMoneda16.Text)
        TxtMoneda13.Text = detcobranza.Rows(Linea_2 - 1)("Importe")
        TxtMoneda13.TextoText(TxtMoneda13.Text)
        TextBox25.Text = detcobranza.Rows(Linea_2 - 1)("Vencimiento")

        TxtMoneda13.Focus()
        EstadoDetalle2 = 2

    End Sub

    ''' <summary>
    ''' Switching to the primary buy rate copies its bound Tag into TxtMoneda1; the three handlers
    ''' below do the same for the other rate choices.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        TxtMoneda1.Text = rbCotizacion1Compra.Tag
        TxtMoneda1.TextoText(TxtMoneda1.Text)

    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        TxtMoneda1.Text = rbCotizacion1Venta.Tag
        TxtMoneda1.TextoText(TxtMoneda1.Text)
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        TxtMoneda2.Text = rbCotizacion2Compra.Tag
        TxtMoneda2.TextoText(TxtMoneda2.Text)
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        TxtMoneda2.Text = rbCotizacion2Venta.Tag
        TxtMoneda2.TextoText(TxtMoneda2.Text)
    End Sub

    ''' <summary>
    ''' Sums the Importe text cells as Decimal, shows the total and compares it with the voucher
    ''' total. Both boxes are first formatted with TextoText, so the comparison uses their
    ''' TxtMonedaBase strings rather than the numbers. An empty table gives 0. The mismatch warning
    ''' appears only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim Tot_Imp As Decimal
        Dim Lineas1 As Integer = detcobranza.Rows.Count

        For cantdetalle As Integer = 1 To Lineas1
            Tot_Imp += detcobranza.Rows(cantdetalle - 1)("Importe")
        Next cantdetalle

        TxtMoneda14.Text = Tot_Imp
        TxtMoneda14.TextoText(TxtMoneda14.Text)

        TxtMoneda7.TextoText(TxtMoneda7.Text)
        Dim primerTot As String = TxtMoneda14.TxtMonedaBase
        Dim segundoTot As String = TxtMoneda7.TxtMonedaBase

        If primerTot <> segundoTot Then
            If Me.cmdGrabar.Enabled = True Then
                Mensaje("la suma de los importes no coinciden con el total de la factura")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recomputes and shows the schedule total like MakeTotalesCobranza, but without comparing it
    ''' with the voucher total or warning.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim Tot_Imp As Decimal
        Dim Lineas1 As Integer = detcobranza.Rows.Count

        For cantdetalle As Integer = 1 To Lineas1
            Tot_Imp += detcobranza.Rows(cantdetalle - 1)("Importe")
        Next cantdetalle

        TxtMoneda14.Text = Tot_Imp
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub
#End Region
#Region "Moverse en los Objetos"

    ''' <summary>
    ''' Disables both group boxes together; HabilitarPaneles below reverses it.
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
    ''' The Up and Down arrows move focus between neighboring fields in the handlers below. Here
    ''' both keys lead to the installment count.
    ''' </summary>
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda7.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub


    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

#End Region

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the rate boxes for the voucher amount fields.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda9.Focus()
            Case Keys.Down
                TxtMoneda8.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TxtMoneda9.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda8.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda7.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda16.Focus()
            Case Keys.Down
                TextBox25.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps back to the installment number, so the arrows cycle through the three row entry
    ''' fields.
    ''' </summary>
    Private Sub TextBox25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda13.Focus()
            Case Keys.Down
                TxtMoneda16.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' textfocus2 works as a state marker. Arriving with "linea" tries to add the entered row; on
    ''' success the marker changes, so the second If in the same call runs at once and clears the
    ''' fields for the next row. Arriving with "agregarcuotas()" only clears and refocuses.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            If Me.agregarNuevaCuota() Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            End If
        End If

        If textfocus2.Text = "agregarcuotas()" Then
            Me.agregarcuotas()
            TxtMoneda16.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Leaving the first due date regenerates the schedule, but only with a nonzero voucher amount
    ''' and a parseable date. Val reads the leading numeric part of the text, so an empty amount
    ''' counts as 0.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        If Val(TxtMoneda7.Text) = 0.0 Then
            Mensaje("Ingrese Importe del Comprobante")
            TxtMoneda6.Focus()
            Exit Sub
        End If

        If TextBox22.Text.Length = 0 Then Exit Sub

        If IsDate(TextBox22.Text) = False Then
            Mensaje("No ha ingresado una fecha correcta")
            TextBox22.Focus()
            Exit Sub
        End If
        If Me.cmdGrabar.Enabled = True Then
            GeneraCuotas()
        End If

    End Sub

    Private Sub SeleccionaTexto(ByRef NumericUpDown As NumericUpDown)
    End Sub

    ''' <summary>
    ''' An empty due date is accepted here; agregarNuevaCuota rejects it later. Any other text must
    ''' parse as a date, or focus returns to the field.
    ''' </summary>
    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
        If TextBox25.Text.Length = 0 Then Exit Sub
        If IsDate(TextBox25.Text) = False Then
            Mensaje("No ha ingresado una fecha correcta")
            TextBox25.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The rate date may be empty; otherwise it must parse as a date before MonedaCotizacion can
    ''' use it.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length = 0 Then Exit Sub
        If IsDate(TextBox7.Text) = False Then
            Mensaje("No ha ingresado una fecha correcta")
            TextBox7.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Both rate boxes are required: leaving one empty shows a message and puts the focus back.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TxtMoneda1.Text.Length = 0 Then
            Mensaje("Ingrese la Cotización")
            TxtMoneda1.Focus()
        End If
    End Sub

    Private Sub TxtMoneda2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Validated
        If TxtMoneda2.Text.Length = 0 Then
            Mensaje("Ingrese la Cotización de la Moneda Secundaria")
            TxtMoneda2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Changing the installment count regenerates the schedule at once, under the same amount rule
    ''' as TextBox22_Validated. Without a valid first due date the change is only kept until that
    ''' date is entered.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        If Val(TxtMoneda7.Text) = 0.0 Then
            Mensaje("Ingrese Importe del Comprobante")
            e = EventArgs.Empty
            TxtMoneda6.Focus()
            Exit Sub
        End If
        If TextBox22.Text.Length > 0 AndAlso IsDate(TextBox22.Text) Then
            If Me.cmdGrabar.Enabled = True Then
                GeneraCuotas()
            End If
        End If
    End Sub

End Class
End Namespace
