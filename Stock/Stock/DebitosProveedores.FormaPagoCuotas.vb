' Sets up the default currency, cost centre and expense type on the supplier debit form, and
' builds its schedule of instalments. Each default comes from sentFuncion.Predeterminado and is
' bound to a text box, with the code kept in Tag and the description in a label. The chosen
' currency and Fecha1 then drive the exchange-rate lookup. Instalments live in the detcobranza
' table inside myDataSet2 and are shown in DgCuotas. Linea_2 and EstadoDetalle2 decide whether
' MakeDataSetCobranza appends a row or overwrites the one picked in the grid. MakeTableFpago must
' create detcobranza before any row is written.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports Stock.Funciones
Imports Stock.Reportes
Imports Stock.Principal
Imports CrystalDecisions.CrystalReports.Engine
Imports Stock.BaseDeDatos
Imports System.ComponentModel
Imports System
Imports System.Net.Mail
Imports MetroFramework
Imports CrystalDecisions.Shared
Imports Stock.sentBD
Imports System.Windows.Forms
Imports System.IO.Stream
Imports Stock.reporteDebitosProveedores
Namespace Stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Binds the first row of the returned "Table" to TextBox4 (number in Text, code in Tag) and to
    ''' Label16 (description), then copies the code into codmoneda. Any exception is swallowed. The
    ''' Finally check covers both a missing default and a failed query, because either one leaves
    ''' TextBox4 empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try

            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            ' Bindings are cleared first because WinForms rejects a second binding on the same
            ' property, and this method can run more than once.
            TextBox4.DataBindings.Clear()
            Label16.DataBindings.Clear()
            Label16.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox4.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = CLng(TextBox4.Tag)
            ' Must run after the Tag binding, because MonedaCotizacion reads the currency code
            ' from TextBox4.Tag.
            MonedaCotizacion()
        Catch

        Finally

            If TextBox4.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            Else

            End If

        End Try

    End Sub
    ''' <summary>
    ''' Same pattern as MonedaPredeterminada for the cost centre, with no follow-up lookups. The
    ''' code sits in TextBox12.Tag.
    ''' </summary>
    Private Sub CentroCostoPredeterminada()
        Try

            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODCENTRO", "NUMCENTRO", "DESCENTRO", "CENTROCOSTO", Principal.EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Clear()
            Label29.DataBindings.Clear()
            Label29.DataBindings.Add(New Binding("Text", ds, "Table.DESCENTRO"))
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.NUMCENTRO"))
            TextBox12.DataBindings.Add(New Binding("Tag", ds, "Table.CODCENTRO"))
        Catch

        Finally

            If TextBox12.Text = "" Then
                Mensaje("No existe un centro de costo predeterminado, por favor ingrese uno", WinPopup1)
            Else

            End If

        End Try
    End Sub
    ''' <summary>
    ''' Expense types are chosen by the PREDETERMINADO column rather than PRIORIDAD. Once the type
    ''' is bound, its linked ledger account is looked up and shown in TxtConta1 and Label32.
    ''' </summary>
    Private Sub TipoGastoPredeterminado()
        Try

            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODTIPOGASTODET", "NUMTIPOGASTODET", "DESTIPOGASTODET", "TIPOGASTODET", Principal.EmpCodigo, "PREDETERMINADO")
            TextBox1.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESTIPOGASTODET"))
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMTIPOGASTODET"))
            TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODTIPOGASTODET"))

            ' ISNULL returns 0 when the type has no account, and Val returns 0 for an empty Tag.
            ' The two description lookups below therefore always get a number.
            TxtConta1.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPLANCUENTA, 0)", "TIPOGASTODET", "CODTIPOGASTODET", Val(TextBox1.Tag), Principal.EmpCodigo)

            TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
            Label32.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
            TxtConta1.SetText(TxtConta1.Text)


            ' A description of "0" is treated as no account, so the label is blanked rather than
            ' showing the zero.
            If Label32.Text.Trim = "0" Then
                Label32.Text = ""
            End If

        Catch

        Finally

            If TextBox1.Text = "" Then
                Mensaje("No existe un Tipo de Gasto predeterminado, por favor ingrese uno", WinPopup1)
            Else

            End If

        End Try
    End Sub
    ''' <summary>
    ''' Fetches buy and sell rates for two quotations, for the currency in TextBox4.Tag on Fecha1's
    ''' date. Each rate is held in the Tag of its radio button, so the CheckedChanged handlers can
    ''' copy it into TxtMoneda1 or TxtMoneda2 later.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try

            Dim cotizacion As New DataSet
            cotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, CLng(TextBox4.Tag), Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", cotizacion, "Table.Cotizacion1Venta"))

            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", cotizacion, "Table.Cotizacion1Compra"))

            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", cotizacion, "Table.Cotizacion2Venta"))

            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", cotizacion, "Table.Cotizacion2Compra"))
            ' The sell rates are the defaults. They are copied explicitly here because the
            ' CheckedChanged handlers only copy while cmdGrabar is enabled.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            rbCotizacion2Venta.Checked = True
        Catch

        Finally

            ' Or evaluates both sides, so one missing quotation is enough to show the message.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            Else

            End If

        End Try


    End Sub

    ''' <summary>
    ''' Full reset of the instalment entry: the count goes back to 1, and the entry fields and the
    ''' shown total are cleared.
    ''' </summary>
    Private Sub limpiaFormaPago()

        NumericUpDown1.Value = 1
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        TxtMoneda14.Text = ""
        NumericUpDown1.Focus()

    End Sub
    ''' <summary>
    ''' Clears only the three entry fields and keeps the total. GeneraCuotas calls it between
    ''' generated rows.
    ''' </summary>
    Private Sub limpiardetallepago()

        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""

    End Sub

    ''' <summary>
    ''' Replaces detcobranza with a new, empty table. The old table stays in any DataSet that
    ''' already held it, so GeneraCuotas creates a new myDataSet2 before calling this. Importe and
    ''' Vencimiento are string columns, so any arithmetic on them relies on VB conversion.
    ''' </summary>
    Private Function MakeTableFpago()
        detcobranza = New System.Data.DataTable("detcobranza")
        Dim column As DataColumn

        ' Create first column and add to the DataTable.
        column = New DataColumn("Lin", GetType(System.Int64))
        detcobranza.Columns.Add(column)

        ' Create second column.
        column = New DataColumn("Cuota", GetType(System.Int64))
        detcobranza.Columns.Add(column)

        column = New DataColumn("Importe", GetType(System.String))
        detcobranza.Columns.Add(column)


        column = New DataColumn("Vencimiento", GetType(System.String))
        detcobranza.Columns.Add(column)

    End Function
    ''' <summary>
    ''' Writes the entry fields into detcobranza; empty number or amount fields are first set to 0.
    ''' With EstadoDetalle2 = 2 it overwrites row Linea_2, which is 1-based. Otherwise it appends a
    ''' row whose Lin is count + 1, so Lin always equals position + 1 while rows are only appended.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If TxtMoneda16.Text.Length = 0 Then
            TxtMoneda16.Text = 0
        End If
        If TxtMoneda13.Text.Length = 0 Then
            TxtMoneda13.Text = 0
        End If
        ' Implicit conversion from text, so non-numeric input throws here.
        Dim moneda As Long = TxtMoneda16.Text
        Dim importe As Decimal = TxtMoneda13.Text
        ' The table is attached only once, because adding the same DataTable to a DataSet twice
        ' throws.
        If myDataSet2.Tables.Contains("detcobranza") = False Then
            myDataSet2.Tables.Add(detcobranza)
        End If

        If EstadoDetalle2 = 2 Then
            detcobranza.Rows(Linea_2 - 1).Item("Cuota") = moneda
            detcobranza.Rows(Linea_2 - 1).Item("Importe") = importe
            detcobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            ' Leaves edit mode so the next call appends again.
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim nLinea As Integer = detcobranza.Rows.Count + 1
            Dim row As DataRow = detcobranza.NewRow()
            row("Lin") = nLinea
            detcobranza.Rows.Add(row)

            detcobranza.Rows(nLinea - 1).Item("Cuota") = moneda
            detcobranza.Rows(nLinea - 1).Item("Importe") = importe

            detcobranza.Rows(nLinea - 1).Item("Vencimiento") = TextBox25.Text
        End If
    End Function

    ''' <summary>
    ''' The style's MappingName must equal the table name "detcobranza", or the grid ignores it. Lin
    ''' gets width 0, which hides it while keeping it as column 0 for DgCuotas_MouseUp to read.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        Dim TableStyle As New DataGridTableStyle()
        TableStyle.MappingName = "detcobranza"
        TableStyle.AlternatingBackColor = LightGray

        Dim textcol3 As New DataGridTextBoxColumn()
        textcol3.MappingName = "Lin"
        textcol3.HeaderText = "Lin"
        textcol3.Width = 0
        TableStyle.GridColumnStyles.Add(textcol3)


        Dim textcol2 As New DataGridTextBoxColumn()
        textcol2.MappingName = "Cuota"
        textcol2.HeaderText = "Cuota"
        textcol2.Width = 65
        TableStyle.GridColumnStyles.Add(textcol2)

        textcol2 = New DataGridTextBoxColumn()
        textcol2.MappingName = "Importe"
        textcol2.HeaderText = "Importe"
        textcol2.Width = 95
        TableStyle.GridColumnStyles.Add(textcol2)

        textcol2 = New DataGridTextBoxColumn()
        textcol2.MappingName = "Vencimiento"
        textcol2.HeaderText = "Vencimiento"
        textcol2.Width = 105
        TableStyle.GridColumnStyles.Add(textcol2)

        TableStyle.SelectionBackColor = PaleGreen
        DgCuotas.ReadOnly = True
        ' Clearing first lets the style be rebuilt on every call without stacking duplicates.
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(TableStyle)

    End Function

    Private Function agregarcuotas()
        limpiardetallepago()
        TxtMoneda16.Focus()
    End Function
    ''' <summary>
    ''' Loads row Linea_2 into the entry fields and switches to edit mode, so the next
    ''' MakeDataSetCobranza overwrites that row.
    ''' </summary>
    Private Function cargardetalle2()

        TxtMoneda16.Text = detcobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detcobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detcobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' Requires an amount and a due date, then saves the entry (append or overwrite), rebinds the
    ''' grid and rechecks the total. It returns True only on success; an early exit returns Nothing.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar un importe de cuota", WinPopup1)
            TxtMoneda13.Focus()

            Exit Function
        End If
        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
            TextBox25.Focus()
            Exit Function
        End If

        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detcobranza")
        MakeTotalesCobranza()
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the whole schedule from the invoice total in TxtMoneda7, and does nothing while
    ''' cmdGrabar is disabled. The first due date is TextBox22, and each later one is one month plus
    ''' VencimientoFactura days after the previous. For example, starting on 10 March with
    ''' VencimientoFactura = 5 gives 10 March, 15 April and 20 May.
    ''' </summary>
    Private Function GeneraCuotas()

        Dim dem As Date
        If cmdGrabar.Enabled = False Then
            Exit Function
        End If
        myDataSet2 = New DataSet
        MakeTableFpago()
        limpiardetallepago()
        Linea_2 = 0
        EstadoDetalle2 = 0
        Dim i As Integer
        ' Convert.ToInt32 rounds a Decimal to the nearest whole number, with ties going to the
        ' even number.
        Dim cant As Integer = Convert.ToInt32(NumericUpDown1.Value) ' REDONDEA LA CIFRA
        dem = TextBox22.Text
        Dim imp As Decimal
        Dim algo As Decimal
        Dim f As Integer
        ' A count of 0 gives a single instalment numbered 0 for the full total. The loop runs 0 To
        ' 0 once, and no rounding correction is needed.
        If cant = 0 Then
            imp = TxtMoneda7.Text
        Else
            ' A currency whose DECIMALES is "0" rounds to whole units; every other currency uses
            ' candecimales places.
            If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox4.Text.Trim, Principal.EmpCodigo) = "0" Then
                f = 0
            Else
                f = candecimales
            End If
            ' Example: a total of 100 split into 3 at 2 decimals gives 33.33 each, so y = 99.99.
            ' The correction below then adds 0.01 to the first instalment, making it 33.34.
            imp = Math.Round(TxtMoneda7.Text / cant, f)

        End If
        Dim y As Decimal
        If cant = 0 Then

            For i = 0 To cant
                TxtMoneda16.Text = i
                TxtMoneda13.Text = imp

                TextBox25.Text = dem

                ' AddMonths clamps to the end of the month, so 31 January becomes the last day of
                ' February. The extra days then accumulate from that clamped date.
                dem = dem.AddMonths(1)
                dem = dem.AddDays(VencimientoFactura)
                y += imp

                ' Each pass appends a row, because EstadoDetalle2 was reset to 0 above.
                MakeDataSetCobranza()
                limpiardetallepago()
            Next i
        Else
            For i = 1 To cant
                TxtMoneda16.Text = i
                TxtMoneda13.Text = imp
                TextBox25.Text = dem
                dem = dem.AddMonths(1)
                dem = dem.AddDays(VencimientoFactura)
                y += imp

                MakeDataSetCobranza()
                limpiardetallepago()
            Next i
            ' Rounding drift is moved into one row. A shortfall goes onto the first instalment: 10
            ' split into 3 at 0 decimals gives 3+3+3, so the first becomes 4. An excess comes off
            ' the last: 11 gives 4+4+4, so the last becomes 3. Rows(cant - 1) is the last row
            ' because the table was freshly created with cant rows.
            Select Case y
                Case Is < TxtMoneda7.Text
                    algo = Math.Round(TxtMoneda7.Text - y, f)
                    detcobranza.Rows(0).Item("Importe") = detcobranza.Rows(0).Item("Importe") + algo
                    y += algo
                Case Is > TxtMoneda7.Text
                    algo = Math.Round(y - TxtMoneda7.Text, f)
                    detcobranza.Rows(cant - 1).Item("Importe") = detcobranza.Rows(cant - 1).Item("Importe") - algo
                    y -= algo

            End Select

        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detcobranza")
        ' Shows y after the correction, so it matches the invoice total whenever a correction was
        ' applied.
        TxtMoneda14.Text = y
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Function

    ''' <summary>
    ''' A click finds the grid row and reads its hidden Lin value from column 0 into Linea_2. It
    ''' then selects the row and loads it for editing. Any exception is swallowed.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp

        Try

            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' The row's own Lin number is used, not the visual index, and CargarLinea2 turns it
            ' back into a table position as Lin − 1.
            Linea_2 = CInt(DgCuotas.Item(ht.Row, 0))
            DgCuotas.Select(ht.Row)
            CargarLinea2()

        Catch

        Finally

        End Try


    End Sub
    ''' <summary>
    ''' Like cargardetalle2, but it also formats the number and amount through TextoText and puts
    ''' focus on the amount.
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
    ''' Each of the four rate buttons copies its Tag into its quotation box, but only while
    ''' cmdGrabar is enabled. Otherwise the displayed rate stays unchanged.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub
    ''' <summary>
    ''' Adds up every Importe and shows the sum. The check compares the TxtMonedaBase values of the
    ''' sum and of the invoice total, and warns only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub MakeTotalesCobranza()

        Dim i As Integer
        Dim totalImporte As Decimal
        Dim monedaBase1 As String
        Dim monedaBase As String
        For i = 1 To detcobranza.Rows.Count

            totalImporte = totalImporte + detcobranza.Rows(i - 1).Item("Importe")

        Next i

        TxtMoneda14.Text = totalImporte
        TxtMoneda14.TextoText(TxtMoneda14.Text)
        TxtMoneda7.TextoText(TxtMoneda7.Text)

        monedaBase1 = TxtMoneda14.TxtMonedaBase
        monedaBase = TxtMoneda7.TxtMonedaBase
        If monedaBase1 <> monedaBase Then
            If cmdGrabar.Enabled = True Then
                Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, without formatting the invoice total or comparing it.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()

        Dim i As Integer
        Dim totalImporte As Decimal


        For i = 1 To detcobranza.Rows.Count

            totalImporte = totalImporte + detcobranza.Rows(i - 1).Item("Importe")

        Next i

        TxtMoneda14.Text = totalImporte
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
    End Sub

    ''' <summary>
    ''' These KeyDown handlers give Up/Down arrow navigation between the header fields. Each one
    ''' moves focus to a fixed previous or next control.
    ''' </summary>
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                NumericUpDown1.Focus()

            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox22.Focus()

            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox17.Focus()

            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtConta2.Focus()

            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha1.Focus()

            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode

            Case Keys.Up
                TextBox13.Focus()

            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both quotation boxes move down to TxtMoneda6. Up moves from TxtMoneda2 to TxtMoneda1, and
    ''' from TxtMoneda1 to the currency box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()

            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda9.Focus()

            Case Keys.Down
                TxtMoneda8.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda2.Focus()

            Case Keys.Down
                TxtMoneda9.Focus()
        End Select
    End Sub


End Class
End Namespace
