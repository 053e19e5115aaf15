' Keeps three in-memory DataTables for the sale on this form and their DataGrid styles:
' detCobranza for installments, dtPresupuestoVenta for linked sales quotes, and dtEnvase for
' containers. The form's text boxes act as a staging buffer. Values are written into them, then a
' MakeDataSet method copies them into a new row, or overwrites an existing row when its edit flag
' (EstadoDetalle2 or EstadoDetalle8) is 2. A MakeDataStyle method then rebuilds the grid style.
' The MakeTable methods must run before any other method here, because every other method reads
' the tables they create.
Imports vb = Microsoft.VisualBasic
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

#Region "Variables"

#Region "Inicializando"

#End Region

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Splits the total in TxtMoneda12 into NumericUpDown1 installments, each rounded to
    ''' canDecimales. Due dates start at TextBox22 and move forward by frecuencia days. Afterwards
    ''' it pushes the rounding drift into one row. For example, 100 in 3 installments with 2
    ''' decimals gives 33.33 × 3 = 99.99, so the first row becomes 33.34. For 200 in 3, 66.67 × 3 =
    ''' 200.01, so the last row becomes 66.66.
    ''' </summary>
    Private Sub GeneraCuotas()

        Limpiardetallepago()

        Dim vencimiento As Date = TextBox22.Text, total, total2, importe, valor As Decimal
        ' A count of 0 or 1 produces one row carrying the whole total, with the spinner value
        ' itself as the installment number. valor stays 0, so the adjustment below is skipped.
        If (NumericUpDown1.Value = 0 Or NumericUpDown1.Value = 1) Then
            total = TxtMoneda12.Text
            TxtMoneda16.Text = NumericUpDown1.Value
            TxtMoneda13.TextoSQL(total)
            TextBox25.Text = vencimiento
            ' MakeDataSetCobranza reads the installment number from TxtMoneda16, the amount from
            ' TxtMoneda13 and the due date from TextBox25, so all three must be set before this
            ' call.
            MakeDataSetCobranza()
            LimpiaFormaPago()
        Else
            total2 = TxtMoneda12.Text
            total = System.Math.Round(total2 / NumericUpDown1.Value, canDecimales)
            For i As Integer = 1 To NumericUpDown1.Value
                TxtMoneda16.Text = i
                TxtMoneda13.TextoSQL(total)
                TextBox25.Text = vencimiento
                ' The date advances after it has been written, so the first installment falls due
                ' on the TextBox22 date itself.
                vencimiento = vencimiento.AddDays(frecuencia)
                ' valor sums the rounded amounts so the gap against the unrounded total can be
                ' measured after the loop.
                valor = valor + total
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next
        End If

        ' Rows Value - 1 and 0 are the last and first generated installments only when detCobranza
        ' held no rows before the loop.
        If valor > 0 Then
            If valor > CDec(TxtMoneda12.Text) Then
                importe = detCobranza.Rows(NumericUpDown1.Value - 1)("Importe")
                TxtMoneda13.TextoSQL(importe - (valor - CDec(TxtMoneda12.Text)))
                ' Importe is a string column, so the formatted text of TxtMoneda13 is stored
                ' rather than the Decimal.
                detCobranza.Rows(NumericUpDown1.Value - 1)("Importe") = TxtMoneda13.Text
            Else
                importe = detCobranza.Rows(0)("Importe")
                TxtMoneda13.TextoSQL(importe + (CDec(TxtMoneda12.Text) - valor))
                detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
            End If
        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = detCobranza
        MakeTotalesCobranza()
        LimpiaFormaPago()

    End Sub

#Region "Detalle de Cobranza"

    ''' <summary>
    ''' Creates detCobranza. Importe and Vencimiento are string columns, so readers convert them
    ''' (CDec, implicit Decimal). The grid shows columns in the table style's order, not in the
    ''' order they are added here.
    ''' </summary>
    Private Sub MakeTableFpago()

        detCobranza = New DataTable("detCobranza")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim Cuota As New DataColumn("Cuota", GetType(System.Int64))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(System.String))
        Dim Importe As New DataColumn("Importe", GetType(System.String))

        detCobranza.Columns.Add(Lin)
        detCobranza.Columns.Add(Cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Vencimiento)
    End Sub

    ''' <summary>
    ''' When EstadoDetalle2 is 2, it overwrites the 1-based row Linea_2 and then resets both flags,
    ''' so the next call appends again. In every other case it appends a new row.
    ''' </summary>
    Private Sub MakeDataSetCobranza()
        Dim Dr As DataRow
        Dim LinNum As Integer
        If EstadoDetalle2 = 2 Then 'EDITAR EL ITEM
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            Linea_2 = Nothing
            EstadoDetalle2 = Nothing
        Else
            ' Lin is the 1-based position. Rows.Add appends at the end, so index LinNum - 1 is the
            ' row just added.
            LinNum = detCobranza.Rows.Count + 1
            Dr = detCobranza.NewRow()
            Dr("Lin") = LinNum
            detCobranza.Rows.Add(Dr)
            ' A blank installment number falls back to the line number. For example, a third row
            ' added with an empty TxtMoneda16 gets Cuota 3.
            detCobranza.Rows(LinNum - 1)("Cuota") = IIf(TxtMoneda16.Text = "", LinNum, TxtMoneda16.Text)
            detCobranza.Rows(LinNum - 1)("Vencimiento") = TextBox25.Text
            detCobranza.Rows(LinNum - 1)("Importe") = TxtMoneda13.Text
        End If
    End Sub

    ''' <summary>
    ''' Lin has no column style, so it stays hidden. Clearing TableStyles before adding makes
    ''' repeated calls replace the style instead of stacking it.
    ''' </summary>
    Private Sub MakeDataStyleCobranza()
        Dim Ts1 As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn

        Ts1.MappingName = "detCobranza"
        Ts1.AlternatingBackColor = Color.LightGray
        Ts1.AllowSorting = False

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cuota"
        TextCol.HeaderText = "Cuota N°"
        TextCol.Width = 100
        Ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Vencimiento"
        TextCol.HeaderText = "Vencimiento"
        TextCol.Width = 150
        Ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Importe"
        TextCol.HeaderText = "Importe"
        TextCol.Alignment = HorizontalAlignment.Right
        TextCol.Width = 200
        Ts1.GridColumnStyles.Add(TextCol)

        Ts1.SelectionBackColor = Color.PaleGreen

        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(Ts1)
    End Sub

    ''' <summary>
    ''' Empties the three staging fields that MakeDataSetCobranza reads.
    ''' </summary>
    Private Sub agregarcuotas()

        TxtMoneda16.Text = ""
        TextBox25.Text = ""
        TxtMoneda13.Text = ""

    End Sub

    ''' <summary>
    ''' Copies row Linea_2 into the staging fields and sets EstadoDetalle2 to 2, so the next
    ''' MakeDataSetCobranza edits this row instead of appending. Val turns non-numeric Cuota text
    ''' into 0.
    ''' </summary>
    Private Sub CargarLinea2()
        Dim cuota As Integer = Val(detCobranza.Rows(Linea_2 - 1)("Cuota"))
        Dim importe As Decimal = detCobranza.Rows(Linea_2 - 1)("Importe")
        TxtMoneda16.TextoSQL(cuota)
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.TextoSQL(importe)
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Sub

    ''' <summary>
    ''' The amount must be numeric and non-zero, and the due date must parse as a date, before the
    ''' row is appended or edited. Negative amounts still pass these checks.
    ''' </summary>
    Private Sub agregarNuevaCuota()
        If Not IsNumeric(TxtMoneda13.Text) Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
            Exit Sub
        End If

        If CDec(TxtMoneda13.Text) = 0 Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
            Exit Sub
        End If

        If IsDate(TextBox25.Text) = False Then
            Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
            TextBox25.Focus()
            Exit Sub
        End If


        MakeDataSetCobranza()
        MakeDataStyleCobranza()

        ' After binding, the current cell moves to the last row so the newest installment is
        ' visible.
        DgCuotas.DataSource = detCobranza
        If detCobranza.Rows.Count > 0 Then
            Dim nfila As Integer = detCobranza.Rows.Count - 1
            Dim ponerfoco As New DataGridCell(nfila, 0)
            DgCuotas.CurrentCell = ponerfoco
        Else
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
        MakeTotalesCobranza()
    End Sub

    ''' <summary>
    ''' Chooses between cash (RadioButton1) and credit (RadioButton2). While cmdGrabar is disabled,
    ''' it only shows Panel1. Credit is offered only when Validar_Tabla finds no positive match for
    ''' the client in VENTASCONFIG and TextBox3 is not "80". The code "AUI" goes straight to cash.
    ''' </summary>
    Private Sub VerificaContadoCredito()
        If cmdGrabar.Enabled = False Then
            DeshabilitarPaneles()
            Panel1.Visible = True
            Exit Sub
        End If
        If Not funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo) > 0 And TextBox3.Text <> "80" Then
            If TextBox3.Text = "AUI" Then
                RadioButton1.Checked = True
                cmdGrabar.Focus()
                Exit Sub
            End If

            Dim Msg As Integer = MsgBox("¿Desea Grabar la venta Crédito?", vb.MsgBoxStyle.Question + vb.MsgBoxStyle.YesNo, "Venta")

            If Msg = vb.MsgBoxResult.Cancel Then
                TextBox9.Focus()
                Exit Sub
            ElseIf Msg = vb.MsgBoxResult.Yes Then
                RadioButton2.Checked = True
                ' Existing installments are kept by reusing their count and first due date, and
                ' then regenerated with GeneraCuotas.
                If detCobranza.Rows.Count > 0 Then

                    NumericUpDown1.Value = detCobranza.Rows.Count
                    TextBox22.Text = detCobranza.Rows(0)("VENCIMIENTO")
                    MakeTotalesCobranza()
                Else

                    ' With TextBox1 empty, the defaults are the date from Fecha1 plus frecuencia
                    ' days and cantidadcuotas installments. With TextBox1 filled, the count
                    ' becomes 0, the date is cleared, and nothing is generated.
                    If TextBox1.Text = "" Then
                        TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                        NumericUpDown1.Value = cantidadcuotas
                    Else
                        NumericUpDown1.Value = 0
                        TextBox22.ResetText()
                        cmdGrabar.Focus()
                        Exit Sub
                    End If


                End If
                GeneraCuotas()
                cmdGrabar.Focus()
            Else
                ' Any answer other than Yes falls back to cash.
                RadioButton1.Checked = True
                cmdGrabar.Focus()
            End If
        Else
            RadioButton1.Checked = True
            cmdGrabar.Focus()
        End If
    End Sub

#End Region

#Region "Presupuesto Ventas"

    ''' <summary>
    ''' Rebuilds dtPresupuestoVenta from the rows returned for Val(TextBox1.Text). Each row goes
    ''' through the TextBox8/TextBox5 staging fields and MakeDataSetPresupuestoVenta, the same path
    ''' as manual entry. If a row fails, the error is shown, rows already added remain, and the
    ''' Finally block still applies the grid style.
    ''' </summary>
    Sub CargaPresupuestoVenta()

        dtPresupuestoVenta.Rows.Clear()

        Dim tablePresupuesto As DataTable = sentVentas.DsRecorrerPresupuestoVenta(Val(TextBox1.Text))


        LimpiarPresupuestoVenta()

        Try
            For i As Integer = 0 To tablePresupuesto.Rows.Count - 1
                TextBox8.Text = tablePresupuesto.Rows(i)("COMPROBANTE")
                TextBox8.Tag = tablePresupuesto.Rows(i)("CODCOMPROBANTE")
                TextBox5.Text = tablePresupuesto.Rows(i)("NUMPRESUPUESTO")
                TextBox5.Tag = tablePresupuesto.Rows(i)("CODPRESUPUESTO")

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
    ''' Numero and the two code columns are Int64, so the text or Tag assigned to them must convert
    ''' to an integer or the assignment throws.
    ''' </summary>
    Private Sub MakeTablePresupuestoVenta()
        dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim CodPresupuestoVenta As New DataColumn("CodPresupuestoVenta", GetType(System.Int64))
        Dim CodComprobante As New DataColumn("CodComprobante", GetType(System.Int64))
        Dim Comprobante As New DataColumn("Comprobante", GetType(System.String))
        Dim Numero As New DataColumn("Numero", GetType(System.Int64))

        dtPresupuestoVenta.Columns.Add(Lin)
        dtPresupuestoVenta.Columns.Add(CodPresupuestoVenta)
        dtPresupuestoVenta.Columns.Add(CodComprobante)
        dtPresupuestoVenta.Columns.Add(Comprobante)
        dtPresupuestoVenta.Columns.Add(Numero)
    End Sub

    ''' <summary>
    ''' Works like MakeDataSetCobranza, using Linea_8 and EstadoDetalle8. The codes come from the
    ''' Tag properties and the visible values from Text.
    ''' </summary>
    Private Sub MakeDataSetPresupuestoVenta()
        Dim Dr As DataRow
        Dim LinNum As Integer

        If EstadoDetalle8 = 2 Then 'EDITAR EL ITEM
            dtPresupuestoVenta.Rows(Linea_8 - 1)("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1)("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1)("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(Linea_8 - 1)("Numero") = TextBox5.Text
            Linea_8 = Nothing
            EstadoDetalle8 = Nothing
        Else
            LinNum = dtPresupuestoVenta.Rows.Count + 1
            Dr = dtPresupuestoVenta.NewRow()
            Dr("Lin") = LinNum
            dtPresupuestoVenta.Rows.Add(Dr)
            dtPresupuestoVenta.Rows(LinNum - 1)("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(LinNum - 1)("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(LinNum - 1)("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(LinNum - 1)("Numero") = TextBox5.Text
        End If

    End Sub

    Private Sub MakeDataStylePresupuestoVenta()

        Dim Ts4 As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn

        Ts4.MappingName = "dtPresupuestoVenta"
        Ts4.AlternatingBackColor = Color.LightGray
        Ts4.AllowSorting = False

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "N°"
        ' Width 0 keeps Lin in the style but hides it from view.
        TextCol.Width = 0
        Ts4.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Comprobante"
        TextCol.HeaderText = "Comprobante"
        TextCol.Width = 150
        Ts4.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Numero"
        TextCol.HeaderText = "Número"
        TextCol.Width = 150
        Ts4.GridColumnStyles.Add(TextCol)

        Ts4.SelectionBackColor = Color.PaleGreen

        dgPresupuestoVenta.ReadOnly = True
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.TableStyles.Add(Ts4)

    End Sub

    ''' <summary>
    ''' Clears the staging fields and returns focus to TextBox8 for the next entry.
    ''' </summary>
    Sub AgregarNuevoPresupuesto()
        TextBox8.Text = ""
        TextBox5.Text = ""
        TextBox8.Focus()
    End Sub

    ''' <summary>
    ''' Both fields are required. In append mode, a Comprobante and Numero pair already in the table
    ''' is rejected and the fields are cleared.
    ''' </summary>
    Sub AgregarPresupuestoVenta()

        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox8.Focus()
            Exit Sub
        End If

        If TextBox5.Text = "" Then
            Mensaje("Ingrese un Presupuesto de Venta", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        If EstadoDetalle8 <> 2 Then
            For i As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1
                ' And evaluates both comparisons. A row matches only when both the comprobante
                ' text and the number equal the staged values. For example, the same number under
                ' a different comprobante is accepted.
                If dtPresupuestoVenta.Rows(i)("COMPROBANTE") = TextBox8.Text And dtPresupuestoVenta.Rows(i)("NUMERO") = TextBox5.Text Then
                    Mensaje("Este Presupuesto ya ha sido ingresado", WinPopup1)
                    AgregarNuevoPresupuesto()
                    Exit Sub
                End If
            Next
        End If

        MakeDataSetPresupuestoVenta()

        MakeDataStylePresupuestoVenta()

        dgPresupuestoVenta.DataSource = dtPresupuestoVenta

        If dtPresupuestoVenta.Rows.Count > 0 Then
            Dim nfila As Integer = dtPresupuestoVenta.Rows.Count - 1
            Dim ponerfoco As New DataGridCell(nfila, 0)
            dgPresupuestoVenta.CurrentCell = ponerfoco
            ' TextBox2 is locked while at least one quote is linked, and unlocked when none
            ' remain.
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
    ''' Runs only when a line is selected; Linea_8 equal to Nothing means 0 for an Integer. After
    ''' deletion, Lin is renumbered 1..n, which keeps the 1-based Linea_8 - 1 indexing used
    ''' elsewhere pointing at the right row.
    ''' </summary>
    Private Sub EliminarPresupuestoVenta()
        If Not Linea_8 = Nothing Then
            Dim op As Integer
            op = MsgBox("¿Desea eliminar este Presupuesto de Venta?", vb.MsgBoxStyle.YesNo + vb.MsgBoxStyle.Question, "Venta")
            If op = vb.MsgBoxResult.Yes Then
                Dim Liniax As Integer
                Dim DS As DataSet = New DataSet
                Liniax = Linea_8 - 1
                Linea_8 = Nothing
                Try
                    ' An out-of-range index is caught and reported as no line selected. The
                    ' renumbering loop below still runs.
                    dtPresupuestoVenta.Rows(Liniax).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                For Liniax = 0 To dtPresupuestoVenta.Rows.Count - 1
                    dtPresupuestoVenta.Rows(Liniax)("Lin") = Liniax + 1
                Next
                EstadoDetalle8 = Nothing
            Else
                ' Declining only removes the grid selection. Linea_8 keeps its value.
                dgPresupuestoVenta.UnSelect(dgPresupuestoVenta.CurrentRowIndex)
            End If
        End If

        ' Rebinds the grid and sets TextBox2 read-only the same way as AgregarPresupuestoVenta,
        ' based on whether any rows remain.
        If Not dtPresupuestoVenta.Rows.Count = 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim nfila As Integer = dtPresupuestoVenta.Rows.Count - 1
            Dim ponerfoco As New DataGridCell(nfila, 0)
            dgPresupuestoVenta.CurrentCell = ponerfoco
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
    ''' Loads row Linea_8 into the staging fields and sets EstadoDetalle8 to 2, so the next
    ''' MakeDataSetPresupuestoVenta overwrites that row.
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
    ''' Joins every quote number with " - " into Label63 and ticks CheckBox2 when at least one
    ''' exists. For example, numbers 15 and 22 give "15 - 22".
    ''' </summary>
    Private Sub MostrarPresupuestos()

        Label63.Text = ""

        If dtPresupuestoVenta.Rows.Count > 0 Then
            CheckBox2.Checked = True
            For j As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1

                Label63.Text = Label63.Text & dtPresupuestoVenta.Rows(j)("NUMERO")
                If j <> dtPresupuestoVenta.Rows.Count - 1 Then
                    Label63.Text = Label63.Text & " - "
                End If
            Next
        Else
            CheckBox2.Checked = False
            Label63.Text = ""
        End If

    End Sub

#End Region

#Region "Envase"
    ''' <summary>
    ''' Reloads dtEnvase from the rows returned for Val(TextBox1.Text). Unlike the other loaders, it
    ''' adds rows directly and keeps Lin from LINEANUMERO instead of renumbering. Errors are shown,
    ''' rows added so far remain, and the style is still applied.
    ''' </summary>
    Public Sub CargarEnvase()

        dtEnvase.Rows.Clear()

        Dim tableEnv As DataTable = sentVentas.DsRecorrerEnvase(Val(TextBox1.Text))

        LimpiarEnvase()

        Try
            For i As Integer = 0 To tableEnv.Rows.Count - 1
                TextBox13.Tag = tableEnv.Rows(i)("CODPRODUCTO")
                TextBox19.Tag = tableEnv.Rows(i)("CODENVASE")
                TextBox19.Text = tableEnv.Rows(i)("NUMENVASE")
                Label39.Text = tableEnv.Rows(i)("DESENVASE")

                ' Amounts pass through the TxtMoneda controls and are read back from Text, so the
                ' table stores each control's formatted string.
                TxtMoneda26.TextoSQL(CDec(tableEnv.Rows(i)("PESO")))
                TxtMoneda28.TextoSQL(CDec(tableEnv.Rows(i)("CANTIDAD")))
                TxtMoneda30.TextoSQL(CDec(tableEnv.Rows(i)("SUBTOTAL")))


                dtEnvase.Rows.Add(dtEnvase.NewRow)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = tableEnv.Rows(i)("LINEANUMERO")
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodProducto") = TextBox13.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodEnvase") = TextBox19.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("NumEnvase") = TextBox19.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Envase") = Label39.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Cantidad") = TxtMoneda28.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Peso") = TxtMoneda26.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("SubTotal") = TxtMoneda30.Text
                ' ControlarPeso and ControlarStock are looked up per row in ENVASE by CODENVASE,
                ' so each loaded row issues two Validar_Tabla calls.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarPeso") =
                        funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarStock") =
                    funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)


                AgregarNuevoEnvase()

            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeDataStyleEnvase()
        End Try
        ResumenEnvase()
    End Sub

    ''' <summary>
    ''' Creates dtEnvase. Only Lin and CodProducto are Int64; the others, including the amounts, are
    ''' strings. LOTE is never filled by CargarEnvase.
    ''' </summary>
    Private Sub MakeTableEnvase()
        dtEnvase = New DataTable("dtEnvase")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim CodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim CodEnvase As New DataColumn("CodEnvase", GetType(System.String))
        Dim NumEnvase As New DataColumn("NumEnvase", GetType(System.String))
        Dim Envase As New DataColumn("Envase", GetType(System.String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim Peso As New DataColumn("Peso", GetType(System.String))
        Dim SubTotal As New DataColumn("SubTotal", GetType(System.String))
        Dim ControlarPeso As New DataColumn("ControlarPeso", GetType(System.String))
        Dim ControlarStock As New DataColumn("ControlarStock", GetType(System.String))
        Dim Lote As New DataColumn("LOTE", GetType(System.String))

        dtEnvase.Columns.Add(Lin)
        dtEnvase.Columns.Add(CodProducto)
        dtEnvase.Columns.Add(CodEnvase)
        dtEnvase.Columns.Add(NumEnvase)
        dtEnvase.Columns.Add(Envase)
        dtEnvase.Columns.Add(Cantidad)
        dtEnvase.Columns.Add(Peso)
        dtEnvase.Columns.Add(SubTotal)
        dtEnvase.Columns.Add(ControlarPeso)
        dtEnvase.Columns.Add(ControlarStock)
        dtEnvase.Columns.Add(Lote)

    End Sub

#End Region

#End Region

End Class
End Namespace
