' Manages three grids of a retail sale form: removing sale detail lines, the installment schedule
' (detCobranza) for credit sales, and the sales quotes attached to the sale (dtPresupuestoVenta).
' Each table is built by its MakeTable method, filled one row at a time by its MakeDataSet method
' from the values in the entry textboxes, and shown through its MakeDataStyle method, whose
' mapping name must match the table name. Editing works through shared state: a 1-based line index
' (Linea_2, Linea_8) plus a flag (EstadoDetalle2, EstadoDetalle8) set to 2 when a row is loaded
' into the boxes. When the flag is 2, the next MakeDataSet call overwrites that row instead of
' appending, then resets both values. The loading methods read stored rows into the textboxes and
' call MakeDataSet for each one, so every row, typed or loaded, takes the same path.
#Region "Imports"

Imports System.Drawing.Drawing2D

Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Linq.Enumerable
Imports System.Data


#End Region

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

#Region "Definiciones"

#End Region

#Region "Detalle"

    ''' <summary>
    ''' With a line selected (Linea nonzero), offers to delete that one row. With no line selected,
    ''' offers to clear the whole sale: details, installments, quotes and envase rows. After a
    ''' single delete, detVentas is renumbered so Lin runs 1..n again, and the dtEnvase rows keep
    ''' pointing at their line.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Linea <> 0 Then

            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then

                Dim Linea_tmp, Linea_tmp_sig As String
                Dim reg1 As Integer
                Dim Lin As Integer

                ' Linea is 1-based, so Lin is the row's index in detVentas. Linea is cleared
                ' before the delete so the selection is gone even if the delete throws.
                Lin = Me.Linea - 1
                Linea = 0

                Try

                    ' In edit state 2, the envase rows for this line and for the product held in
                    ' TextBox9.Tag are removed too. The filter uses the 1-based line number.
                    If EstadoDetalle = 2 Then

                        dtEnvase.DefaultView.RowFilter = "Lin = " & Lin + 1 & " and CodProducto = " & TextBox9.Tag

                        For reg1 = 0 To dtEnvase.DefaultView.Count - 1

                            ' A deleted row drops out of the filtered view, so index 0 is the next
                            ' match each time. The loop bound is the count read once, before any
                            ' deletion.
                            dtEnvase.DefaultView.Delete(0)

                        Next

                    End If

                    detVentas.Rows(Lin).Delete()

                Catch ex As Exception

                    MsgBox(ex.ToString)
                    Principal.Mensaje("Seleccione una linea!", WinPopup1)

                End Try

                For reg = 0 To detVentas.Rows.Count - 1

                    Linea_tmp = Me.detVentas.Rows(reg)("Lin")
                    Linea_tmp_sig = reg + 1

                    For reg1 = 0 To dtEnvase.Rows.Count - 1

                        If dtEnvase.Rows(reg1)("Lin") = Linea_tmp Then

                            dtEnvase.Rows(reg1)("Lin") = Linea_tmp_sig

                        End If

                    Next

                    Me.detVentas.Rows(reg)("Lin") = Linea_tmp_sig

                Next

                ' Totals are recomputed from the remaining rows. TextBox6 and TxtMoneda1 are
                ' editable again only when no detail rows are left.
                EstadoDetalle = 0
                MakeTotales()

                If detVentas.Rows.Count = 0 Then

                    TextBox6.Enabled = True
                    TextBox6.ReadOnly = False
                    TxtMoneda1.ReadOnly = False

                Else

                    TextBox6.Enabled = False

                End If

            Else

                ' When the user declines, the grid selection is cleared and edit state is reset,
                ' so the next entry adds a new line.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Linea = 0
                EstadoDetalle = 0
                TextBox9.Focus()

            End If

            ' Runs whether the line was deleted or the deletion was declined.
            agregarNuevoDetalle()

        Else

            If MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then

                limpiarDetalle()

                detCobranza.Rows.Clear()
                dtPresupuestoVenta.Rows.Clear()
                detVentas.Rows.Clear()
                dtEnvase.Rows.Clear()

                ' Each grid loses its style and its binding so it shows empty. Exit Sub skips the
                ' rebind at the end, which would otherwise reattach detVentas.
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                dgEnvase.TableStyles.Clear()
                dgEnvase.DataSource = Nothing

                MakeTotales()
                TextBox2.Focus()

                ResumenEnvase()

                Exit Sub

            End If

        End If

        ' The grid is rebound and the cursor moves to the last row. An empty table unbinds the
        ' grid instead.
        If detVentas.Rows.Count <> 0 Then

            dgDetalle.DataSource = detVentas

            Dim fila As Integer = detVentas.Rows.Count - 1
            Dim cel As New DataGridCell(fila, 0)
            dgDetalle.CurrentCell = cel

        Else

            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If

        ResumenEnvase()

        TextBox9.Focus()

    End Sub

#End Region

#Region "Cobranza"

    ''' <summary>
    ''' Rebuilds detCobranza from the installments stored for the sale number in TextBox1. Val gives
    ''' 0 for text that is not numeric. Each stored row is written into the cuota, amount and
    ''' due-date boxes and then appended by MakeDataSetCobranza, so loaded rows take the same path
    ''' as typed ones. The grid style is applied in Finally, so it is set even when a row fails. The
    ''' grid itself is not rebound here.
    ''' </summary>
    Public Sub CargaFacturaCobrar()

        Dim Cuotas As DataTable

        detCobranza.Rows.Clear()

        Cuotas = sentVentas.DsRecorrerCuotas(Val(TextBox1.Text))

        LimpiaFormaPago()
        Limpiardetallepago()

        Try

            Dim i As Integer

            For i = 0 To Cuotas.Rows.Count - 1

                TxtMoneda16.Text = Val(Cuotas.Rows(i)("cuota"))
                TxtMoneda13.Text = CDec(Cuotas.Rows(i)("IMPORTE"))
                TextBox25.Text = Cuotas.Rows(i)("VENCIMIENTO")

                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                MakeDataSetCobranza()
                LimpiaFormaPago()

            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

            MakeDataStyleCobranza()

        End Try

    End Sub

    ''' <summary>
    ''' Builds the installment schedule from the total (TxtMoneda12), the count (NumericUpDown1) and
    ''' the first due date (TextBox22). With a count of 0 or 1, a single row carries the whole
    ''' total. Otherwise each installment is total / count, rounded to canDecimales, and due dates
    ''' step by frecuencia days. The rounding difference is absorbed afterwards.
    ''' </summary>
    Private Sub GeneraCuotas()

        Limpiardetallepago()

        ' The implicit conversion throws if TextBox22 does not hold a date. VerificaContadoCredito
        ' only calls this after an IsDate check.
        Dim Feng As Date = TextBox22.Text
        Dim importe, total As Decimal, importe_agregar As Decimal

        ' In this branch importe_agregar stays 0, so the rounding adjustment below is skipped. A
        ' count of 0 produces a row numbered 0.
        If NumericUpDown1.Value = 0 Or NumericUpDown1.Value = 1 Then

            importe = Me.TxtMoneda12.Text

            TxtMoneda16.Text = NumericUpDown1.Value

            TxtMoneda13.TextoSQL(importe)

            TextBox25.Text = Feng
            MakeDataSetCobranza()
            LimpiaFormaPago()

        Else

            total = Me.TxtMoneda12.Text

            importe = Math.Round(total / NumericUpDown1.Value, canDecimales)

            For i As Integer = 1 To CInt(NumericUpDown1.Value)

                TxtMoneda16.Text = i
                TxtMoneda13.TextoSQL(importe)
                TextBox25.Text = Feng

                ' The date is advanced after it is written, so the first installment falls on
                ' TextBox22's date itself.
                Feng = Feng.AddDays(frecuencia)
                importe_agregar = importe_agregar + importe

                MakeDataSetCobranza()
                LimpiaFormaPago()

            Next

        End If

        ' Surplus is taken off the last row, and a shortfall is added to the first. Example: 100
        ' over 3 at 2 decimals gives 33.33 each, summing to 99.99, so the first becomes 33.34.
        ' Example: 100 over 6 gives 16.67 each, summing to 100.02, so the last becomes 16.65.
        If importe_agregar > 0 Then

            If importe_agregar > CDec(Me.TxtMoneda12.Text) Then

                ' Index count - 1 is the last generated row only when detCobranza was empty before
                ' generation.
                importe = detCobranza.Rows(NumericUpDown1.Value - 1)("Importe")

                TxtMoneda13.TextoSQL(importe - (importe_agregar - CDec(Me.TxtMoneda12.Text)))

                ' The row stores the text the amount box holds after TextoSQL, not the Decimal.
                detCobranza.Rows(NumericUpDown1.Value - 1)("Importe") = TxtMoneda13.Text

            Else

                importe = detCobranza.Rows(0)("Importe")

                TxtMoneda13.TextoSQL(importe + (CDec(Me.TxtMoneda12.Text) - importe_agregar))

                detCobranza.Rows(0)("Importe") = TxtMoneda13.Text

            End If

        End If

        MakeDataStyleCobranza()

        DgCuotas.DataSource = detCobranza

        MakeTotalesCobranza()
        LimpiaFormaPago()

    End Sub

    ''' <summary>
    ''' Replaces detCobranza with a new empty table, so a grid still bound to the old instance keeps
    ''' showing it until rebound. Importe and Vencimiento are text columns, so readers convert them
    ''' back to numbers or dates.
    ''' </summary>
    Private Sub MakeTableFpago()

        detCobranza = New DataTable("detCobranza")

        Dim col0 As New DataColumn("Lin", GetType(Long))
        Dim col1 As New DataColumn("Cuota", GetType(Long))
        Dim col4 As New DataColumn("Vencimiento", GetType(String))
        Dim col3 As New DataColumn("Importe", GetType(String))

        detCobranza.Columns.Add(col0)
        detCobranza.Columns.Add(col1)
        detCobranza.Columns.Add(col3)
        detCobranza.Columns.Add(col4)

    End Sub

    ''' <summary>
    ''' Edit state 2 overwrites row Linea_2 (1-based), then leaves edit mode. Otherwise it appends a
    ''' row with Lin = count + 1. An empty cuota box falls back to that Lin: with two rows present,
    ''' the new row gets cuota 3.
    ''' </summary>
    Private Sub MakeDataSetCobranza()

        Dim dr As DataRow
        Dim rowid As Int32

        If EstadoDetalle2 = 2 Then

            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text()
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text

            Linea_2 = 0
            EstadoDetalle2 = 0

        Else

            rowid = detCobranza.Rows.Count + 1

            dr = detCobranza.NewRow()
            dr("Lin") = rowid
            detCobranza.Rows.Add(dr)

            detCobranza.Rows(rowid - 1)("Cuota") = IIf(TxtMoneda16.Text() = "", rowid, TxtMoneda16.Text())
            detCobranza.Rows(rowid - 1)("Vencimiento") = TextBox25.Text
            detCobranza.Rows(rowid - 1)("Importe") = TxtMoneda13.Text

        End If

    End Sub

    ''' <summary>
    ''' The style applies only because its MappingName equals the table name "detCobranza". Lin has
    ''' no column style, so it is not shown. Existing styles are cleared first so only this one is
    ''' registered for that name.
    ''' </summary>
    Private Sub MakeDataStyleCobranza()

        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "detCobranza"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        Dim cm As DataGridTextBoxColumn

        cm = New DataGridTextBoxColumn()
        cm.MappingName = "Cuota"
        cm.HeaderText = "Cuota N°"
        cm.Width = 100
        ts1.GridColumnStyles.Add(cm)

        cm = New DataGridTextBoxColumn()
        cm.MappingName = "Vencimiento"
        cm.HeaderText = "Vencimiento"

        cm.Width = 150
        ts1.GridColumnStyles.Add(cm)

        cm = New DataGridTextBoxColumn()
        cm.MappingName = "Importe"
        cm.HeaderText = "Importe"
        cm.Alignment = HorizontalAlignment.Right
        cm.Width = 200
        ts1.GridColumnStyles.Add(cm)

        ts1.SelectionBackColor = Color.PaleGreen

        DgCuotas.ReadOnly = True

        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(ts1)

    End Sub

    ''' <summary>
    ''' Clears only the entry boxes. Edit state (EstadoDetalle2, Linea_2) is left as it is.
    ''' </summary>
    Private Sub agregarcuotas()

        TxtMoneda16.Text = ""
        TextBox25.Text = ""
        TxtMoneda13.Text = ""

    End Sub

    ''' <summary>
    ''' Loads row Linea_2 into the entry boxes and sets edit state 2, so the next
    ''' MakeDataSetCobranza call overwrites this row. Importe is stored as text, and its conversion
    ''' to Decimal throws if that text is not numeric.
    ''' </summary>
    Private Sub CargarLinea2()

        Dim cuota As Int32
        Dim importe As Decimal

        cuota = Val(detCobranza.Rows(Linea_2 - 1)("Cuota"))
        importe = detCobranza.Rows(Linea_2 - 1)("Importe")

        TxtMoneda16.TextoSQL(cuota)
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.TextoSQL(importe)

        TxtMoneda16.Focus()
        EstadoDetalle2 = 2

    End Sub

    ''' <summary>
    ''' Rejects an amount that is not numeric or is zero, and a due date that is not a date. Then it
    ''' adds or updates the row, reapplies the style, rebinds the grid, puts the cursor on the last
    ''' row and recomputes totals.
    ''' </summary>
    Private Sub agregarNuevaCuota()

        If Not IsNumeric(TxtMoneda13.Text) Then

            Principal.Mensaje("Debe cargar importe de Cuota", WinPopup1)

            Exit Sub

        End If

        If CDec(TxtMoneda13.Text) = 0 Then

            Principal.Mensaje("Debe cargar importe de Cuota", WinPopup1)

            Exit Sub

        End If

        If Not IsDate(Me.TextBox25.Text) Then

            Principal.Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
            TextBox25.Focus()
            Exit Sub

        End If

        MakeDataSetCobranza()

        MakeDataStyleCobranza()
        DgCuotas.DataSource = detCobranza

        If detCobranza.Rows.Count > 0 Then

            Dim fila As Integer = detCobranza.Rows.Count - 1
            Dim cel As New DataGridCell(fila, 0)
            DgCuotas.CurrentCell = cel

        Else

            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing

        End If

        MakeTotalesCobranza()

    End Sub

    ''' <summary>
    ''' Chooses cash (RadioButton1) or credit (RadioButton2) before saving. If saving is disabled,
    ''' it shows Panel1 instead. The sale goes straight to cash when the client has a row in
    ''' VENTASCONFIG (Validar_Tabla &gt; 0) or TextBox3 holds "80" or "AUI". Otherwise the user is
    ''' asked.
    ''' </summary>
    Private Sub VerificaContadoCredito()

        If cmdGrabar.Enabled = False Then

            DeshabilitarPaneles()
            Panel1.Visible = True

        Else

            If Principal.funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, Principal.EmpCodigo) > 0 Or TextBox3.Text = "80" Then

                RadioButton1.Checked = True
                cmdGrabar.Focus()

            Else

                Dim Var As MsgBoxResult

                If TextBox3.Text = "AUI" Then

                    RadioButton1.Checked = True
                    cmdGrabar.Focus()

                Else

                    ' OkCancel (1) plus AbortRetryIgnore (2) adds up to YesNoCancel (3). That is
                    ' why the result is tested for Cancel and Yes, and why No falls to the cash
                    ' branch.
                    Var = MsgBox("¿Desea Grabar la venta Crédito?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, "Venta")

                    If Var = MsgBoxResult.Cancel Then

                        TextBox9.Focus()

                    Else

                        If Var = MsgBoxResult.Yes Then

                            RadioButton2.Checked = True

                            ' Existing installments set the count and the first due date. With
                            ' none, a new sale (TextBox1 empty) gets the defaults: cantidadcuotas
                            ' installments starting frecuencia days after Fecha1. A saved sale
                            ' gets a count of 0 and a cleared date, so no schedule is generated.
                            If detCobranza.Rows.Count > 0 Then

                                NumericUpDown1.Value = detCobranza.Rows.Count
                                TextBox22.Text = detCobranza.Rows(0)("VENCIMIENTO")
                                MakeTotalesCobranza()

                            Else

                                If TextBox1.Text = "" Then

                                    TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                                    NumericUpDown1.Value = cantidadcuotas

                                Else

                                    NumericUpDown1.Value = 0
                                    TextBox22.ResetText()

                                End If

                            End If


                            ' When a first due date is set, the schedule is rebuilt from it and
                            ' the count, so amounts are recomputed from the total.
                            If IsDate(TextBox22.Text) Then GeneraCuotas()

                            cmdGrabar.Focus()

                        Else

                            RadioButton1.Checked = True
                            cmdGrabar.Focus()

                        End If

                    End If

                End If

            End If

        End If

    End Sub

#End Region

#Region "PresupuestoVenta"

    ''' <summary>
    ''' Rebuilds dtPresupuestoVenta from the quotes stored for the sale in TextBox1. Each row is
    ''' staged in TextBox8 and TextBox5 (text and Tag) and then appended. AgregarNuevoPresupuesto
    ''' clears the boxes between rows. The style is applied in Finally, and the summary label is
    ''' refreshed at the end.
    ''' </summary>
    Public Sub CargaPresupuestoVenta()

        Dim PresupuestoVenta As DataTable

        dtPresupuestoVenta.Rows.Clear()

        PresupuestoVenta = sentVentas.DsRecorrerPresupuestoVenta(Val(TextBox1.Text))

        LimpiarPresupuestoVenta()
        Try

            Dim i As Integer

            For i = 0 To PresupuestoVenta.Rows.Count - 1

                TextBox8.Text = PresupuestoVenta.Rows(i)("COMPROBANTE")
                TextBox8.Tag = PresupuestoVenta.Rows(i)("CODCOMPROBANTE")
                TextBox5.Text = PresupuestoVenta.Rows(i)("NUMPRESUPUESTO")
                TextBox5.Tag = PresupuestoVenta.Rows(i)("CODPRESUPUESTO")

                MakeDataSetPresupuestoVenta()
                AgregarNuevoPresupuesto()

            Next

        Catch ex As Exception

            MsgBox(ex.ToString)

        Finally

            MakeDataStylePresupuestoVenta()

        End Try

        MostrarPresupuestos()

    End Sub

    ''' <summary>
    ''' Creates a new empty table under the name the grid style maps to. Numero is a Long column, so
    ''' writing non-numeric text from TextBox5 into it throws.
    ''' </summary>
    Private Sub MakeTablePresupuestoVenta()

        dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")

        Dim col0 As New DataColumn("Lin", GetType(Long))
        Dim col1 As New DataColumn("CodPresupuestoVenta", GetType(Long))
        Dim col2 As New DataColumn("CodComprobante", GetType(Long))
        Dim col3 As New DataColumn("Comprobante", GetType(String))
        Dim col4 As New DataColumn("Numero", GetType(Long))

        dtPresupuestoVenta.Columns.Add(col0)
        dtPresupuestoVenta.Columns.Add(col1)
        dtPresupuestoVenta.Columns.Add(col2)
        dtPresupuestoVenta.Columns.Add(col3)
        dtPresupuestoVenta.Columns.Add(col4)

    End Sub

    ''' <summary>
    ''' Same add-or-edit pattern as the installment table. Edit state 2 overwrites row Linea_8
    ''' (1-based) and resets both values. Otherwise a row with Lin = count + 1 is appended. Codes
    ''' come from the textboxes' Tag, and display values come from their Text.
    ''' </summary>
    Private Sub MakeDataSetPresupuestoVenta()

        Dim dr As DataRow
        Dim rowid As Int32

        If EstadoDetalle8 = 2 Then

            dtPresupuestoVenta.Rows(Linea_8 - 1)("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1)("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1)("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(Linea_8 - 1)("Numero") = TextBox5.Text

            Linea_8 = 0
            EstadoDetalle8 = 0

        Else

            rowid = dtPresupuestoVenta.Rows.Count + 1

            dr = dtPresupuestoVenta.NewRow()
            dr("Lin") = rowid
            dtPresupuestoVenta.Rows.Add(dr)

            dtPresupuestoVenta.Rows(rowid - 1)("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(rowid - 1)("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(rowid - 1)("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(rowid - 1)("Numero") = TextBox5.Text

        End If

    End Sub

    ''' <summary>
    ''' Lin is given a column style of width 0, so it is part of the style but not visible.
    ''' </summary>
    Private Sub MakeDataStylePresupuestoVenta()

        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "dtPresupuestoVenta"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        Dim cm As DataGridTextBoxColumn

        cm = New DataGridTextBoxColumn()
        cm.MappingName = "Lin"
        cm.HeaderText = "N°"
        cm.Width = 0
        ts1.GridColumnStyles.Add(cm)

        cm = New DataGridTextBoxColumn()
        cm.MappingName = "Comprobante"
        cm.HeaderText = "Comprobante"

        cm.Width = 150
        ts1.GridColumnStyles.Add(cm)

        cm = New DataGridTextBoxColumn()
        cm.MappingName = "Numero"
        cm.HeaderText = "Número"

        cm.Width = 150
        ts1.GridColumnStyles.Add(cm)

        ts1.SelectionBackColor = Color.PaleGreen

        dgPresupuestoVenta.ReadOnly = True

        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.TableStyles.Add(ts1)

    End Sub

    Public Sub AgregarNuevoPresupuesto()

        TextBox8.Text = ""
        TextBox5.Text = ""

        TextBox8.Focus()

    End Sub

    ''' <summary>
    ''' Both boxes must be filled. When adding (not in edit state 2), a row matching both
    ''' Comprobante and Numero is rejected, so the same quote cannot be attached twice. While any
    ''' quote is attached, TextBox2 is read-only.
    ''' </summary>
    Public Sub AgregarPresupuestoVenta()

        If TextBox8.Text = "" Then

            Principal.Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox8.Focus()
            Exit Sub

        End If

        If TextBox5.Text = "" Then

            Principal.Mensaje("Ingrese un Presupuesto de Venta", WinPopup1)
            TextBox5.Focus()
            Exit Sub

        End If

        If Not EstadoDetalle8 = 2 Then

            For i = 0 To dtPresupuestoVenta.Rows.Count - 1

                If dtPresupuestoVenta.Rows(i)("COMPROBANTE") = TextBox8.Text And dtPresupuestoVenta.Rows(i)("NUMERO") = TextBox5.Text Then

                    Principal.Mensaje("Este Presupuesto ya ha sido ingresado", WinPopup1)
                    AgregarNuevoPresupuesto()

                    Exit Sub

                End If

            Next

        End If

        MakeDataSetPresupuestoVenta()

        MakeDataStylePresupuestoVenta()
        dgPresupuestoVenta.DataSource = dtPresupuestoVenta

        If dtPresupuestoVenta.Rows.Count > 0 Then

            Dim fila As Integer = dtPresupuestoVenta.Rows.Count - 1
            Dim cel As New DataGridCell(fila, 0)
            dgPresupuestoVenta.CurrentCell = cel
            TextBox2.ReadOnly = True

        Else

            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing
            TextBox2.ReadOnly = False

        End If

        CargarDetalle(1)
        AgregarNuevoPresupuesto()
        MostrarPresupuestos()


    End Sub

    ''' <summary>
    ''' With a quote selected (Linea_8 nonzero) and deletion confirmed, removes it and renumbers Lin
    ''' as 1..n. Declining only clears the grid selection and jumps to the refresh. With nothing
    ''' selected, only the refresh runs.
    ''' </summary>
    Private Sub EliminarPresupuestoVenta()

        Dim dsDeta As New DataSet

        Dim reg As Integer
        Dim Lin As Integer

        If Linea_8 <> 0 Then

            If MsgBox("¿Desea eliminar este Presupuesto de Venta?", _
                    MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.No Then

                dgPresupuestoVenta.UnSelect(dgPresupuestoVenta.CurrentRowIndex)

                GoTo ActualizarGrilla

            End If

            Lin = Linea_8 - 1
            Linea_8 = 0

            Try
                dtPresupuestoVenta.Rows(Lin).Delete()
            Catch ex As Exception

                Principal.Mensaje("Seleccione una Linea!", WinPopup1)

            End Try

            For reg = 0 To dtPresupuestoVenta.Rows.Count - 1

                dtPresupuestoVenta.Rows(reg)("Lin") = reg + 1

            Next

            EstadoDetalle8 = 0

        End If

' Reached both by the jump on decline and by normal flow. The grid is rebound, the cursor goes to
' the last row, and TextBox2 is locked while quotes remain.
ActualizarGrilla:

        If dtPresupuestoVenta.Rows.Count <> 0 Then

            dgPresupuestoVenta.DataSource = dtPresupuestoVenta

            Dim fila As Integer = dtPresupuestoVenta.Rows.Count - 1
            Dim cel As New DataGridCell(fila, 0)
            dgPresupuestoVenta.CurrentCell = cel
            TextBox2.ReadOnly = True

        Else

            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing
            TextBox2.ReadOnly = False

        End If

        AgregarNuevoPresupuesto()

        MostrarPresupuestos()

    End Sub

    ''' <summary>
    ''' Loads row Linea_8 into the entry boxes, codes into Tag and display values into Text. It then
    ''' sets edit state 2, so the next MakeDataSetPresupuestoVenta call overwrites this row.
    ''' </summary>
    Private Sub CargarLineaPresupuestoVenta()

        TextBox8.Tag = dtPresupuestoVenta.Rows(Linea_8 - 1)("CodComprobante")
        TextBox5.Tag = dtPresupuestoVenta.Rows(Linea_8 - 1)("CodPresupuestoVenta")
        TextBox8.Text = dtPresupuestoVenta.Rows(Linea_8 - 1)("Comprobante")
        TextBox5.Text = dtPresupuestoVenta.Rows(Linea_8 - 1)("Numero")

        TextBox8.Focus()
        EstadoDetalle8 = 2

    End Sub

    ''' <summary>
    ''' CheckBox2 is checked only while at least one quote is attached. Label63 lists the quote
    ''' numbers joined by " - " with no trailing separator, for example "15 - 22 - 31".
    ''' </summary>
    Private Sub MostrarPresupuestos()

        Label63.Text = ""

        If dtPresupuestoVenta.Rows.Count > 0 Then

            CheckBox2.Checked = True

            For I As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1
                Label63.Text = Label63.Text & dtPresupuestoVenta.Rows(I)("NUMERO")
                If I <> dtPresupuestoVenta.Rows.Count - 1 Then Label63.Text = Label63.Text & " - "
            Next

        Else

            CheckBox2.Checked = False
            Label63.Text = ""

        End If

    End Sub


#End Region

End Class
End Namespace
