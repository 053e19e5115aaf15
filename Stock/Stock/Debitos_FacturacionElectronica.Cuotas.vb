' Builds and edits the installment schedule (the detCobranza table in myDataSet2) for a sale paid
' in installments. It also handles field navigation, date checks, exchange-rate selection and
' salesperson lookup on the same form. GeneraCuotas splits the total in TxtMoneda12 into rounded
' installments spaced by the day interval in TextBox26. Each installment is staged in the entry
' fields TxtMoneda16, TxtMoneda13 and TextBox25 before MakeDataSetCobranza runs, and those fields
' are cleared afterwards. Clicking a grid row loads that installment back into the same fields
' through Linea_2, the one-based value of the hidden Lin column. The form-wide fields Linea_2,
' EstadoDetalle2 and cuentacuota carry state between these handlers, and every rebind of DgCuotas
' calls MakeDataStyleCobranza first.
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

#Region "Cobranza"

        ''' <summary>
        ''' Styles DgCuotas with the columns Lin, Cuota, Importe and Vencimiento. The style only
        ''' takes effect because its MappingName equals the table name detCobranza. Existing styles
        ''' are cleared before the new one is added because the DataGrid rejects two table styles
        ''' with the same mapping name.
        ''' </summary>
        Private Function MakeDataStyleCobranza()
            'Creacion del Data Style
            Dim cStyleCliente As New DataGridTableStyle
            With cStyleCliente
                .MappingName = "detCobranza"
                .AlternatingBackColor = Color.LightGray
            End With
            'se va creando las columnas a mostrar del grid
            Dim cCol As New DataGridTextBoxColumn

            With cCol
                .MappingName = "Lin"
                .HeaderText = "Lin"
                ' Width 0 hides the line number from the user but keeps it as column 0, which
                ' DgCuotas_MouseUp reads through the grid indexer.
                .Width = 0
            End With
            cStyleCliente.GridColumnStyles.Add(cCol)

            cCol = New DataGridTextBoxColumn
            With cCol
                .MappingName = "Cuota"
                .HeaderText = "Cuota"
                .Width = 50
            End With
            cStyleCliente.GridColumnStyles.Add(cCol)

            cCol = New DataGridTextBoxColumn
            With cCol
                .MappingName = "Importe"
                .HeaderText = "Importe"
                .Width = 100
            End With
            cStyleCliente.GridColumnStyles.Add(cCol)

            cCol = New DataGridTextBoxColumn
            With cCol
                .MappingName = "Vencimiento"
                .HeaderText = "Vencimiento"
                .Width = 100
            End With
            cStyleCliente.GridColumnStyles.Add(cCol)
            cStyleCliente.SelectionBackColor = Color.PaleGreen
            ' Hace que los datos en el Grid se visualice solo de lectura
            DgCuotas.ReadOnly = True
            ' Limpia formato de diseño del datagrid si existe
            DgCuotas.TableStyles.Clear()
            'Incluye en el Grid el diseño pre-establecido
            DgCuotas.TableStyles.Add(cStyleCliente)
        End Function
        ''' <summary>
        ''' Clears the entry fields and puts the cursor on the installment number so a new
        ''' installment can be typed.
        ''' </summary>
        Private Function agregarcuotas()
            Limpiardetallepago()
            TxtMoneda16.Focus()
        End Function
        ''' <summary>
        ''' Loads installment Linea_2 into the entry fields. Linea_2 is one-based, so row Linea_2 -
        ''' 1 is read. EstadoDetalle2 is set to 2 once a stored row has been loaded.
        ''' </summary>
        Private Function cargardetalle2()
            TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
            TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
            TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
            TxtMoneda16.Focus()
            EstadoDetalle2 = 2
        End Function
        ''' <summary>
        ''' Checks the entry fields, then lets MakeDataSetCobranza take the staged installment. It
        ''' then restyles and rebinds the grid and rechecks the totals. It returns True on success;
        ''' the early exits return Nothing because the function has no declared type.
        ''' </summary>
        Private Function agregarNuevaCuota()
            ' The amount is checked before the due date, and focus goes to the missing field.
            If TxtMoneda13.Text.Length = 0 Then
                Mensaje("Debe cargar importe de Cuota")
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
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            MakeTotalesCobranza()
            Return True
        End Function
        ''' <summary>
        ''' Regenerates the whole schedule from four inputs: the total in TxtMoneda12, the count in
        ''' NumericUpDown1, the first due date in TextBox22 and the day interval in TextBox26. Any
        ''' earlier schedule is dropped because myDataSet2 is rebuilt before anything else.
        ''' </summary>
        Private Function GeneraCuotas()
            myDataSet2 = New DataSet
            MakeTableFpago()
            Limpiardetallepago()
            Dim cant = CInt(NumericUpDown1.Value)
            Dim prvence = CDate(TextBox22.Text)
            Linea_2 = 0
            EstadoDetalle2 = 0
            frecuencia = CDec(TextBox26.Text)
            Dim importecuota As Decimal
            Dim MontoCuota As Decimal
            Dim CanCuota As Decimal
            Dim NumCuota As Integer
            Dim imptot As Decimal
            ' A count of 0 means a single payment: one installment numbered 0 carries the whole
            ' amount, and cuentacuota is set to 1.
            If cant = 0 Then
                importecuota = CDec(TxtMoneda12.Text)
            Else
                CanCuota = CDec(TxtMoneda12.Text)
                ' Each installment is rounded to canDecimales places using Math.Round's default
                ' round-half-to-even rule. For example, with two decimals, 200 over 3 gives 66.67
                ' per installment and 200.01 in all.
                importecuota = Math.Round(CanCuota / cant, canDecimales)
            End If
            If cant = 0 Then
                ' Each pass writes one installment's number, amount and due date into the entry
                ' fields, runs MakeDataSetCobranza and then clears the fields. The due dates run
                ' D, D+frecuencia, D+2·frecuencia and so on.
                For NumCuota = 0 To cant
                    TxtMoneda16.Text = NumCuota
                    TxtMoneda13.Text = importecuota
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TextBox25.Text = prvence
                    prvence = prvence.AddDays(CDbl(frecuencia))
                    imptot += importecuota
                    MakeDataSetCobranza()
                    Limpiardetallepago()
                Next
                cuentacuota = 1
            Else
                For NumCuota = 1 To cant
                    TxtMoneda16.Text = NumCuota
                    TxtMoneda13.Text = importecuota
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TextBox25.Text = prvence
                    prvence = prvence.AddDays(CDbl(frecuencia))
                    imptot += importecuota
                    MakeDataSetCobranza()
                    Limpiardetallepago()
                Next
                cuentacuota = cant
            End If
            ' When rounding leaves the sum different from the invoice total, one row absorbs the
            ' difference and the sum is recounted from the table. Continuing the example, 200.01
            ' exceeds 200, so the third installment becomes 66.67 - 0.01 = 66.66 and the recount
            ' gives 200.00.
            If imptot > 0 Then
                Dim imp As Decimal = CDec(TxtMoneda12.Text)
                If imptot <> imp Then
                    If imptot > imp Then
                        MontoCuota = detCobranza.Rows(cant - 1).Item("Importe")
                        TxtMoneda13.Text = MontoCuota - (imptot - imp)
                        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                        detCobranza.Rows(cant - 1).Item("Importe") = TxtMoneda13.Text
                    Else
                        MontoCuota = detCobranza.Rows(cant - 1).Item("Importe")
                        TxtMoneda13.Text = MontoCuota + (imp - imptot)
                        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                        detCobranza.Rows(0).Item("Importe") = TxtMoneda13.Text
                    End If
                    imptot = 0
                    For NumCuota = 1 To cant
                        MontoCuota = detCobranza.Rows(NumCuota - 1).Item("Importe")
                        imptot = imptot + MontoCuota
                    Next
                End If
            End If
            ' Restyles the grid before binding so the new table picks up the column layout.
            ' TxtMoneda14 then shows the reconciled sum.
            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            TxtMoneda14.Text = imptot
            TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        End Function
        ''' <summary>
        ''' Enter in the due-date field writes "linea" into textfocus2 and moves focus there. A NUL
        ''' character is swallowed.
        ''' </summary>
        Private Sub TextBox25_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox25.KeyPress
            Dim Key As Short
            Key = Asc(e.KeyChar)
            If Key = 13 Then
                textfocus2.Text = "linea"
                textfocus2.Focus()
            End If
            If Key = 0 Then e.Handled = True
        End Sub
        ''' <summary>
        ''' Enter in the first due-date field moves focus to btAceptar.
        ''' </summary>
        Private Sub TextBox22_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox22.KeyPress
            Dim Key As Short
            Key = Asc(e.KeyChar)
            If Key = 13 Then btAceptar.Focus()
            If Key = 0 Then e.Handled = True
        End Sub

        ''' <summary>
        ''' Only digits, Enter and Backspace reach the spinner. Any other key is turned into 0 and
        ''' marked handled, so it is dropped. Enter also moves focus to the interval field
        ''' TextBox26.
        ''' </summary>
        Private Sub NumericUpDown1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown1.KeyPress
            Dim Key As Short
            Key = Asc(e.KeyChar)
            Dim Numeros = "0123456789" + vbCr + Chr(8)  'Chr(8) y Chr(13) son los códigos ascii del backspace y el enter (retorno de carro)
            If InStr(Numeros, Chr(Key)) = 0 Then Key = 0 Else If Key = 13 Then TextBox26.Focus()
            If Key = 0 Then e.Handled = True
        End Sub

        ''' <summary>
        ''' Reads the hidden Lin value of the clicked row into Linea_2, highlights the row and loads
        ''' it for editing. Any exception raised in these steps is caught and discarded without a
        ''' message.
        ''' </summary>
        Private Sub DgCuotas_MouseUp(sender As Object, e As MouseEventArgs) Handles DgCuotas.MouseUp
            Try
                Dim dg As DataGrid = DirectCast(sender, DataGrid)
                Dim test As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
                Linea_2 = CInt(DgCuotas(test.Row, 0))
                Me.DgCuotas.Select(test.Row)
                CargarLinea2()
            Catch ex As Exception
            Finally
            End Try
        End Sub
        ''' <summary>
        ''' Does the same load as cargardetalle2 but puts focus on the amount field instead of the
        ''' number field.
        ''' </summary>
        Private Sub CargarLinea2()
            TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
            TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
            TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
            TxtMoneda13.Focus()
            EstadoDetalle2 = 2
        End Sub
        ''' <summary>
        ''' Enter moves focus from the number to the amount, and from the amount to the due date, so
        ''' an installment can be typed without the mouse.
        ''' </summary>
        Private Sub txtmoneda16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda16.KeyPress
            Dim Key As Short
            Key = Asc(e.KeyChar)
            If Key = 13 Then
                TxtMoneda13.Focus()
            End If
            If Key = 0 Then e.Handled = True
        End Sub
        Private Sub txtmoneda13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda13.KeyPress
            Dim Key As Short
            Key = Asc(e.KeyChar)
            If Key = 13 Then
                TextBox25.Focus()
            End If
            If Key = 0 Then e.Handled = True
        End Sub
#End Region
        ''' <summary>
        ''' OK moves on to TextBox4 and leaves the schedule as it is.
        ''' </summary>
        Private Sub btAceptar_Click(sender As Object, e As EventArgs) Handles btAceptar.Click
            TextBox4.Focus()
        End Sub
        ''' <summary>
        ''' Cancel records CargarFormaPago = 3, hides the installment panel and re-enables the data
        ''' panels. When the save button reads "&amp;Grabar" (the ampersand marks its Alt mnemonic),
        ''' the schedule is replaced with an empty detCobranza table and rebound.
        ''' </summary>
        Private Sub btCancelar_Click(sender As Object, e As EventArgs) Handles btCancelar.Click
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
        Private Sub RadioButton2_Click(sender As Object, e As EventArgs) Handles RadioButton2.Click
            cuotas()
        End Sub
        ''' <summary>
        ''' Runs when installment payment is chosen. With ControlLimite = 1, it converts the invoice
        ''' total at the rate in TxtMoneda1 and adds the existing balance. For example, a balance of
        ''' 1000, a total of 200 and a rate of 5 give 2000; against a limit of 1500 this only shows
        ''' a warning and blocks nothing.
        ''' </summary>
        Private Sub cuotas()
            If RadioButton2.Checked = True Then
                If ControlLimite = 1 Then
                    Dim totalcliente As Decimal
                    totalcliente = 0
                    Dim tot As Decimal
                    Dim coti As Decimal
                    coti = CDec(TxtMoneda1.Text)
                    tot = CDec(TxtMoneda12.Text)
                    totalcliente = totalsaldo + (tot * coti)
                    If totalcliente > LimiteCredito Then
                        Mensaje("Este cliente supera su límite de crédito definido")
                    End If
                End If
                ' PrimerVencimiento runs before cuentacuota is read. cuentacuota = 1 stands for a
                ' single payment generated with count 0, so the spinner is set back to 0. Any
                ' other positive count is shown as is, and focus goes to OK.
                PrimerVencimiento()
                If cuentacuota > 0 Then
                    MakeTotalesCobranza()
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
                ' With no schedule yet and the spinner at 0, this defaults to one installment
                ' every 30 days.
                If NumericUpDown1.Value = 0 And cuentacuota = 0 Then
                    NumericUpDown1.Value = 1
                    TextBox26.Text = 30
                End If
            End If
        End Sub
        ''' <summary>
        ''' F4 calls correoCliente's link handler directly, passing Nothing for both the sender and
        ''' the event arguments.
        ''' </summary>
        Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCliente.KeyDown
            Select Case e.KeyCode
                Case Keys.Up : TxtMoneda2.Focus()
                Case Keys.Down : TextBox7.Focus()
            End Select
            If e.KeyCode = Keys.F4 Then
                correoCliente.LinkLabel1_LinkClicked(Nothing, Nothing)
            End If
        End Sub
        Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
            Select Case e.KeyCode
                Case Keys.Up : txtSucursalCob.Focus()
                Case Keys.Down : txtTimbrado.Focus()
            End Select
        End Sub
        Private Sub TextBox45_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTimbrado.KeyDown
            Select Case e.KeyCode
                Case Keys.Up : TextBox4.Focus()
                Case Keys.Down : TextBox5.Focus()
            End Select
        End Sub
        Private Sub txtTipoComprobante0_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoComprobante0.KeyDown
            Select Case e.KeyCode
                Case Keys.Up : Fecha1.Focus()
                Case Keys.Down : TxtMoneda17.Focus()
            End Select
        End Sub
        Private Sub TextBox44_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSucursalCob.KeyDown
            Select Case e.KeyCode
                Case Keys.Up : TextBox7.Focus()
                Case Keys.Down : TextBox4.Focus()
            End Select
        End Sub
        ''' <summary>
        ''' A valid date is rewritten through CDate, so its text takes the current culture's date
        ''' format. Whatever text remains is copied into TextBox28, even after an error message.
        ''' </summary>
        Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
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
        ''' Shows Fecha1's own message first, then checks FechaCadena. TextBox28 gets FechaCadena
        ''' and Fecha2 copies Fecha1's text, whether or not the date was valid.
        ''' </summary>
        Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
            Mensaje(Fecha1.Mensaje)
            If Not IsDate(Fecha1.FechaCadena) Then
                Mensaje("La fecha introducida no es válida")
                Fecha1.Focus()
            End If
            TextBox28.Text = Fecha1.FechaCadena
            Fecha2.Text = Fecha1.Text
        End Sub
        Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
            Select Case e.KeyCode
                Case Keys.Up : TextBox5.Focus()
                Case Keys.Down : TxtMoneda1.Focus()
            End Select
        End Sub
        Private Sub txtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
            Select Case e.KeyCode
                Case Keys.Up : TextBox6.Focus()
                Case Keys.Down : TxtMoneda2.Focus()
            End Select
        End Sub
        Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
            Select Case e.KeyCode
                Case Keys.Up : TxtMoneda1.Focus()
                Case Keys.Down : txtCliente.Focus()
            End Select
        End Sub
        ''' <summary>
        ''' Each rate option keeps its rate in Tag, and choosing it copies that rate into TxtMoneda1
        ''' or TxtMoneda2. This happens only while cmdGrabar is enabled; with the save button
        ''' disabled, the shown rate is left unchanged.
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
    ''' The first due date must be present, must be a valid date and must not be earlier than the
    ''' document date in TextBox5. Each failure shows a message and returns focus to the field. The
    ''' count check only catches negative values.
    ''' </summary>
    Private Sub TextBox22_Validated(sender As Object, e As EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If IsDate(TextBox22.Text) Then
            If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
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
    ' Calcula los totales en la cobranza a plazo y los inserta en la pantalla
    Private Sub MakeTotalesCobranza()
        Dim i As Integer
        Dim Total As Decimal
        Dim NumCuota As Integer
        ' Sums Importe over every row; an empty table sums to 0. The total is written to
        ' TxtMoneda14, formatted and read back, so the comparison with the invoice total in
        ' TxtMoneda12 uses the formatted value. A mismatch shows a warning and returns focus to
        ' the installment count.
        NumCuota = detCobranza.Rows.Count()
        For i = 1 To NumCuota
            Dim Monto As Decimal
            Monto = detCobranza.Rows(i - 1).Item("Importe")
            Total += Monto
        Next
        TxtMoneda14.Text = Total
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        Dim canCobranza As Decimal = CDec(TxtMoneda14.Text)
        Dim imptot As Decimal = CDec(TxtMoneda12.Text)
        If canCobranza <> imptot Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Computes the same sum as MakeTotalesCobranza but formats it with TextoText and does not
    ''' compare it with the invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim i As Integer
        Dim Total As Decimal
        Dim cant As Integer
        cant = detCobranza.Rows.Count()
        For i = 1 To cant
            Total += detCobranza.Rows(i - 1).Item("Importe")
        Next
        TxtMoneda14.Text = Total
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub
    Private Sub TxtMoneda13_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda13.TextChanged

    End Sub
    ' Dehabilita los paneles de datos
    Private Sub DehabilitarPaneles()
        ' Must list the same containers as HabilitarPaneles; otherwise a panel disabled here would
        ' not be re-enabled by HabilitarPaneles.
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox8.Enabled = False
        GroupBox9.Enabled = False
        Panel2.Enabled = False
        Panel3.Enabled = False
    End Sub
    ' Habilita los paneles de datos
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
    ''' Enter moves focus to TextBox21, swallows the key and sends a Tab, which moves focus on again
    ''' from there. An asterisk opens the salesperson search when the field is editable. The search
    ''' returns its result through the shared Campo_*_tablas variables, and a key of 0 means nothing
    ''' was picked, so the field is left untouched.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        If Key = 13 Then
            TextBox21.Focus()
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
        If Key = 42 And TextBox7.ReadOnly = False Then
            Call Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then 'Si retornó algo de la tabla buscada
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtTipoComprobante.Focus()
            Case Keys.Down : txtSucursalCob.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Runs only while saving is possible; an empty field skips the check. The code is uppercased
    ''' and looked up for the current company, and Tag holds the key found, with 0 meaning no such
    ''' code. On a match, Label29 gets the name and comision gets the PORCENCOMI percentage.
    ''' </summary>
    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox7.Text.Length > 0 Then
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""
                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                If TextBox7.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                End If
            End If
        End If
    End Sub
End Class
End Namespace
