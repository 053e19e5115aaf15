' Builds and edits the installment schedule for a debit document and handles keyboard navigation
' and validation for the form's header fields. GeneraCuotas splits the total in txtmoneda12 into
' NumericUpDown1 installments. The first due date is TextBox22, and later dates are spaced
' TextBox26 days apart. For each installment it fills txtmoneda16, txtmoneda13 and TextBox25 and
' calls MakeDataSetCobranza, then binds the detCobranza table of myDataSet2 to DgCuotas. Clicking
' a grid row loads that row back into the same three boxes, and the methods share the form-level
' state Linea_2, EstadoDetalle2 and cuentacuota. The Validated handlers look up typed codes
' through sentFuncion and show their descriptions in labels.
Imports System.Data.SqlClient
Imports Stock.MdBuscador
Imports Stock.Funciones
Imports Stock.BD
Imports CrystalDecisions
Imports CrystalDecisions.Windows

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

#Region "Grilla de cabecera de detalle de Comprobantes de Cobranzas"
    ''' <summary>
    ''' Builds the grid style whose MappingName "detCobranza" must match the table name later
    ''' assigned as DgCuotas.DataSource, or the grid falls back to default columns. The existing
    ''' styles are cleared first because the grid's style collection rejects a second style with the
    ''' same mapping name, and this method runs on every regeneration. The grid is made read-only,
    ''' so installments are edited through the entry boxes, not in the cells.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        ' create a DataTableStyle for the detalle de Comprobantes
        ' de Cobranzas
        Dim dtblCobranza As DataGridTableStyle = New DataGridTableStyle
        dtblCobranza.MappingName = "detCobranza"
        dtblCobranza.AlternatingBackColor = Color.LightGray

        Dim ColLin As New DataGridTextBoxColumn
        ColLin.MappingName = "Lin"
        ColLin.HeaderText = "Lin"
        ' A width of 0 hides the line number but keeps it as column 0, which DgCuotas_MouseUp
        ' reads to find the clicked row.
        ColLin.Width = 0
        dtblCobranza.GridColumnStyles.Add(ColLin)

        Dim ColCuota As New DataGridTextBoxColumn
        ColCuota.MappingName = "Cuota"
        ColCuota.HeaderText = "Cuota"
        ColCuota.Width = 50
        dtblCobranza.GridColumnStyles.Add(ColCuota)

        Dim ColImporte As New DataGridTextBoxColumn
        ColImporte.MappingName = "Importe"
        ColImporte.HeaderText = "Importe"
        ColImporte.Width = 100
        dtblCobranza.GridColumnStyles.Add(ColImporte)


        Dim ColVencimiento As New DataGridTextBoxColumn
        ColVencimiento.MappingName = "Vencimiento"
        ColVencimiento.HeaderText = "Vencimiento"
        ColVencimiento.Width = 100
        dtblCobranza.GridColumnStyles.Add(ColVencimiento)

        'Color de fila seleccionada
        dtblCobranza.SelectionBackColor = System.Drawing.Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(dtblCobranza)

    End Function
