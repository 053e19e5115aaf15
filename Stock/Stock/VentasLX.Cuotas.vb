' Keeps the instalment schedule of a sale in the detCobranza DataTable inside myDataSet2, which is
' shown in DgCuotas. GeneraCuotas builds the schedule from the count, the first due date and the
' interval in days, and corrects rounding so the rows add up to TxtMoneda12. Single rows can also
' be entered or edited through TxtMoneda16, TxtMoneda13 and TextBox25. The shared fields
' EstadoDetalle2 and Linea_2 decide whether MakeDataSetCobranza appends a row or overwrites the
' selected one. The rest of the file handles arrow-key navigation between header fields,
' exchange-rate radio buttons, date validation and the seller lookup.
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Data
Imports System.Object
Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Pressing Enter in TextBox25 writes "linea" into this hidden box and focuses it, so this
    ''' handler is what saves a line. After a successful save the text is changed to
    ''' "agregarcuotas()", and the second If runs in the same call to reset the editors. If the save
    ''' fails, the text is cleared so the next focus does nothing.
    ''' </summary>
    Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            ' agregarNuevaCuota returns True only when the row was stored; on a failed check it
            ' returns Nothing, which the If treats as False.
            If agregarNuevaCuota() Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            Else
                textfocus2.Text = ""
            End If
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the detCobranza field with a new, empty table and does not add it to any DataSet.
    ''' MakeDataSetCobranza adds it later. Importe and Vencimiento are text columns, so readers
    ''' convert them back to Decimal or Date.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Cuota As New DataColumn("Cuota", GetType(Long))
        Dim Importe As New DataColumn("Importe", GetType(String))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(Lin)
        detCobranza.Columns.Add(Cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Vencimiento)
    End Function


    ''' <summary>
    ''' Works in two modes. When EstadoDetalle2 is 2, set by CargarLinea2 or cargardetalle2, it
    ''' overwrites row Linea_2 - 1 and ends edit mode. In any other case it appends a row. The table
    ''' is added to myDataSet2 only if the dataset does not already hold a table with that name.
    ''' </summary>
    Private Function MakeDataSetCobranza()

        'Crear tabla cabecera en el dataset
        If myDataSet2.Tables.Contains("detCobranza") = False Then myDataSet2.Tables.Add(detCobranza)

        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Me.Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Me.Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Me.Linea_2 - 1)("Vencimiento") = TextBox25.Text


            ' Both fields are reset so that the next save appends instead of overwriting the same
            ' row again.
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else


            Dim longitud As Integer
            ' Lin is one-based, so with 3 rows the new row gets Lin 4 and sits at index 3.
            longitud = detCobranza.Rows.Count + 1
            'Crear fila temporal de cabecera
            Dim CobranzasRow As DataRow
            CobranzasRow = detCobranza.NewRow
            CobranzasRow("Lin") = longitud
            detCobranza.Rows.Add(CobranzasRow)
            ' An empty instalment number falls back to the line number, so the fourth row becomes
            ' instalment 4.
            detCobranza.Rows(longitud - 1)("Cuota") = IIf(TxtMoneda16.Text = "", longitud, TxtMoneda16.Text)
            detCobranza.Rows(longitud - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(longitud - 1)("Vencimiento") = TextBox25.Text

        End If
    End Function

    ''' <summary>
    ''' Lin is kept as grid column 0 with width 0, so it is hidden but still readable.
    ''' DgCuotas_MouseUp reads Item(row, 0) to find which table row was clicked, so the column order
    ''' here must stay as it is.
    ''' </summary>
    Private Function MakeDataStyleCobranza()

        'Crear estilo de tabla haciendo el mapeo correcto
        Dim TstyleCobranza As New DataGridTableStyle
        TstyleCobranza.MappingName = "detCobranza"
        TstyleCobranza.AlternatingBackColor = Color.LightGray

        'Crear columnas para estilo de tabla

        Dim cLin As New DataGridTextBoxColumn
        cLin.MappingName = "Lin"
        cLin.HeaderText = "Lin"
        cLin.Width = 0
        TstyleCobranza.GridColumnStyles.Add(cLin)


        cLin = New DataGridTextBoxColumn
        cLin.MappingName = "Cuota"
        cLin.HeaderText = "Cuota"
        cLin.Width = 50
        TstyleCobranza.GridColumnStyles.Add(cLin)


        cLin = New DataGridTextBoxColumn
        cLin.MappingName = "Importe"
        cLin.HeaderText = "Importe"
        cLin.Width = 100
        TstyleCobranza.GridColumnStyles.Add(cLin)

        cLin = New DataGridTextBoxColumn
        cLin.MappingName = "Vencimiento"
        cLin.HeaderText = "Vencimiento"
        cLin.Width = 100
        TstyleCobranza.GridColumnStyles.Add(cLin)

        TstyleCobranza.SelectionBackColor = Color.PaleGreen


        'Asignar al grid de cabecera
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(TstyleCobranza)

    End Function
    '------------------------------------
    Private Function agregarcuotas()
        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function
    ''' <summary>
    ''' Loads row Linea_2 - 1 into the editors and turns on edit mode, so the next
    ''' MakeDataSetCobranza overwrites that row. Linea_2 must be a one-based Lin value.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Me.Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Me.Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Me.Linea_2 - 1)("Vencimiento")

        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
        Exit Function


    End Function
    ''' <summary>
    ''' Both the amount and the due date must be filled in, and the first one missing is reported
    ''' and focused. On success the row is stored, the grid is rebound and the totals are checked
    ''' against the invoice total.
    ''' </summary>
    Private Function agregarNuevaCuota()

        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
        Else
            If TextBox25.Text.Length = 0 Then
                Mensaje("Ingrese Fecha de Vencimiento")
                TextBox25.Focus()
            Else


                'Primero realizamos  el dataset y el style y le asignamos al grid el dataset y el style
                MakeDataSetCobranza()
                MakeDataStyleCobranza()
                DgCuotas.DataSource = (myDataSet2.tables("detCobranza"))

                MakeTotalesCobranza()
                Return True
            End If
        End If
    End Function


    ''' <summary>
    ''' Rebuilds the schedule from scratch, discarding any manual edits. The steps are: a new
    ''' dataset and table, an equal split rounded to canDecimales, then a correction so the rows add
    ''' up to TxtMoneda12. TextBox22 must hold a date and TextBox26 a number of days, because both
    ''' are converted implicitly.
    ''' </summary>
    Private Function GeneraCuotas()

        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()

        Dim CantidadCuotas As Integer
        Dim VrImporte As Decimal
        Dim VrVencimiento As DateTime
        Dim importecuota1 As Decimal
        Dim entero As Integer
        Dim total As Decimal
        Dim cuentaimporte As Double
        CantidadCuotas = NumericUpDown1.Value
        VrVencimiento = TextBox22.Text
        ' Clearing edit mode here makes every MakeDataSetCobranza call in the loops append a row.
        Linea_2 = 0
        EstadoDetalle2 = 0
        frecuencia = TextBox26.Text
        If TxtMoneda12.Text = "" Then TxtMoneda12.Text = "0"
        If CantidadCuotas <> 0 Then
            Dim importex As Decimal
            Dim dividendos As Decimal
            importex = TxtMoneda12.Text
            ' Example with 100 split into 3 instalments at 2 decimals: 33.333… rounds to 33.33 per
            ' instalment.
            dividendos = importex / CantidadCuotas
            importecuota1 = Math.Round(dividendos, Me.canDecimales)
        Else
            VrImporte = TxtMoneda12.Text
            importecuota1 = VrImporte
        End If
        ' A count of 0 still produces one row, numbered 0, for the full amount, because the loop
        ' runs from 0 to 0. cuentacuota is then stored as 1, the same value as a real single
        ' instalment.
        If CantidadCuotas = 0 Then
            For entero = 0 To CantidadCuotas
                TxtMoneda16.Text = entero
                TxtMoneda13.Text = importecuota1
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = VrVencimiento
                ' Each further due date is the previous one plus frecuencia days, starting from
                ' the date in TextBox22.
                VrVencimiento = VrVencimiento.AddDays(frecuencia)
                total = total + importecuota1
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1

        Else
            For entero = 1 To CantidadCuotas
                TxtMoneda16.Text = entero
                TxtMoneda13.Text = importecuota1
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = VrVencimiento
                VrVencimiento = VrVencimiento.AddDays(frecuencia)
                total = total + importecuota1
                MakeDataSetCobranza()
                Limpiardetallepago()



            Next
            cuentacuota = CantidadCuotas
        End If

        If total > 0 Then
            Dim tot As Decimal
            Dim totc1 As String
            tot = TxtMoneda12.Text
            ' The correction only happens with a count of at least 1. With a count of 0, the
            ' single row equals the invoice total exactly, so total equals tot.
            If total <> tot Then
                Dim porcobrar As Decimal
                ' Example overshoot: 200 / 3 gives 66.67 three times, which is 200.01, so the last
                ' row becomes 66.66.
                If total > tot Then
                    porcobrar = detCobranza.Rows(CantidadCuotas - 1)("Importe")
                    TxtMoneda13.Text = (porcobrar - (total - tot))
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(CantidadCuotas - 1)("Importe") = TxtMoneda13.Text
                Else
                    ' All rows hold the same amount, so the last row's value plus the shortfall is
                    ' written into the first row. Example: 99.99 against 100 makes row 0 hold
                    ' 33.34.
                    porcobrar = detCobranza.Rows(CantidadCuotas - 1)("Importe")
                    TxtMoneda13.Text = (porcobrar + (tot - total))
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0)("Importe") = TxtMoneda13.Text


                End If

                ' The total is summed again from the adjusted rows, so TxtMoneda14 shows what the
                ' table actually holds.
                total = 0
                For entero = 1 To CantidadCuotas
                    porcobrar = detCobranza.Rows(entero - 1)("Importe")
                    total = total + porcobrar
                Next
            End If
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = (myDataSet2.tables("detCobranza"))
        TxtMoneda14.Text = total
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function

    ''' <summary>
    ''' Enter here is what commits a manually entered line, through textfocus2 and its GotFocus
    ''' handler.
    ''' </summary>
    Private Sub TextBox25_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Moving focus to btAceptar makes TextBox22 lose focus, which raises TextBox22_Validated
        ' and regenerates the schedule.
        If KeyAscii = 13 Then
            btAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub NumericUpDown1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only digits, Enter and Backspace get through. Any other key is turned into 0 and
        ' swallowed at the end of the handler.
        Dim Numeros As Object = "0123456789" & vbCr & vbBack
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' More than one instalment requires a second user to authorise. The dialog's Tag
                ' is True when it was confirmed. Entrar_OpciondeMenu returning 0 for the
                ' "AUTORIZAR" code means that user lacks the right, and focus stays on the count.
                If Val(NumericUpDown1.Text) > 1 Then
                    Using SS As New AccesoAutorizado()
                    SS.ShowDialog()

                    If SS.Tag = True Then
                        ModuloCodigo = "AUTORIZAR"
                        Dim resp As Long
                        resp = sentFuncion.Entrar_OpciondeMenu(SS.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas)
                        If resp = 0 Then
                            MsgBox("Acceso Denegado... Usted no puede Autorizar esta Operacion Verifique con el Administrador !!!", MsgBoxStyle.Critical, "Control de Acceso")
                            Me.NumericUpDown1.Focus()
                            Exit Sub
                        Else
                            Me.TextBox26.Focus()
                        End If

                    Else
                        Me.NumericUpDown1.Focus()
                        Exit Sub
                    End If
                    End Using
                Else
                    Me.TextBox26.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Column 0 is the hidden Lin column, so Linea_2 receives the one-based line number of the
    ''' clicked row. Any exception, for example when nothing valid is hit, is swallowed and leaves
    ''' edit mode unchanged.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(sender As Object, e As MouseEventArgs) Handles DgCuotas.MouseUp
        Dim gridcuotas As DataGrid
        Dim hti As DataGrid.HitTestInfo
        Try
            gridcuotas = CType(sender, DataGrid)
            hti = gridcuotas.HitTest(e.X, e.Y)
            Me.Linea_2 = DgCuotas.Item(hti.Row, 0)
            DgCuotas.Select(hti.Row)
            CargarLinea2()
        Catch
            'No ocurre nada
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same as cargardetalle2 except focus goes to the amount box. Setting EstadoDetalle2 to 2
    ''' makes the next save overwrite this row.
    ''' </summary>
    Private Sub CargarLinea2()
        Me.TxtMoneda16.Text = detCobranza.Rows(Me.Linea_2 - 1)("Cuota")
        Me.TxtMoneda13.Text = detCobranza.Rows(Me.Linea_2 - 1)("Importe")
        Me.TextBox25.Text = detCobranza.Rows(Me.Linea_2 - 1)("Vencimiento")
        Me.TxtMoneda13.Focus()
        Me.EstadoDetalle2 = 2

    End Sub

    ''' <summary>
    ''' Enter moves through instalment number, amount and due date in that order. Enter in the due
    ''' date box then saves.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' CargarFormaPago starts at 3 and drops to 2 on an empty schedule or a total mismatch, and the
    ''' panel closes only if it is still 3. Both checks can fail together, which shows two messages.
    ''' </summary>
    Private Sub btAceptar_Click(sender As Object, e As EventArgs) Handles btAceptar.Click
        Dim NumReg As Integer
        Dim importec As Decimal
        Dim importecc As Decimal
        NumReg = detCobranza.Rows.Count
        CargarFormaPago = 3
        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()

        End If
        importec = TxtMoneda14.Text
        importecc = TxtMoneda12.Text
        ' The total is compared after TxtMoneda14 was reformatted by TextoSQL, so both sides are
        ' decimal values read back from the text boxes.
        If importec <> importecc Then

            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()

        End If
        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
            Me.cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Closes the panel whatever state the schedule is in. With the save button captioned
    ''' "&amp;Grabar", the grid is unbound. The new DataSet has no tables, so Tables("detCobranza")
    ''' gives Nothing.
    ''' </summary>
    Private Sub btCancelar_Click(sender As Object, e As EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()


        If Me.cmdGrabar.Text = "&Grabar" Then
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = (myDataSet2.tables("detCobranza"))
        End If
        ' Clearing edit mode keeps a pending row selection from being overwritten later.
        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(sender As Object, e As EventArgs) Handles RadioButton2.Click
        cuotas()
    End Sub
    ''' <summary>
    ''' Runs only while RadioButton2 is checked. An optional credit check only warns and never
    ''' blocks. The method then restores the count from cuentacuota, defaults to one instalment
    ''' every 30 days, closes the panel and regenerates the schedule.
    ''' </summary>
    Private Sub cuotas()
        If RadioButton2.Checked = True Then
            If Me.ControlLimite = 1 Then
                Me.total = 0
                Dim cotiz1 As Decimal
                Dim imp As Decimal
                Decimal.TryParse(TxtMoneda1.Text, cotiz1)
                Decimal.TryParse(TxtMoneda12.Text, imp)
                ' Unparsable text gives 0 through TryParse. Example: a saldo of 800 plus 100 at
                ' rate 3 gives 1100, which against a limit of 1000 reports a difference of 100.
                Me.total = Me.totalsaldo + (imp * cotiz1)
                Me.dif = Math.Round((Me.total - Me.LimiteCredito), Me.canDecimales)
                If Me.total > Me.LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                    MsgBox("Este cliente supera por " & Me.dif & " su límite de crédito definido", MsgBoxStyle.Information, "Saldo Supera Límite")

                End If
            End If


            DehabilitarPaneles()


            PrimerVencimiento()

            If cuentacuota > 0 Then

                MakeTotalesCobranza()
                ' cuentacuota 1 covers both the zero-count case and a single instalment, so 0 is
                ' restored here. The next If then raises it to 1.
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    NumericUpDown1.Value = cuentacuota
                End If
                btAceptar.Focus()


            Else
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 1)
            End If
            ' A count of 0 is replaced by one instalment with a 30-day interval before generating.
            If NumericUpDown1.Value = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = 30

            End If
            Panel1.Visible = False
            Panel1.Visible = False
            ' Panels disabled above are re-enabled in the same call, so the user never sees them
            ' locked here.
            HabilitarPaneles()
            Me.cmdGrabar.Focus()

            GeneraCuotas()
        End If
    End Sub
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
        ' F10 is marked handled before CargarPedido runs, so no other handling of the key takes
        ' place.
        If (e.KeyCode = Keys.F10) Then
            e.Handled = True

            CargarPedido()
        End If
    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checked only while cmdGrabar is enabled. An empty date gets the blank message and then the
    ''' invalid message, because the IsDate test still runs.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled = True Then
            Dim long1 As Integer
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
            If IsDate(TextBox5.Text) = True Then

                ' A valid date is passed through CDate and written back, so the box shows it in
                ' the current culture's date format.
                Me.TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If
    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub txtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub
    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' The rate for each radio button is kept in its Tag and copied into the rate box only while
    ''' cmdGrabar is enabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            Me.TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion1Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            Me.TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion2Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            Me.TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            Me.TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub


    ''' <summary>
    ''' An empty box shows the blank message and then the invalid one. The count check only warns,
    ''' and GeneraCuotas still runs after it.
    ''' </summary>
    Private Sub TextBox22_Validated(sender As Object, e As EventArgs) Handles TextBox22.Validated
        Dim long1 As Integer
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If IsDate(TextBox22.Text) = True Then
            ' The first due date may not fall before the invoice date in TextBox5, and any valid
            ' date not before it regenerates all instalments.
            If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()
            End If
            GeneraCuotas()
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Sums Importe by converting each text value to Decimal. It writes the sum to TxtMoneda14,
    ''' reads it back after TextoSQL and warns when it differs from TxtMoneda12. The check only
    ''' warns; btAceptar_Click enforces it.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim totalcobranza As Decimal
        Dim x As Integer

        Dim numreg As Integer = detCobranza.Rows.Count
        Dim Importe As Decimal
        For x = 1 To numreg


            Importe = detCobranza.Rows(x - 1)("Importe")
            totalcobranza = totalcobranza + Importe

        Next
        TxtMoneda14.Text = totalcobranza
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        Dim importec As Decimal
        Dim importecc As Decimal
        importec = TxtMoneda14.Text
        importecc = TxtMoneda12.Text
        If importec <> importecc Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If


    End Sub
    ''' <summary>
    ''' Same sum as MakeTotalesCobranza but formatted with TextoText and without comparing against
    ''' the invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim totalcobranza As Decimal
        Dim x As Integer

        Dim numreg As Integer = detCobranza.Rows.Count

        For x = 1 To numreg
            totalcobranza += detCobranza.Rows(x - 1)("Importe")

        Next

        TxtMoneda14.Text = totalcobranza
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

    Private Sub TxtMoneda13_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda13.TextChanged

    End Sub
    'agregado 21.08
    Private Sub DehabilitarPaneles()
        ' These seven containers must match the list in HabilitarPaneles, or some would stay
        ' locked after the instalment panel closes.
        Me.GroupBox1.Enabled = False
        Me.GroupBox3.Enabled = False
        Me.GroupBox4.Enabled = False
        Me.GroupBox8.Enabled = False

        Me.GroupBox9.Enabled = False

        Me.Panel2.Enabled = False
        Me.Panel3.Enabled = False
    End Sub


    Private Sub HabilitarPaneles()
        Me.GroupBox1.Enabled = True
        Me.GroupBox3.Enabled = True
        Me.GroupBox4.Enabled = True
        Me.GroupBox8.Enabled = True

        Me.GroupBox9.Enabled = True

        Me.Panel2.Enabled = True
        Me.Panel3.Enabled = True
    End Sub


    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        ' An asterisk opens the seller search only when the box is editable. The key is always
        ' marked handled, so the asterisk is never typed.
        If KeyAscii = 42 And Me.TextBox7.ReadOnly = False Then

            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")

            ' A key of 0 means nothing was chosen, and the box keeps its previous seller.
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                ' The internal key goes in Tag, the visible seller number in Text, and the
                ' description in Label29.
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                TextBox21.Focus()
        End Select
    End Sub
End Class
End Namespace
