' Builds and maintains the installment schedule (cuotas) of a sale's payment plan, and wires the
' keyboard and validation behaviour of the sale form's header fields. Clicking RadioButton2 runs
' cuotas, which checks the credit limit, disables the other panels and opens Panel1. Validating
' the first due date in TextBox22 then runs GeneraCuotas, which fills the detCobranza table of
' myDataSet2 and binds it to DgCuotas. Clicking a grid row loads that installment back into
' TxtMoneda16, TxtMoneda13 and TextBox25 through Linea_2, a 1-based row position shared by the
' loading routines. btAceptar closes the panel only when the total in TxtMoneda14 matches the sale
' total in TxtMoneda12 and CargarFormaPago is 3, while btCancelar resets the plan; several radio
' buttons and text boxes mirror each other so stored 0/1 values and the visible choice stay in
' step.
Imports System.Data.SqlClient
Imports Funcion.sentFuncion
Imports Reportes.Impresion
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports FacturacionElectronica
Imports VB = Microsoft.VisualBasic


Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form


#Region "Metodos Cobranza"


    ''' <summary>
    ''' Defines how DgCuotas shows detCobranza: a zero-width Lin column, then Cuota, Importe and
    ''' Vencimiento. MappingName must equal the bound table's name "detCobranza", otherwise the grid
    ''' does not apply this style and shows default columns.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        ' Cuotas
        Dim ts2 As New DataGridTableStyle
        ts2.MappingName = "detCobranza"
        ts2.AlternatingBackColor = Color.LightGray

        Dim CColumnStyle1 As New DataGridTextBoxColumn
        CColumnStyle1.MappingName = "Lin"
        CColumnStyle1.HeaderText = "Lin"
        ' Width 0 keeps Lin off screen but leaves it as column 0, which DgCuotas_MouseUp reads to
        ' get the row number.
        CColumnStyle1.Width = 0
        ts2.GridColumnStyles.Add(CColumnStyle1)

        CColumnStyle1 = New DataGridTextBoxColumn
        CColumnStyle1.MappingName = "Cuota"
        CColumnStyle1.HeaderText = "Cuota"
        CColumnStyle1.Width = 50
        ts2.GridColumnStyles.Add(CColumnStyle1)

        CColumnStyle1 = New DataGridTextBoxColumn
        CColumnStyle1.MappingName = "Importe"
        CColumnStyle1.HeaderText = "Importe"
        CColumnStyle1.Width = 100
        ts2.GridColumnStyles.Add(CColumnStyle1)


        CColumnStyle1 = New DataGridTextBoxColumn
        CColumnStyle1.MappingName = "Vencimiento"
        CColumnStyle1.HeaderText = "Vencimiento"
        CColumnStyle1.Width = 100
        ts2.GridColumnStyles.Add(CColumnStyle1)


        ts2.SelectionBackColor = Color.PaleGreen

        DgCuotas.ReadOnly = True
        ' Clearing first matters because this runs on every generation and cancel; adding a second
        ' style with the same MappingName would make Add throw.
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(ts2)

    End Function


    ''' <summary>
    ''' Clears the entry boxes and puts the cursor on the installment number box so a new
    ''' installment can be typed.
    ''' </summary>
    Private Function agregarcuotas()
        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Loads row Linea_2 - 1 into the three entry boxes, so Linea_2 must be 1-based and no larger
    ''' than detCobranza's row count. It differs from CargarLinea2 only in focusing the number box
    ''' instead of the amount box. EstadoDetalle2 becomes 2 here, while GeneraCuotas and btCancelar
    ''' put it back to 0.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")

        TxtMoneda16.Focus()

        EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' Requires an amount in TxtMoneda13 and a due date in TextBox25 before calling
    ''' MakeDataSetCobranza, then restyles, rebinds DgCuotas and recalculates the total. It returns
    ''' True only on that path; when a check fails, focus goes to the empty box and no value is
    ''' returned explicitly.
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

                ' Style and binding are reapplied after MakeDataSetCobranza so the grid shows the
                ' current detCobranza table.
                MakeDataSetCobranza()
                MakeDataStyleCobranza()
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                MakeTotalesCobranza()
                Return True
            End If


        End If

    End Function

    ''' <summary>
    ''' Rebuilds the whole schedule from NumericUpDown1 (count), TextBox22 (first due date),
    ''' TextBox26 (days between due dates) and TxtMoneda12 (sale total). Each installment is staged
    ''' in TxtMoneda16, TxtMoneda13 and TextBox25 and then handed to MakeDataSetCobranza, so the
    ''' boxes are cleared after every pass. The amounts are then corrected to add up to the sale
    ''' total, and the sum goes to TxtMoneda14.
    ''' </summary>
    Private Function GeneraCuotas()

        ' A new DataSet plus MakeTableFpago discards any earlier schedule, so running generation
        ' again starts from an empty table instead of appending.
        myDataSet2 = New DataSet
        MakeTableFpago()

        Limpiardetallepago()
        Dim cuota As Integer
        Dim cantidad As Integer
        Dim a2 As Date
        Dim acuota As Decimal
        Dim importe As Decimal
        Dim PrimerVto As Date
        Dim dia As Integer
        Dim mes As Integer
        Dim ano As Integer
        Dim totalpago As Decimal
        Dim ImporteCuotas As Decimal

        ' Preconditions: TextBox22 must parse as a date, and TextBox26 and TxtMoneda12 as numbers,
        ' or CType throws.
        cantidad = CType(NumericUpDown1.Value, Integer)

        a2 = CType(TextBox22.Text, Date)


        Linea_2 = 0

        EstadoDetalle2 = 0

        frecuencia = CType(TextBox26.Text, Decimal) 'intervalo entre vencimientos


        ' A count of 0 means a single payment of the full total. Otherwise the total is split
        ' evenly and rounded to canDecimales places; for example, 200 in 3 installments at 2
        ' decimals gives 200 / 3 = 66.666…, rounded to 66.67.
        If cantidad = 0 Then

            importe = CType(TxtMoneda12.Text, Decimal)
        Else
            totalpago = CType(TxtMoneda12.Text, Decimal) 'para que redondee bien

            ' Math.Round with no mode uses banker's rounding, so an exact midpoint goes to the
            ' even digit.
            importe = Math.Round(totalpago / cantidad, canDecimales)

        End If

        If cantidad = 0 Then
            ' With cantidad 0 this loop runs once, for cuota 0, producing one row for the full
            ' amount due on the first due date.
            For cuota = 0 To cantidad

                TxtMoneda16.Text = cuota
                TxtMoneda13.Text = importe
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = a2


                ' Each due date is frecuencia days after the previous one; with an interval of 30
                ' the rows fall on the first date, then 30 and 60 days later, and so on.
                a2 = a2.AddDays(frecuencia)
                ImporteCuotas = ImporteCuotas + importe

                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            ' cuentacuota records how many installments were generated; cuotas turns a value of 1
            ' back into a counter of 0 when the panel is reopened.
            cuentacuota = 1 'para poder grabar cuando es de contado

        Else


            ' Installments are numbered from 1, and every row gets the same rounded amount before
            ' the correction below.
            For cuota = 1 To cantidad


                TxtMoneda16.Text = cuota
                TxtMoneda13.Text = importe
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = a2


                a2 = a2.AddDays(frecuencia)
                ImporteCuotas = ImporteCuotas + importe
                MakeDataSetCobranza()
                Limpiardetallepago()

            Next
            cuentacuota = cantidad

        End If

        ' Rounding can make the rows add up to slightly more or less than the sale total. This
        ' block moves the difference into one row and then re-adds all rows so ImporteCuotas
        ' reflects the corrected table.
        If ImporteCuotas > 0 Then

            Dim ImporteVenta As Decimal
            Dim Diferencia As Decimal

            ImporteVenta = CType(TxtMoneda12.Text, Decimal)

            If ImporteCuotas <> ImporteVenta Then
                If ImporteCuotas > ImporteVenta Then
                    ' Example: 3 × 66.67 = 200.01 against 200 gives a difference of 0.01, so the
                    ' last row becomes 66.67 - 0.01 = 66.66 and the rows then add to 200.00.
                    Diferencia = ImporteCuotas - ImporteVenta

                    importe = CType(detCobranza.Rows(cantidad - 1)("Importe"), Decimal)

                    TxtMoneda13.Text = importe - Diferencia
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(cantidad - 1)("Importe") = TxtMoneda13.Text

                Else
                    Diferencia = ImporteVenta - ImporteCuotas

                    importe = CType(detCobranza.Rows(cantidad - 1)("Importe"), Decimal)

                    TxtMoneda13.Text = importe + Diferencia
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0)("Importe") = TxtMoneda13.Text

                End If

                ' The recount reads detCobranza rows 0 to cantidad - 1, the same rows the
                ' generation loop produced.
                ImporteCuotas = 0
                For cuota = 1 To cantidad

                    importe = CType(detCobranza.Rows(cuota - 1)("Importe"), Decimal)

                    ImporteCuotas = ImporteCuotas + importe

                Next

            End If
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")

        ' TxtMoneda14 receives the row total, which btAceptar later compares with TxtMoneda12.
        TxtMoneda14.Text = ImporteCuotas
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)


    End Function


    ''' <summary>
    ''' Enter moves focus to textfocus2 after setting its text to "linea". Nothing here changes
    ''' KeyAscii, so the final check suppresses only a null character; the same holds for the other
    ''' Enter handlers below.
    ''' </summary>
    Private Sub TextBox25_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Enter on the first due date jumps to btAceptar; moving focus away also raises
    ''' TextBox22_Validated, which generates the installments.
    ''' </summary>
    Private Sub TextBox22_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then
            btAceptar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filters the count box to digits, Enter and Backspace; any other key gets KeyAscii 0 and is
    ''' swallowed by the Handled check at the end. For example, typing "a" or "-" is discarded,
    ''' while Enter moves on to the interval box TextBox26.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        Dim strValid As Object = "0123456789" & Chr(Keys.Enter) & Chr(Keys.Back)

        If InStr(CType(strValid, String), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox26.Focus()

            End If
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Maps a click on DgCuotas to a schedule row: the hit-test row picks the grid line, its column
    ''' 0 (Lin) becomes Linea_2, and CargarLinea2 loads it. Any exception, such as from a click
    ''' outside the rows, ends in the empty Catch and leaves the entry boxes as they were.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp

        Try

            Dim dg As DataGrid
            dg = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = dg.HitTest(e.X, e.Y)

            ' Linea_2 comes from the cell value, not from the hit row index, so Lin must equal the
            ' row's 1-based position for CargarLinea2 to load the clicked row.
            Linea_2 = DgCuotas.Item(myHitTest.Row, 0)

            DgCuotas.Select(myHitTest.Row)
            CargarLinea2()
        Catch
        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Same loading as cargardetalle2, but focus lands on the amount box.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")

        TxtMoneda13.Focus()

        EstadoDetalle2 = 2
    End Sub

    ''' <summary>
    ''' Enter moves through the entry area in order: TxtMoneda16, then TxtMoneda13, then TextBox25,
    ''' then textfocus2.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then


            TxtMoneda13.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then

            TextBox25.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Confirms the plan. An empty schedule, or a total in TxtMoneda14 that differs from
    ''' TxtMoneda12, sets CargarFormaPago to 2. The panel closes and the other panels are re-enabled
    ''' only when CargarFormaPago is 3, so a click succeeds only if it already holds 3. The two
    ''' checks run independently, so an empty schedule can show both messages.
    ''' </summary>
    Private Sub btAceptar_Click(sender As Object, ByVal e As System.EventArgs) Handles btAceptar.Click

        Dim indice As Integer

        indice = detCobranza.Rows.Count

        'antes de confirmar la forma de pago se verifica que el importe total de las cuotas sea equivalente al total de la factura
        'luego si esta todo bien se procede a confirmar la forma de pago

        Dim sumaImportesCuotas As Decimal
        Dim ImporteTotalVenta As Decimal

        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2 'para que no salga del panel de forma de pago y pueda cargar mas fromas (cheques)
            NumericUpDown1.Focus()
        End If

        ' Both totals are parsed to Decimal before comparing, so formatting differences such as
        ' 200.00 against 200 still compare equal.
        sumaImportesCuotas = CType(TxtMoneda14.Text, Decimal)
        ImporteTotalVenta = CType(TxtMoneda12.Text, Decimal)

        If sumaImportesCuotas <> ImporteTotalVenta Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2 'para que no salga del panel de forma de pago y pueda cargar mas fromas (cheques)
            NumericUpDown1.Focus()
        End If

        If CargarFormaPago = 3 Then

            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Closes the panel and re-enables the rest of the form. When cmdGrabar shows "&amp;Grabar",
    ''' the schedule is also replaced by an empty detCobranza table and rebound, so a cancelled new
    ''' sale keeps no installments.
    ''' </summary>
    Private Sub btCancelar_Click(sender As Object, ByVal e As System.EventArgs) Handles btCancelar.Click

        CargarFormaPago = 3 'Cancelado

        Panel1.Visible = False
        HabilitarPaneles()

        If Me.cmdGrabar.Text = "&Grabar" Then

            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            MakeTableFpago()
            DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        End If

        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        cuotas()
    End Sub

    ''' <summary>
    ''' Opens the installment panel when RadioButton2 is checked, after an optional credit-limit
    ''' check. The warning does not block anything: the panels are disabled and Panel1 is shown
    ''' either way.
    ''' </summary>
    Private Sub cuotas()

        If RadioButton2.Checked = True Then


            'Si es a credito hay que verificar su limite de credito
            If ControlLimite = 1 Then
                Dim importeventa As Decimal = 0
                Dim Totaldeuda As Decimal = 0
                Dim cotizacion As Decimal
                Dim TotalGeneral As Decimal
                ' Example: a total of 1000 at rate 2 plus a balance of 500 gives 2500, which
                ' exceeds a limit of 2000 and triggers the warning.
                cotizacion = CType(TxtMoneda1.Text, Decimal)
                TotalGeneral = CType(TxtMoneda12.Text, Decimal)

                importeventa = TotalGeneral * cotizacion
                Totaldeuda = totalsaldo + importeventa
                If Totaldeuda > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                End If
            End If
            'fin de control de limite de credito
            DehabilitarPaneles()
            ' PrimerVencimiento runs before the counter is set. An existing plan (cuentacuota > 0)
            ' is totalled again and its count restored, with 1 shown as 0 to match how
            ' GeneraCuotas records a single payment.
            PrimerVencimiento()
            If cuentacuota > 0 Then
                MakeTotalesCobranza()

                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    NumericUpDown1.Value = CType(cuentacuota, Decimal)
                End If

                btAceptar.Focus()
            Else
                ' With no plan yet, the count box gets focus and its first character is selected
                ' so typing replaces it.
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 1)
            End If

            ' A new plan with the counter left at 0 becomes 1 installment with a 30-day interval.
            If NumericUpDown1.Value = 0 And cuentacuota = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = 30
            End If
            Panel1.Visible = True
        End If
    End Sub


    'Carga de los distintos teclados para el panel de Pago
    Private Sub TextBox2_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        ' Arrow navigation for the header: Down goes TextBox3, TextBox4, TextBox17, TextBox5 and,
        ' from TextBox6, TxtMoneda1, TxtMoneda2, TextBox2, TextBox7, TextBox9. Up walks the same
        ' order back, with TextBox3 going up to txtNumSucursal.
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda2.Focus()

            Case Keys.Down
                TextBox7.Focus()

        End Select
    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                txtNumSucursal.Focus()

            Case Keys.Down
                TextBox4.Focus()

        End Select


        ' F10 in TextBox3 calls CargarPedido, and Handled stops the key from reaching the text
        ' box.
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            CargarPedido()

        End If
    End Sub
    Private Sub TextBox4_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                TextBox17.Focus()

        End Select
    End Sub
    Private Sub TextBox17_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                TextBox5.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Only while cmdGrabar is enabled: valid text is replaced by its converted Date form, which
    ''' normalizes the typed format, and invalid text keeps focus here.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If Me.cmdGrabar.Enabled = True Then
            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CType(TextBox5.Text, Date)
            Else
                Mensaje("La fecha introducida no es válida")
                TextBox5.Focus()
            End If

            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If

        End If
    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox5.Focus()

            Case Keys.Down
                TxtMoneda1.Focus()

        End Select
    End Sub
    Private Sub txtCotizacion1_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox6.Focus()

            Case Keys.Down
                TxtMoneda2.Focus()

        End Select
    End Sub
    Private Sub TxtCotizacion2_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()

            Case Keys.Down
                TextBox2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' The four rate radio buttons copy their Tag into TxtMoneda1 or TxtMoneda2 and pass it through
    ''' TextoText, only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion1Venta_CheckedChanged(sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion2Compra_CheckedChanged(sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub
    Private Sub rbCotizacion2Venta_CheckedChanged(sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Checks the first due date. If it parses and is not before the invoice date in TextBox5, the
    ''' whole schedule is regenerated. An earlier date stops at Exit Sub and leaves the old
    ''' schedule. The comparison also needs TextBox5 to hold a valid date, or CType throws.
    ''' </summary>
    Private Sub TextBox22_Validated(sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If

        If IsDate(TextBox22.Text) Then
            If CType(TextBox22.Text, Date) < CType(TextBox5.Text, Date) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If

            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()

            End If
            ' The count message above does not stop generation: GeneraCuotas runs for any date
            ' that parses and is not earlier than the invoice date.
            GeneraCuotas()

            'Se puede generar de una vez las cuotas a partir de la primer fecha
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Sums the Importe column of every detCobranza row into TxtMoneda14 through TextoSQL, then
    ''' reads it back and compares it with the sale total in TxtMoneda12. Example: rows 66.67, 66.67
    ''' and 66.66 sum to 200.00, equal to 200, so no message; an empty table totals 0.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim importe As Decimal
        Dim totalfecha As Decimal
        Dim i As Integer
        For i = 1 To detCobranza.Rows.Count
            importe = detCobranza.Rows(i - 1)("Importe")
            totalfecha = totalfecha + importe

        Next

        TxtMoneda14.Text = totalfecha
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)


        Dim totalpago As Decimal
        Dim importecuotas As Decimal

        totalpago = CType(TxtMoneda14.Text, Decimal)
        importecuotas = CType(TxtMoneda12.Text, Decimal)

        If totalpago <> importecuotas Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, but it uses TextoText and makes no comparison with the sale
    ''' total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim importe As Decimal
        Dim totalfecha As Decimal
        Dim i As Integer
        For i = 1 To detCobranza.Rows.Count
            totalfecha += detCobranza.Rows(i - 1)("Importe")

        Next

        TxtMoneda14.Text = totalfecha

        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub

    Private Sub TxtMoneda13_TextChanged(sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub
    'Manipulando los paneles
    Private Sub DehabilitarPaneles()
        ' DehabilitarPaneles and HabilitarPaneles toggle the same seven containers, so the rest of
        ' the form is locked while Panel1 is open; both btAceptar and btCancelar call
        ' HabilitarPaneles when they hide Panel1.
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

    'Cabecera
    Private Sub TextBox7_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Enter moves on to TextBox9. An asterisk (code 42) in an editable box opens the vendor
        ' search through MdBuscador; a nonzero key from it goes to Tag, the number to Text and the
        ' description to Label29, and Handled keeps the asterisk out of the box.
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then

            TextBox9.Focus()

        End If

        If KeyAscii = 42 And TextBox7.ReadOnly = False Then


            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR",
                                        "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> 0 Then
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

    Private Sub TextBox7_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' While cmdGrabar is enabled, the upper-cased number is looked up for the company in
    ''' Principal.EmpCodigo. A Tag of 0 means not found and focus stays here; otherwise Label29 gets
    ''' the description and comision gets the vendor's PORCENCOMI value.
    ''' </summary>
    Private Sub TextBox7_Validated(sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated


        If Me.cmdGrabar.Enabled = True Then
            TextBox7.Text = TextBox7.Text.ToUpper
            Label29.Text = ""
            TextBox7.Tag = Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)

            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                Label29.Text = Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                comision = TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub


    Private Sub CheckBox1_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then

            Me.cmdGrabar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other: checked means "1" and Estado 1, unchecked means
    ''' "0" and Estado 0. The pair does not loop, because the echoed event sets a value that is
    ''' already in place.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If
    End Sub
    Private Sub TextBox8_TextChanged(sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

        ' Val returns 0 for empty or non-numeric text, so anything other than 1 unchecks the box.
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda17_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then

            TextBox18.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down
                TextBox18.Focus()

        End Select
    End Sub


    ''' <summary>
    ''' RadioButton3 and RadioButton4 write 1 and 0 into TextBox11, only while cmdGrabar is enabled
    ''' and detVentas has no rows. Once detail lines exist, TextBox11 is left unchanged, and in the
    ''' Grabar modes a message is shown instead.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If Me.cmdGrabar.Enabled = True And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If

            End If
        End If
    End Sub
    Private Sub RadioButton4_CheckedChanged(sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If Me.cmdGrabar.Enabled = True And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' RadioButton1 and RadioButton2 both drive TextBox13. RadioButton1 checked gives 0 and shows
    ''' Button2; unchecked gives 1 and hides it.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
                Button2.Visible = False
            Else
                TextBox13.Text = 0
                Button2.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unchecking RadioButton2 calls LimpiaFormaPago, and checking it focuses TextBox26 and calls
    ''' CargarPrimerVencimiento; this runs alongside RadioButton2_Click, which opens the panel.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                LimpiaFormaPago()

            Else
                TextBox13.Text = "1"
                TextBox26.Focus()
                CargarPrimerVencimiento()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Feeds TextBox11 back into the radio pair: a Val of 1 selects RadioButton3, and any other
    ''' value selects RadioButton4.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' A TextBox13 value of 1 selects RadioButton2, and anything else selects RadioButton1, keeping
    ''' the stored value and the visible choice aligned.
    ''' </summary>
    Private Sub TextBox13_TextChanged(sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Enter anywhere in GroupBox7 moves focus to TxtMoneda14.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then
            TxtMoneda14.Focus()

        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


#End Region


End Class
End Namespace