#End Region


    ''' <summary>
    ''' Prepares a blank entry by clearing the detail boxes and putting the cursor on the
    ''' installment-number box.
    ''' </summary>
    Private Function agregarcuotas()

        Limpiardetallepago()
        txtmoneda16.Focus()

    End Function
    ''' <summary>
    ''' Loads row Linea_2 into the entry boxes. Linea_2 is 1-based, so 1 is subtracted to index
    ''' Rows. It sets the same EstadoDetalle2 value as CargarLinea2 and differs from it only in
    ''' which box gets focus.
    ''' </summary>
    Private Function cargardetalle2()
        txtmoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        txtmoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        txtmoneda16.Focus()
        EstadoDetalle2 = 2

    End Function
    ''' <summary>
    ''' Requires an amount and a due date before adding. It returns True only on the success path;
    ''' on either validation failure it returns Nothing after focusing the empty box.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If txtmoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            txtmoneda13.Focus()
        ElseIf TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
        Else
            MakeDataSetCobranza()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            MakeTotalesCobranza()
            Return True
        End If

    End Function
    ''' <summary>
    ''' Example with total 100, 3 installments and canDecimales 2: each row gets 33.33 and acum is
    ''' 99.99. The 0.01 shortfall is added to the last row's amount, and the result, 33.34, is
    ''' written to row 0. With total 200, rows get 66.67 and acum is 200.01, so the last row becomes
    ''' 66.66. Afterwards acum is summed again from the rows.
    ''' </summary>
    Private Function GeneraCuotas()
        ' A fresh DataSet means regenerating discards any previously built or edited schedule
        ' before MakeTableFpago recreates the table.
        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()

        Dim cantcuotas As Integer = Convert.ToInt32(NumericUpDown1.Value)
        ' Implicit conversion from text to Date throws if TextBox22 does not hold a date, which
        ' TextBox22_Validated checks for.
        Dim fecha As Date = TextBox22.Text
        Dim j As Integer
        Dim acum As Decimal
        Linea_2 = 0
        EstadoDetalle2 = 0
        ' frecuencia is the number of days added between consecutive due dates.
        frecuencia = TextBox26.Text
        Dim capital As Decimal
        Dim importecuota As Decimal
        Dim impcuota As Decimal

        ' A count of 0 means a single payment of the full total, not a division by zero.
        If cantcuotas = 0 Then

            capital = txtmoneda12.Text


        Else
            impcuota = txtmoneda12.Text
            ' Math.Round uses banker's rounding by default, so a per-installment amount ending
            ' exactly on a half rounds to the even digit.
            capital = Math.Round(impcuota / cantcuotas, canDecimales)


        End If


        If cantcuotas = 0 Then

            ' With cantcuotas 0 this loop runs once, producing one row numbered 0. cuentacuota is
            ' then set to 1, which cuotas() turns back into a displayed count of 0.
            For j = 0 To cantcuotas
                txtmoneda16.Text = j
                txtmoneda13.Text = capital
                TxtMoneda13.TextoSQL(txtmoneda13.Text)
                TextBox25.Text = fecha
                fecha = fecha.AddDays(frecuencia)
                acum = acum + capital
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For j = 1 To cantcuotas
                txtmoneda16.Text = j
                txtmoneda13.Text = capital
                TxtMoneda13.TextoSQL(txtmoneda13.Text)
                TextBox25.Text = fecha
                fecha = fecha.AddDays(frecuencia)

                acum = acum + capital
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = cantcuotas
        End If
        ' The rounding adjustment runs only when installments were produced and their rounded sum
        ' differs from the entered total.
        If acum > 0 Then

            Dim precuota As Decimal = txtmoneda12.Text
            If acum <> precuota Then
                If acum > (precuota) Then


                    importecuota = detCobranza.Rows(cantcuotas - 1).Item("Importe")
                    txtmoneda13.Text = importecuota - (acum - (precuota))
                    TxtMoneda13.TextoSQL(txtmoneda13.Text)


                    detCobranza.Rows(cantcuotas - 1).Item("Importe") = txtmoneda13.Text
                Else
                    importecuota = detCobranza.Rows(cantcuotas - 1).Item("Importe")
                    txtmoneda13.Text = importecuota + ((precuota) - (acum))
                    TxtMoneda13.TextoSQL(txtmoneda13.Text)
                    detCobranza.Rows(0).Item("Importe") = txtmoneda13.Text
                End If
                ' acum is recomputed from the stored rows so TxtMoneda14 shows the schedule's real
                ' total after the adjustment.
                acum = 0
                For j = 1 To cantcuotas
                    importecuota = detCobranza.Rows(j - 1).Item("Importe")
                    acum = acum + importecuota
                Next

            End If
        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        TxtMoneda14.Text = acum
        TxtMoneda14.TextoSQL(txtmoneda14.Text)

    End Function

    ''' <summary>
    ''' Enter sets textfocus2's text to "linea" and moves focus to it. A NUL character is swallowed.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        If letra = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()

        End If
        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the first-due-date box jumps straight to the accept button.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        If letra = 13 Then
            btAceptar.Focus()
        End If
        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only digits, Enter and Backspace reach the count box. Any other key is mapped to 0 and
    ''' swallowed, and Enter moves on to the frequency box.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim letra As Short
        Dim caracteres = "0123456789" & Chr(13) & Chr(8)
        letra = Asc(e.KeyChar)
        If InStr(caracteres, Chr(letra)) = 0 Then
            letra = 0
        Else
            If letra = 13 Then
                TextBox26.Focus()
            End If
        End If
        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The hit test converts the click point into a grid row, and column 0 of that row holds the
    ''' hidden line number. Any exception from the lookup is caught and ignored, so a click outside
    ''' the data rows leaves the entry boxes as they were.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Dim grid As DataGrid
        'Asignar a ginfo la lista de propiedades del Grided para el punto(x,y)
        Dim ginfo As DataGrid.HitTestInfo
        'en este caso (e.x,e.y)
        Try
            grid = CType(sender, DataGrid)
            ginfo = grid.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas(ginfo.Row, 0)
            DgCuotas.Select(ginfo.Row)
            CargarLinea2()
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same load as cargardetalle2, but focus goes to the amount box, since that is the value
    ''' usually changed when a row is clicked.
    ''' </summary>
    Private Sub CargarLinea2()
        txtmoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        txtmoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        txtmoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmoneda16.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        If letra = 13 Then
            txtmoneda13.Focus()
        End If
        If letra = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmoneda13.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        If letra = 13 Then
            TextBox25.Focus()
        End If
        If letra = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Accepting only moves focus to TextBox4; the schedule is already stored in detCobranza.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        TextBox4.Focus()

    End Sub

    ''' <summary>
    ''' Closes the installment panel and re-enables the containers disabled by DehabilitarPaneles.
    ''' When the save button's caption is "&amp;Grabar" (the &amp; marks its access key), the
    ''' schedule is replaced by an empty detCobranza table.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()
        If cmdGrabar.Text = "&Grabar" Then
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            MakeTableFpago()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If
        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        cuotas()
    End Sub

    ''' <summary>
    ''' Runs only when RadioButton2 is checked. When ControlLimite is 1, the new exposure is
    ''' totalsaldo plus TxtMoneda12 times TxtMoneda1. For example, 1000 + 500 × 2 = 2000 is compared
    ''' with LimiteCredito. Exceeding the limit only shows a warning and does not stop the flow.
    ''' </summary>
    Private Sub cuotas()
        If RadioButton2.Checked Then
            If ControlLimite = 1 Then
                Dim acum, total, monedaFactura, cotizacionFactura_1 As Decimal
                acum = 0
                monedaFactura = TxtMoneda1.Text
                cotizacionFactura_1 = TxtMoneda12.Text


                acum = totalsaldo + (cotizacionFactura_1 * monedaFactura)
                If acum > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                End If
            End If

            PrimerVencimiento()

            ' An existing schedule (cuentacuota > 0) is re-totaled and its count shown; otherwise
            ' the user is sent to the count box to start one.
            If cuentacuota > 0 Then
                MakeTotalesCobranza()

                ' A single installment is stored as cuentacuota = 1 but shown as 0 installments.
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
            ' A count of 0 for a new plan is replaced here by 1 installment every 30 days.
            If NumericUpDown1.Value = 0 And cuentacuota = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = 30
            End If

        End If
    End Sub

    ''' <summary>
    ''' The KeyDown handlers that follow link the header fields with Up and Down arrows into a fixed
    ''' navigation order. Each handler names its neighbours explicitly, so adding a field means
    ''' editing both neighbours.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
        ' F10 is marked handled before CargarPedido runs, so the key does no default processing in
        ' the text box.
        If e.KeyCode = Keys.F10 Then e.Handled = True : CargarPedido()
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox44.Focus()
            Case Keys.Down
                TextBox45.Focus()
        End Select

    End Sub

    Private Sub TextBox45_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox45.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select

    End Sub

    Private Sub TextBox44_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox44.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox4.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Assigning CDate back to Text reformats a valid date in the current culture's short format.
    ''' TextBox28 receives the text even when the date was rejected.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If IsDate(TextBox5.Text) Then
            TextBox5.Text = CDate(TextBox5.Text)
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox5.Focus()
        End If


        If TextBox5.Text = "" Then
            Mensaje("La fecha del comprobante no puede quedar en blanco")
            TextBox5.Focus()
        End If
        TextBox28.Text = TextBox5.Text
    End Sub


    ''' <summary>
    ''' Shows whatever message the Fecha1 control produced, then rejects the value if its
    ''' FechaCadena text is not a date.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)

        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("La fecha introducida no es válida")

            Fecha1.Focus()

        End If
    End Sub



    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Each quote radio button copies its Tag into TxtMoneda1 or TxtMoneda2. This happens only
    ''' while cmdGrabar is enabled, so viewing a saved document does not overwrite its rate.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If

    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Checks, in order, that the first due date is not blank, is a date, and is not earlier than
    ''' the document date in TextBox5. The last check is skipped when TextBox5 is not a date.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If IsDate(TextBox22.Text) Then
            If IsDate(TextBox5.Text) AndAlso CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
            End If
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()
            End If
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Sums Importe over all rows into TxtMoneda14 and compares it with the document total in
    ''' txtmoneda12. If either conversion fails, that value stays 0, so the mismatch warning appears
    ''' and focus returns to the count box.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim TotalCobranza As Decimal
        Dim i, cantframes As Integer
        Dim importe As Decimal
        cantframes = detCobranza.Rows.Count
        For i = 1 To cantframes
            importe = detCobranza.Rows(i - 1).Item("Importe")
            TotalCobranza = TotalCobranza + importe
        Next
        TxtMoneda14.Text = TotalCobranza
        TxtMoneda14.TextoSQL(txtmoneda14.Text)

        'Compara la suma de los importes con el importe total de la factura

        Dim sumatotal = New Decimal
        Dim imptotal = New Decimal
        Try
            sumatotal = txtmoneda14.Text
            imptotal = txtmoneda12.Text
        Catch ex As Exception

        End Try
        If sumatotal <> imptotal Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, but without the comparison against the document total, and
    ''' formatted with TextoText.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim TotalCobranza As Decimal
        Dim i, cantframes As Integer
        cantframes = detCobranza.Rows.Count
        For i = 1 To cantframes
            TotalCobranza += detCobranza.Rows(i - 1).Item("Importe")
        Next
        TxtMoneda14.Text = TotalCobranza
        TxtMoneda14.TextoText(txtmoneda14.Text)

    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub

    ''' <summary>
    ''' Disables the same seven containers that HabilitarPaneles re-enables. The two must list the
    ''' same controls, or one stays locked after the panel closes.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox8.Enabled = False
        GroupBox9.Enabled = False
        Panel2.Enabled = False
        Panel3.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        GroupBox8.Enabled = True
        GroupBox9.Enabled = True
        Panel2.Enabled = True
        Panel3.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter focuses TextBox21 and then sends Tab, so focus moves one control further in tab order
    ''' from there.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim letra As Short

        letra = Asc(e.KeyChar)

        If letra = 13 Then
            TextBox21.Focus()
            e.Handled = True
            SendKeys.Send("{TAB}")

        End If

        ' An asterisk opens the seller search only while the box is editable. A non-zero returned
        ' key fills Tag (key), Text (number) and Label29 (description), and the asterisk itself is
        ' swallowed.
        If letra = 42 And TextBox7.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If

            e.Handled = True

        End If

        If letra = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox44.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled. The code is uppercased before lookup, and a Tag of 0
    ''' means Validar_Tabla found no seller. On a match, the description and the seller's commission
    ''' percentage are loaded.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        TextBox7.Text = TextBox7.Text.ToUpper
        Label29.Text = ""
        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)

        If TextBox7.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
        Else
            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
            comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
        End If
    End Sub
    ''' <summary>
    ''' Validates the collection branch code the same way. A known branch number also fills TextBox4
    ''' with its point-of-sale prefix, for example "11" gives "003-001". Numbers not listed, such as
    ''' "6", leave TextBox4 unchanged.
    ''' </summary>
    Private Sub TextBox44_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox44.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        TextBox44.Text = TextBox44.Text.ToUpper
        Label140.Text = ""
        TextBox44.Tag = sentFuncion.Validar_Tabla("CODSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", TextBox44.Text, Principal.EmpCodigo)
        If TextBox44.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
        Else
            Label140.Text = sentFuncion.Descripcion_Tabla("DESSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", TextBox44.Text, Principal.EmpCodigo)

            Select Case TextBox44.Text
                Case "1"
                    TextBox4.Text = "001-001"
                Case "2"
                    TextBox4.Text = "001-002"
                Case "3"
                    TextBox4.Text = "001-003"
                Case "4"
                    TextBox4.Text = "001-004"
                Case "5"
                    TextBox4.Text = "001-005"
                Case "7"
                    TextBox4.Text = "001-007"
                Case "11"
                    TextBox4.Text = "003-001"
                Case "12"
                    TextBox4.Text = "003-002"
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Unlike the seller and branch boxes, an unknown collector code shows no message; the label
    ''' simply stays blank.
    ''' </summary>
    Private Sub TextBox31_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox31.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        TextBox31.Text = TextBox31.Text.ToUpper
        Label90.Text = ""

        TextBox31.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox31.Text, Principal.EmpCodigo)
        If TextBox31.Tag = 0 Then
        Else
            Label90.Text = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox31.Text, Principal.EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the save button.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim letra As Short
        letra = Asc(e.KeyChar)

        If letra = 13 Then
            cmdGrabar.Focus()
        End If

        If letra = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
        Else
        End If
    End Sub

End Class
End Namespace
