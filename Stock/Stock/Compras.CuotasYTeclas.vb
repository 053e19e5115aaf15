' Handles two parts of the purchase form: item line amounts and an installment (cuota) payment
' schedule kept in the detPaganza DataTable inside myDataSet2 and shown in DgCuotas. GeneraCuotas
' splits the invoice total in TxtMoneda12 into equal installments 30 days apart, starting from the
' first due date in TextBox22, and fixes any rounding remainder in one row. Manual entries or
' edits go through TxtMoneda16, TxtMoneda13 and TextBox25. Enter in TextBox25 routes through the
' hidden textfocus2 box to agregarNuevaCuota, which appends a row, or overwrites one when
' EstadoDetalle2 is 2 after a grid click. btAceptar accepts the schedule only when the row sum in
' TxtMoneda14 equals the total. The remaining handlers move focus with Enter and the arrow keys
' and validate dates and codes.
Imports System.Data.SqlClient
Imports System.Data

Imports Funcion.BaseDato

Imports MetroFormCustomControls

Namespace stock
    Partial Public Class Compras
        Inherits Form

        ''' <summary>
        ''' Blank quantity or price boxes are set to 0 first, because converting an empty string to
        ''' Decimal would throw. The product then goes to TxtMoneda5 or TxtMoneda6: for example, 3 ×
        ''' 12.50 puts 37.50 in TxtMoneda5 when TxtMoneda17 is 0.
        ''' </summary>
        Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated
            'Calcular totales
            If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
            If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
            Dim CantidadItem As Decimal = TxtMoneda3.Text
            Dim PrecioSinIvaItem As Decimal = TxtMoneda4.Text


            ' TxtMoneda17 picks which of the two amount boxes gets the product, and the other is
            ' reset to 0 so only one carries a value.
            If TxtMoneda17.Text = 0 Then
                TxtMoneda5.TextoSQL(CantidadItem * PrecioSinIvaItem)
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(CantidadItem * PrecioSinIvaItem)
            End If

        End Sub

        Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
            Dim intkeyascii As Short = Asc(e.KeyChar)
            If intkeyascii = 13 Then TxtMoneda11.Focus()
            If intkeyascii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
            MakeTotales()
        End Sub

        ''' <summary>
        ''' Resets the whole payment panel: the installment count, the first due date, the sum box
        ''' and the three detail boxes. limpiardetallepago below clears only the three boxes of a
        ''' single cuota row.
        ''' </summary>
        Private Sub limpiaFormaPago()

            ' A count of 0 means a single payment, which GeneraCuotas handles without dividing.
            NumericUpDown1.Value = 0
            TxtMoneda13.Text = ""
            TxtMoneda14.Text = ""
            TxtMoneda16.Text = ""
            TextBox22.Text = ""
            TextBox25.Text = ""
        End Sub

        Private Sub limpiardetallepago()
            TxtMoneda16.Text = ""
            TxtMoneda13.Text = ""
            TextBox25.Text = ""
        End Sub

        ''' <summary>
        ''' textfocus2 works as a hidden step marker. TextBox25 writes "linea" into it and focuses
        ''' it, which triggers this handler. On success the marker becomes "agregarcuotas()", so the
        ''' second If runs within the same call and clears the boxes for the next cuota. On failure
        ''' the marker is emptied and nothing further happens.
        ''' </summary>
        Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus
            If textfocus2.Text = "linea" Then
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
        ''' Replaces detPaganza with a new four-column table. Importe and Vencimiento are strings,
        ''' so sums convert each amount back to Decimal. The table must exist before
        ''' MakeDataSetPaganza runs, because that method writes into it.
        ''' </summary>
        Private Function MakeTableFpago()
            detPaganza = New DataTable("detPaganza") 'creamos la tabla

            Dim Lin As New DataColumn("Lin", GetType(Int64))
            Dim Cuota As New DataColumn("Cuota", GetType(Int64))
            Dim Importe As New DataColumn("Importe", GetType(String))
            Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))

            detPaganza.Columns.Add(Lin)
            detPaganza.Columns.Add(Cuota)
            detPaganza.Columns.Add(Importe)
            detPaganza.Columns.Add(Vencimiento)

        End Function
        Private Function MakeDataSetPaganza()

            ' The table is attached only once. GeneraCuotas creates a new myDataSet2 first, so
            ' each new schedule attaches the table it just built.
            If myDataSet2.Tables.Contains("detPaganza") = False Then myDataSet2.Tables.Add(detPaganza) 'Añadimos la tabla al DataSet

            ' EstadoDetalle2 = 2 is set by CargarLinea2 or cargardetalle2. Linea_2 holds the
            ' 1-based Lin value, so the row index is Linea_2 - 1. Both are reset so that the next
            ' entry appends.
            If EstadoDetalle2 = 2 Then ' si estoy en modificación

                detPaganza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
                detPaganza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
                detPaganza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text

                Linea_2 = 0
                EstadoDetalle2 = 0

            Else 'estoy cargando
                Dim longitud As Integer = detPaganza.Rows.Count 'capturamos la longitud de la tabla
                longitud = longitud + 1
                Dim row As DataRow 'declaramos la variable de tipo DataRow
                row = detPaganza.NewRow 'Incluimos una nueva fila a nuestro DataRow
                row.Item("Lin") = longitud 'llenamos la primera columna'
                detPaganza.Rows.Add(row) 'y por último lo añadimos a la tabla

                ' If no cuota number was typed, the line number is used as the cuota number.
                detPaganza.Rows(longitud - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", longitud, TxtMoneda16.Text)
                detPaganza.Rows(longitud - 1).Item("Importe") = TxtMoneda13.Text
                detPaganza.Rows(longitud - 1).Item("Vencimiento") = TextBox25.Text

            End If

        End Function

        ''' <summary>
        ''' Builds the grid layout. Lin has width 0, so it is hidden but remains column 0, which
        ''' DgCuotas_MouseUp reads to find the line. MappingName must equal the table name for the
        ''' style to apply.
        ''' </summary>
        Private Function MakeDataStylePaganza()
            'Creamos la estructura
            Dim table As DataGridTableStyle = New DataGridTableStyle()
            table.MappingName = "detPaganza" 'Nombre de nuestro DataTable


            'Cargamos la estructura
            table.AlternatingBackColor = Color.LightGray 'Color de fondo

            ' Definimos la 1ra columna

            Dim Lin As DataGridTextBoxColumn = New DataGridTextBoxColumn()
            Lin.MappingName = "Lin" 'Nombre de la Columna en la tabla
            Lin.HeaderText = "" 'Titulo de a Columna
            Lin.Width = 0  'Ancho de la Columna
            table.GridColumnStyles.Add(Lin) 'Agregamos la Lin


            Dim Cuota As DataGridTextBoxColumn = New DataGridTextBoxColumn()
            Cuota.MappingName = "Cuota" 'Nombre de la Columna en la tabla
            Cuota.HeaderText = "Cuota" 'Titulo de a Columna
            Cuota.Width = 50  'Ancho de la Columna
            table.GridColumnStyles.Add(Cuota) 'Agregamos la Cuota


            Dim Importe As DataGridTextBoxColumn = New DataGridTextBoxColumn()
            Importe.MappingName = "Importe" 'Nombre de la Columna en la tabla
            Importe.HeaderText = "Importe" 'Titulo de a Columna
            Importe.Width = 100  'Ancho de la Columna
            table.GridColumnStyles.Add(Importe) 'Agregamos el Importe


            Dim Vencimiento As DataGridTextBoxColumn = New DataGridTextBoxColumn()
            Vencimiento.MappingName = "Vencimiento" 'Nombre de la Columna en la tabla
            Vencimiento.HeaderText = "Vencimiento" 'Titulo de a Columna
            Vencimiento.Width = 100  'Ancho de la Columna
            table.GridColumnStyles.Add(Vencimiento) 'Agregamos el Vencimiento


            ' Definimos el color fuente de seleccion

            table.SelectionBackColor = Color.PaleGreen


            ' The grid is read-only, so edits go through the text boxes. Existing styles are
            ' cleared first because the collection rejects a second style with the same
            ' MappingName, and this method is called on every add and every generation.
            DgCuotas.ReadOnly = True
            DgCuotas.TableStyles.Clear() 'Limpiamos las columnas preexistentes
            DgCuotas.TableStyles.Add(table) 'Agregamos el grupo columna al datagrid
        End Function


        Private Function agregarcuotas()
            limpiardetallepago()
            TxtMoneda16.Focus()
        End Function

        ''' <summary>
        ''' Loads a row into the edit boxes and switches to modify mode, as CargarLinea2 does, but
        ''' leaves focus on the cuota number box instead of the amount box.
        ''' </summary>
        Private Function cargardetalle2()

            TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
            TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
            TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")

            TxtMoneda16.Focus()
            EstadoDetalle2 = 2
        End Function


        ''' <summary>
        ''' Needs both an amount and a due date. If either is missing, it shows a message and exits
        ''' with Nothing, which the GotFocus handler reads as False. Otherwise it stores the row,
        ''' reapplies the grid style, rebinds the grid and recomputes the sum.
        ''' </summary>
        Private Function agregarNuevaCuota()
            If TxtMoneda13.Text.Length = 0 Then
                Mensaje("Debe cargar importe de Cuota")
                TxtMoneda16.Focus()
                Exit Function
            End If

            If TextBox25.Text.Length = 0 Then
                Mensaje("Ingrese Fecha de Vencimiento")
                TextBox25.Focus()
                Exit Function
            End If

            'Generacion de cuotas

            MakeDataSetPaganza()
            MakeDataStylePaganza()
            DgCuotas.DataSource = myDataSet2.tables("detPaganza")


            MakeTotalesPaganzas()
            Return True
        End Function


        ''' <summary>
        ''' Rebuilds the schedule from scratch. For example, with a total of 100, 3 cuotas and
        ''' candecimales = 2, each cuota is 33.33 and the sum 99.99 is short by 0.01, so the first
        ''' row becomes 33.34. With a total of 200, each cuota is 66.67 and the sum 200.01 is over,
        ''' so the last row becomes 66.66.
        ''' </summary>
        Private Function GeneraCuotas()

            ' A new DataSet and table discard any earlier schedule, including manual edits.
            ' Linea_2 and EstadoDetalle2 are reset so that every generated row is appended.
            myDataSet2 = New DataSet
            MakeTableFpago()
            limpiardetallepago()
            Linea_2 = 0
            EstadoDetalle2 = 0

            Dim i As Integer ' Se usa para realizar un ciclo con la cantidad de coutas

            Dim totalcuotas As Integer
            Dim vencimiento As Date
            totalcuotas = Convert.ToInt32(NumericUpDown1.Value)
            ' The text converts implicitly to Date. TextBox22_Validated calls this method only
            ' after IsDate has passed.
            vencimiento = TextBox22.Text
            Dim AcuImp As Decimal ' Importe Acumulado
            Dim unacuota As Decimal
            Dim Intimporte As Decimal
            Dim Aux As Decimal
            ' A count of 0 takes the whole total as one amount, so there is no division by zero.
            If totalcuotas = 0 Then
                unacuota = TxtMoneda12.Text
            Else
                Intimporte = TxtMoneda12.Text
                Aux = Intimporte / totalcuotas
                unacuota = Math.Round(Aux, candecimales)
            End If

            If totalcuotas = 0 Then

                ' The loop runs from 0 To 0 exactly once, giving a single row with cuota number 0.
                ' cuentacuota = 1 lets RadioButton2_Click restore the count to 0.
                For i = 0 To totalcuotas
                    TxtMoneda16.Text = i
                    TxtMoneda13.Text = unacuota
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TextBox25.Text = vencimiento
                    vencimiento = vencimiento.AddDays(30)
                    AcuImp = AcuImp + unacuota
                    MakeDataSetPaganza()
                    limpiardetallepago()
                Next

                cuentacuota = 1
            Else ' totalcuotas no es = a 0

                ' Each pass fills the edit boxes first, because MakeDataSetPaganza builds the row
                ' from those controls. Due dates advance 30 days per cuota: d, d+30, d+60 and so
                ' on.
                For i = 1 To totalcuotas

                    TxtMoneda16.Text = i
                    TxtMoneda13.Text = unacuota
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TextBox25.Text = vencimiento
                    vencimiento = vencimiento.AddDays(30)
                    AcuImp = AcuImp + unacuota
                    MakeDataSetPaganza()
                    limpiardetallepago()
                Next

                cuentacuota = totalcuotas
            End If

            ' In the single-payment case the amount equals the total exactly, so no adjustment
            ' runs and the totalcuotas - 1 index is never reached.
            If AcuImp > 0 Then
                Dim totcom As Decimal
                totcom = TxtMoneda12.Text
                If AcuImp <> totcom Then    'No totaliza correctamente. Ajustar en una cuota

                    If AcuImp > totcom Then

                        ' The excess is taken off the last installment, so the earlier ones keep
                        ' the rounded amount.
                        Aux = detPaganza.Rows(totalcuotas - 1).Item("Importe")
                        TxtMoneda13.Text = Aux - (AcuImp - totcom)
                        TxtMoneda13.TextoText(TxtMoneda13.Text)

                        detPaganza.Rows(totalcuotas - 1).Item("Importe") = TxtMoneda13.Text

                    Else

                        Aux = detPaganza.Rows(0).Item("Importe")
                        TxtMoneda13.Text = Aux + (totcom - AcuImp)
                        TxtMoneda13.TextoText(TxtMoneda13.Text)

                        detPaganza.Rows(0).Item("Importe") = TxtMoneda13.Text

                    End If

                    ' The rows are re-summed after the adjustment, so TxtMoneda14 shows the stored
                    ' amounts, which now match the total.
                    AcuImp = 0
                    Dim totreg As Integer = totalcuotas
                    For i = 1 To totreg
                        Aux = detPaganza.Rows(i - 1).Item("Importe")
                        AcuImp = AcuImp + Aux
                    Next
                End If


            End If

            MakeDataStylePaganza()
            DgCuotas.DataSource = myDataSet2.tables("detPaganza")

            ' TxtMoneda14 holds the schedule sum that btAceptar compares with TxtMoneda12.
            TxtMoneda14.Text = AcuImp
            TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        End Function

        ''' <summary>
        ''' Enter in the due date box sets the "linea" marker and moves focus to textfocus2, which
        ''' stores or updates the row.
        ''' </summary>
        Private Sub TextBox25_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox25.KeyPress
            Dim intkeyascii As Short = Asc(e.KeyChar)
            If intkeyascii = 13 Then
                textfocus2.Text = "linea"
                textfocus2.Focus()
                ''necesario tener campos vacios para lograr un diferencia en el caso q se toquen o recarguen de nuevo los mismos datos. 
            End If

            If intkeyascii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub TextBox22_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox22.KeyPress
            Dim intkeyascii As Short = Asc(e.KeyChar)

            ' Enter jumps to Aceptar. Leaving TextBox22 fires its Validated event, which
            ' regenerates the schedule.
            If intkeyascii = 13 Then btAceptar.Focus()

            If intkeyascii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Only digits, Enter and Backspace get through. Any other key resets intkeyascii to 0 and
        ''' is marked handled, so typing "a" is suppressed. Enter moves to the first due date.
        ''' </summary>
        Private Sub NumericUpDown1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown1.KeyPress

            Dim intkeyascii As Short = Asc(e.KeyChar)
            Dim sinput As Object

            sinput = "0123456789" & Chr(13) & Chr(8)
            If InStr(sinput, Chr(intkeyascii)) = 0 Then
                intkeyascii = 0
            Else
                If intkeyascii = 13 Then TextBox22.Focus()
            End If
            If intkeyascii = 0 Then
                e.Handled = True
            End If

        End Sub

        ''' <summary>
        ''' HitTest maps the mouse position to a grid row, and column 0 is the hidden Lin, which
        ''' gives the 1-based line for CargarLinea2. Any exception raised while reading the clicked
        ''' row is swallowed by the empty Catch, and the edit boxes stay unchanged.
        ''' </summary>
        Private Sub DgCuotas_MouseUp(sender As Object, e As MouseEventArgs) Handles DgCuotas.MouseUp

            Try

                Dim grilla As DataGrid = CType(sender, DataGrid)
                Dim hti As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)


                Linea_2 = CInt(DgCuotas.Item(hti.Row, 0))
                DgCuotas.Select(hti.Row)


                CargarLinea2()


            Catch ex As Exception
            Finally

            End Try

        End Sub
        ''' <summary>
        ''' Loads the chosen row into the edit boxes and sets modify mode. The next Enter in
        ''' TextBox25 then overwrites this row instead of appending a new one.
        ''' </summary>
        Private Sub CargarLinea2()
            TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
            TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
            TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")

            TxtMoneda13.Focus()
            EstadoDetalle2 = 2

        End Sub

        ''' <summary>
        ''' The Enter chain for one cuota runs from the cuota number to the amount, then to the due
        ''' date, whose Enter stores the row.
        ''' </summary>
        Private Sub txtmoneda16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda16.KeyPress
            Dim intkeyascii As Short = Asc(e.KeyChar)
            If intkeyascii = 13 Then TxtMoneda13.Focus()
            If intkeyascii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub txtmoneda13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda13.KeyPress
            Dim intkeyascii As Short = Asc(e.KeyChar)
            If intkeyascii = 13 Then TextBox25.Focus()
            If intkeyascii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' When rows exist, the schedule sum in TxtMoneda14 must equal the invoice total in
        ''' TxtMoneda12. A mismatch leaves the panel open with CargarFormaPagovar = 2. A match sets
        ''' it to 3, closes the panel, re-enables the form and focuses the save button.
        ''' </summary>
        Private Sub btAceptar_Click(sender As Object, e As EventArgs) Handles btAceptar.Click


            If detPaganza.Rows.Count <> 0 Then


                Dim lin As Integer
                lin = detPaganza.Rows.Count

                Dim sumaimp As Decimal
                Dim impc As Decimal
                sumaimp = TxtMoneda14.Text
                impc = TxtMoneda12.Text
                If sumaimp <> impc Then ' la suma de importes no es igual al importe total de la factura
                    Mensaje("La suma de los importes no coinciden con el total de la factura")
                    CargarFormaPagovar = 2
                    NumericUpDown1.Focus()
                Else
                    CargarFormaPagovar = 3
                End If
                If CargarFormaPagovar = 3 Then
                    Panel1.Visible = False
                    HabilitarPaneles()
                    cmdGrabar.Focus()
                End If
            Else
                Panel1.Visible = False
            End If

        End Sub

        ''' <summary>
        ''' Discards the schedule: the rows are removed but the table object is kept, the grid is
        ''' unbound, the counters are zeroed and the single-payment option is reselected.
        ''' </summary>
        Private Sub btCancelar_Click(sender As Object, e As EventArgs) Handles btCancelar.Click


            CargarFormaPagovar = 3


            Panel1.Visible = False
            HabilitarPaneles()

            limpiaFormaPago()
            limpiardetallepago()

            RadioButton1.Checked = True

            detPaganza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
            cuentacuota = 0
            EstadoDetalle2 = 0

        End Sub

        ''' <summary>
        ''' Opens the installment panel with the rest of the form disabled. The first due date
        ''' defaults to the document date in TextBox5 plus 30 days. If a schedule already exists,
        ''' its sum is rechecked and the count restored. cuentacuota 1 maps back to 0 because that
        ''' is how the single-payment schedule was generated.
        ''' </summary>
        Private Sub RadioButton2_Click(sender As Object, e As EventArgs) Handles RadioButton2.Click


            If RadioButton2.Checked Then
                DeshabilitarPaneles()

                TextBox22.Text = CType(TextBox5.Text, Date).AddDays(30)
                If cuentacuota > 0 Then
                    MakeTotalesPaganzas()

                    If cuentacuota = 1 Then
                        NumericUpDown1.Value = 0
                    Else
                        NumericUpDown1.Value = cuentacuota
                    End If
                    btAceptar.Focus()
                Else
                    NumericUpDown1.Focus()
                    NumericUpDown1.Select(0, 3)
                End If

                Panel1.Visible = True

            End If

        End Sub

        ''' <summary>
        ''' The Up and Down keys walk the header fields in a fixed chain: TextBox8, TextBox2,
        ''' TextBox3, TextBox4, TextBox5, TextBox6, TxtMoneda1, TxtMoneda2, TextBox7 and TextBox9.
        ''' </summary>
        Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    TextBox8.Focus()

                Case Keys.Down
                    TextBox3.Focus()
            End Select

        End Sub

        Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    TextBox2.Focus()

                Case Keys.Down
                    TextBox4.Focus()
            End Select
        End Sub

        Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    TextBox3.Focus()

                Case Keys.Down
                    TextBox5.Focus()
            End Select
        End Sub

        ''' <summary>
        ''' The date is checked only while saving is possible. A valid date is rewritten through
        ''' CDate so it takes the Date text format, and invalid text is left in place with a
        ''' message.
        ''' </summary>
        Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated

            If cmdGrabar.Enabled Then
                If IsDate(TextBox5.Text) Then
                    TextBox5.Text = CDate(TextBox5.Text)
                Else
                    Mensaje("La fecha introducida no es válida")

                End If
            End If
        End Sub

        Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    TextBox5.Focus()

                Case Keys.Down
                    TxtMoneda1.Focus()
            End Select
        End Sub

        Private Sub txtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    TextBox6.Focus()

                Case Keys.Down
                    TxtMoneda2.Focus()
            End Select
        End Sub

        Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    TxtMoneda1.Focus()

                Case Keys.Down
                    TextBox7.Focus()
            End Select
        End Sub

        ''' <summary>
        ''' The rate shown comes from the Tag of the chosen radio button. It is copied only while
        ''' cmdGrabar is enabled, so loading a saved record does not overwrite its rate.
        ''' </summary>
        Private Sub rbCotizacion1Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Compra.CheckedChanged
            If cmdGrabar.Enabled Then
                TxtMoneda1.Text = rbCotizacion1Compra.Tag
                TxtMoneda1.TextoText(TxtMoneda1.Text)
            End If
        End Sub

        Private Sub rbCotizacion1Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Venta.CheckedChanged
            If cmdGrabar.Enabled Then
                TxtMoneda1.Text = rbCotizacion1Venta.Tag
                TxtMoneda1.TextoText(TxtMoneda1.Text)
            End If
        End Sub

        Private Sub rbCotizacion2Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Compra.CheckedChanged
            If cmdGrabar.Enabled Then
                TxtMoneda2.Text = rbCotizacion2Compra.Tag
                TxtMoneda2.TextoText(TxtMoneda2.Text)
            End If
        End Sub

        Private Sub rbCotizacion2Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Venta.CheckedChanged
            If cmdGrabar.Enabled Then
                TxtMoneda2.Text = rbCotizacion2Venta.Tag
                TxtMoneda2.TextoText(TxtMoneda2.Text)
            End If
        End Sub

        ''' <summary>
        ''' The first due date is checked against the document date in TextBox5, then the whole
        ''' schedule is regenerated. The regeneration discards any rows edited by hand.
        ''' </summary>
        Private Sub TextBox22_Validated(sender As Object, e As EventArgs) Handles TextBox22.Validated
            If TextBox22.Text = "" Then
                Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
                TextBox22.Focus()

            End If

            If TextBox5.Text <> "" Then

                If IsDate(TextBox22.Text) Then

                    ' For example, with a document date d, a first due date of d - 1 shows the
                    ' message and exits without regenerating.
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
            End If

        End Sub

        ''' <summary>
        ''' Sums every Importe string as a Decimal into TxtMoneda14 and warns when the result
        ''' differs from TxtMoneda12. For example, three rows of 33.33 against 100 give 99.99, which
        ''' triggers the warning. Adding the row is not blocked.
        ''' </summary>
        Private Sub MakeTotalesPaganzas()


            Dim AcuImportesPaganzas As Decimal

            Dim Individual As Decimal
            Dim totalfilasPaganza As Integer

            Dim Importe As Decimal
            Dim iImporte As Decimal

            totalfilasPaganza = detPaganza.Rows.Count
            For x As Integer = 1 To totalfilasPaganza
                Individual = detPaganza.Rows(x - 1).Item("Importe")
                AcuImportesPaganzas = AcuImportesPaganzas + Individual
            Next

            TxtMoneda14.Text = AcuImportesPaganzas
            TxtMoneda14.TextoSQL(TxtMoneda14.Text)

            Importe = TxtMoneda14.Text
            iImporte = TxtMoneda12.Text
            If Importe <> iImporte Then
                Mensaje("la suma de los importes no coinciden con el total de la factura")
                NumericUpDown1.Focus()

            End If
        End Sub
        ''' <summary>
        ''' DeshabilitarPaneles and HabilitarPaneles toggle the same seven controls.
        ''' RadioButton2_Click disables them, and btAceptar or btCancelar enable them again.
        ''' </summary>
        Private Sub DeshabilitarPaneles()

            GroupBox1.Enabled = False
            GroupBox3.Enabled = False
            GroupBox4.Enabled = False
            Panel2.Enabled = False

            TextBox11.Enabled = False
            TextBox12.Enabled = False
            TextBox23.Enabled = False

        End Sub

        Private Sub HabilitarPaneles()

            GroupBox1.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            Panel2.Enabled = True

            TextBox11.Enabled = True
            TextBox12.Enabled = True
            TextBox23.Enabled = True

        End Sub


        ''' <summary>
        ''' The "*" key (42) runs the lookup and rebinds TextBox7's Text to the NUMCODIGO column of
        ''' the returned dataset's "Table". The key is marked handled, so the "*" is not typed.
        ''' Enter moves to txtFocus.
        ''' </summary>
        Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
            Dim intkeyascii As Short = Asc(e.KeyChar)

            If intkeyascii = 13 Then
                txtFocus.Focus()
            End If

            If intkeyascii = 42 Then
                Dim ds As New DataSet
                buscar_responsable()
                TextBox7.DataBindings.Clear()
                ds.Dispose()
                ds.Clear()
                ds = sentFuncion.DsRecorrerTabla("NUMRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                e.Handled = True
            End If

            If intkeyascii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown

            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    TxtMoneda2.Focus()

                Case Keys.Down
                    TextBox9.Focus()
            End Select
        End Sub


        ''' <summary>
        ''' The code must exist in RESPONSABLE for the current company. If it does, Label29 shows
        ''' its description. If not, both the code and the label are cleared.
        ''' </summary>
        Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
            Dim es As Boolean = True

            es = sentFuncion.Validar_Tabla_cod_string("NUMRESPONSABLE", "RESPONSABLE", " NUMRESPONSABLE", TextBox7.Text, Principal.EmpCodigo)
            If es Then
                Label29.Text = sentFuncion.Descripcion_Tabla("DESRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", TextBox7.Text, Principal.EmpCodigo)

            Else
                TextBox7.Text = ""
                Label29.Text = ""
            End If

        End Sub

        Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    TextBox4.Focus()

                Case Keys.Down
                    TextBox6.Focus()

            End Select
        End Sub

        ''' <summary>
        ''' Up and Down step between the two item amount boxes.
        ''' </summary>
        Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda5.KeyDown

            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    TxtMoneda4.Focus()

                Case Keys.Down
                    TxtMoneda6.Focus()
            End Select
        End Sub

        ''' <summary>
        ''' In the installment panel, Up and Down both move focus between the count and the first
        ''' due date, which are the panel's only two entry fields.
        ''' </summary>
        Private Sub NumericUpDown1_KeyDown(sender As Object, e As KeyEventArgs) Handles NumericUpDown1.KeyDown

            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    TextBox22.Focus()

                Case Keys.Down
                    TextBox22.Focus()
            End Select
        End Sub

        Private Sub TextBox22_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox22.KeyDown
            Select Case e.KeyCode
                'METODO PARA IMPEDIR EL CURSOR
                Case Keys.Up
                    NumericUpDown1.Focus()


                Case Keys.Down
                    NumericUpDown1.Focus()

            End Select
        End Sub

        ''' <summary>
        ''' Choosing the single-payment option while saving is possible drops any schedule rows and
        ''' unbinds the grid. detPaganza must already exist, because this handler clears its rows.
        ''' </summary>
        Private Sub RadioButton1_Click(sender As Object, e As EventArgs) Handles RadioButton1.Click
            If cmdGrabar.Enabled = True Then
                detPaganza.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing

            End If

        End Sub

    End Class
End Namespace
