' Manages the installment plan of a branch sale on this form. The plan is the DataTable
' detCobranza, held in myDataSet2 and shown in the DgCuotas grid. GeneraCuotas splits the invoice
' total in TxtMoneda12 into equal rounded installments, spaced by a day interval from a first due
' date, and moves any rounding remainder into one row so the sum matches. Single rows are added or
' edited through the entry fields by MakeDataSetCobranza, with EstadoDetalle2 and the 1-based line
' number Linea_2 as shared edit state. The installment sum goes into TxtMoneda14, which
' btAceptar_Click checks against the invoice total before it closes Panel1; the remaining handlers
' cover keyboard navigation, exchange rate choice, date checks and salesperson lookup.
Imports System.Data.SqlClient
Imports Stock.Funcion
Imports Stock.BD
Imports MetroFramework
Imports WinPopup
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
    Partial Public Class VentasSucursal
        Inherits System.Windows.Forms.Form


        ''' <summary>
        ''' Writes the entry fields TxtMoneda16, TxtMoneda13 and TextBox25 into the Cuota, Importe
        ''' and Vencimiento columns of detCobranza, either over the row being edited or as a new
        ''' last row. Callers fill those fields first, and GeneraCuotas calls this once per
        ''' generated installment.
        ''' </summary>
        Private Function MakeDataSetCobranza()
            ' The table is attached only once, so repeated calls against the same DataSet never
            ' try to add it a second time, which DataTableCollection.Add would reject.
            If myDataSet2.Tables.Contains("detCobranza") = False Then
                myDataSet2.Tables.Add(detCobranza)
            End If

            ' EstadoDetalle2 = 2 is set by CargarLinea2 and cargardetalle2 when a grid row is
            ' loaded. Linea_2 is that row's Lin value, so Lin - 1 is its index as long as rows are
            ' only appended.
            If EstadoDetalle2 = 2 Then   'esta editando

                detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
                detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
                detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text


                ' Clearing both values ends edit mode, so the next call appends a row instead of
                ' overwriting this one again.
                Linea_2 = 0
                EstadoDetalle2 = 0

            Else    'i am adding	
                Dim custRow As DataRow
                'add the custRow 
                Dim li = detCobranza.Rows.Count + 1
                ' Lin is one past the current row count, so rows numbered 1..n sit at indexes
                ' 0..n-1. The grid's hidden first column exposes this number to DgCuotas_MouseUp.
                custRow = detCobranza.NewRow()
                custRow("Lin") = li

                detCobranza.Rows.Add(custRow)

                ' A blank Cuota field defaults to the line number, so the third appended row gets
                ' Cuota 3.
                detCobranza.Rows(li - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", li, TxtMoneda16.Text)
                detCobranza.Rows(li - 1).Item("Importe") = TxtMoneda13.Text
                detCobranza.Rows(li - 1).Item("Vencimiento") = TextBox25.Text


            End If

        End Function

        ''' <summary>
        ''' Builds the DataGrid style for detCobranza and replaces any styles already on DgCuotas.
        ''' MappingName must match the table name, or the grid does not apply the style.
        ''' </summary>
        Private Function MakeDataStyleCobranza()
            Dim TablaEstilo As New DataGridTableStyle
            TablaEstilo.MappingName = "detCobranza"
            TablaEstilo.AlternatingBackColor = Color.LightGray


            Dim Lin As New DataGridTextBoxColumn
            Lin.MappingName = "Lin"
            Lin.HeaderText = "Lin"
            ' Width 0 hides Lin but keeps it as column 0, which DgCuotas_MouseUp reads to find the
            ' clicked row's line number.
            Lin.Width = 0
            TablaEstilo.GridColumnStyles.Add(Lin)

            Dim cuota As New DataGridTextBoxColumn
            cuota.MappingName = "Cuota"
            cuota.HeaderText = "Cuota"
            cuota.Width = 50
            TablaEstilo.GridColumnStyles.Add(cuota)

            Dim ImporteCobranza As New DataGridTextBoxColumn
            ImporteCobranza.MappingName = "Importe"
            ImporteCobranza.HeaderText = "Importe"
            ImporteCobranza.Width = 100
            TablaEstilo.GridColumnStyles.Add(ImporteCobranza)

            Dim Vencimiento As New DataGridTextBoxColumn
            Vencimiento.MappingName = "Vencimiento"
            Vencimiento.HeaderText = "Vencimiento"
            Vencimiento.Width = 100
            TablaEstilo.GridColumnStyles.Add(Vencimiento)


            TablaEstilo.SelectionBackColor = Color.PaleGreen

            ' The grid is read-only, so rows change only through the entry fields and
            ' MakeDataSetCobranza.
            DgCuotas.ReadOnly = True
            DgCuotas.TableStyles.Clear()
            DgCuotas.TableStyles.Add(TablaEstilo)

        End Function

        Private Function agregarcuotas()
            Limpiardetallepago()
            TxtMoneda16.Focus()
        End Function
        ''' <summary>
        ''' Loads the row at Linea_2 into the entry fields and switches to edit mode. It works like
        ''' CargarLinea2, but focus goes to the Cuota field instead of the amount.
        ''' </summary>
        Private Function cargardetalle2()
            TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
            TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
            TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
            TxtMoneda16.Focus()
            EstadoDetalle2 = 2
        End Function
        ''' <summary>
        ''' Requires an amount and a due date before storing the entry row, so a half-filled row
        ''' never reaches detCobranza. On success the grid is rebound and the total is recomputed,
        ''' which warns if the total no longer matches the invoice.
        ''' </summary>
        Private Function agregarNuevaCuota()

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

            ' The style is reapplied and the grid rebound after each change, so the table is shown
            ' even when it was attached to the DataSet for the first time.
            MakeDataSetCobranza()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            MakeTotalesCobranza()

        End Function

        ''' <summary>
        ''' Builds the plan on a fresh DataSet. It creates NumericUpDown1 installments, the first
        ''' due on the date in TextBox22 and each later one TextBox26 days after the previous.
        ''' </summary>
        Private Function GeneraCuotas()
            myDataSet2 = New DataSet
            MakeTableFpago()
            Dim i As Integer
            Limpiardetallepago()
            Dim nro = Convert.ToInt32(NumericUpDown1.Value)
            Dim Fecha1vcto = CDate(TextBox22.Text)
            ' Edit state is reset so every MakeDataSetCobranza call in the loops below appends a
            ' row.
            Linea_2 = 0
            EstadoDetalle2 = 0

            ' frecuencia is the gap in days between due dates; it is read as text and converted
            ' when passed to AddDays.
            frecuencia = TextBox26.Text

            ' An empty invoice total is treated as 0, so the Decimal conversions below do not fail
            ' on an empty string.
            If TxtMoneda12.Text = "" Then TxtMoneda12.Text = "0"

            Dim importecuota As Decimal
            Dim importecuotaaplicar As Decimal
            Dim SumaImportes As Decimal
            Dim importetotal As Decimal
            ' A count of 0 means one installment for the full amount. Otherwise each share is
            ' total / count rounded to canDecimales; for example, 100 over 3 with 2 decimals gives
            ' 33.333..., rounded to 33.33.
            If nro = 0 Then
                importecuota = TxtMoneda12.Text
                importecuotaaplicar = importecuota
            Else
                importetotal = TxtMoneda12.Text
                importecuota = importetotal / (nro)
                importecuotaaplicar = Math.Round(importecuota, canDecimales)

            End If

            If nro = 0 Then


                ' 0 To 0 runs once, so a count of 0 produces one row whose Cuota is 0, and
                ' cuentacuota is then recorded as 1.
                For i = 0 To nro

                    TxtMoneda16.Text = i
                    TxtMoneda13.Text = importecuotaaplicar
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TextBox25.Text = Fecha1vcto
                    Fecha1vcto = Fecha1vcto.AddDays(frecuencia)

                    SumaImportes = SumaImportes + importecuotaaplicar

                    MakeDataSetCobranza()
                    Limpiardetallepago()

                Next
                cuentacuota = 1
            Else

                ' One row per installment, numbered from 1. The entry fields carry each value into
                ' MakeDataSetCobranza, and SumaImportes adds up the rounded amounts.
                For i = 1 To nro

                    TxtMoneda16.Text = i
                    TxtMoneda13.Text = importecuotaaplicar
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TextBox25.Text = Fecha1vcto
                    Fecha1vcto = Fecha1vcto.AddDays(frecuencia)

                    SumaImportes = SumaImportes + importecuotaaplicar

                    MakeDataSetCobranza()
                    Limpiardetallepago()

                Next
                ' cuentacuota keeps the count so that cuotas() can restore NumericUpDown1 when the
                ' plan is opened again.
                cuentacuota = nro
            End If

            ' Rounding can leave the sum a few units of the last decimal away from the total, and
            ' the difference is put into one row so the plan adds up exactly. With a count of 0
            ' the sum already equals the total, so nothing changes.
            If SumaImportes > 0 Then

                Dim importeperdido As Decimal
                Dim totalrenglon As Decimal
                totalrenglon = TxtMoneda12.Text

                If SumaImportes <> totalrenglon Then
                    ' An excess is subtracted from the last installment: 200 over 3 gives 66.67
                    ' each with a sum of 200.01, so the last row becomes 66.66.
                    If SumaImportes > totalrenglon Then

                        importeperdido = detCobranza.Rows(nro - 1).Item("Importe")

                        TxtMoneda13.Text = importeperdido - (SumaImportes - totalrenglon)

                        TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                        detCobranza.Rows(nro - 1).Item("Importe") = TxtMoneda13.Text

                    Else

                        ' A shortfall is added to the rounded amount and stored in the first row:
                        ' 100 over 3 gives 33.33 each with a sum of 99.99, so the first row
                        ' becomes 33.34.
                        importeperdido = detCobranza.Rows(nro - 1).Item("Importe")

                        TxtMoneda13.Text = importeperdido + (totalrenglon - SumaImportes)

                        TxtMoneda13.TextoSQL(TxtMoneda13.Text)


                        detCobranza.Rows(0).Item("Importe") = TxtMoneda13.Text

                    End If

                    ' The sum is recomputed from the table so that TxtMoneda14 shows the adjusted
                    ' total, for example 33.34 + 33.33 + 33.33 = 100.00.
                    SumaImportes = 0
                    For i = 1 To nro
                        importeperdido = detCobranza.Rows(i - 1).Item("Importe")
                        SumaImportes = SumaImportes + importeperdido
                    Next

                End If
            End If

            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            ' TxtMoneda14 holds the installment total that btAceptar_Click and MakeTotalesCobranza
            ' compare with TxtMoneda12.
            TxtMoneda14.Text = SumaImportes
            TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        End Function
        ''' <summary>
        ''' Enter in the due date field writes "linea" into textfocus2 and moves focus there. The
        ''' KeyAscii = 0 branch applies only to a NUL character.
        ''' </summary>
        Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress

            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then

                textfocus2.Text = "linea"
                textfocus2.Focus()
            End If

            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Enter jumps to btAceptar. Leaving this field first runs TextBox22_Validated, which
        ''' regenerates the installments.
        ''' </summary>
        Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                btAceptar.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Only digits, Enter and Backspace get through; any other key sets KeyAscii to 0 and is
        ''' swallowed by e.Handled at the end.
        ''' </summary>
        Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            Dim Numeros As Object = "0123456789" & Chr(13) & Chr(8)
            If InStr(Numeros, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            Else
                If KeyAscii = 13 Then

                    ' More than one installment needs authorization. The AccesoAutorizado dialog
                    ' reports success in its Tag, and the value in its TextBox1.Tag is then
                    ' checked against the AUTORIZAR option. A 0 result denies access and keeps
                    ' focus on the count, and Principal.ModuloCodigo stays overwritten in every
                    ' outcome.
                    If Val(NumericUpDown1.Text) > 1 Then

                        Using frm As New AccesoAutorizado
                        frm.ShowDialog()

                        If frm.Tag = True Then
                            Principal.ModuloCodigo = "AUTORIZAR"
                            If sentFuncion.Entrar_OpciondeMenu(frm.TextBox1.Tag, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then

                                MsgBox("Acceso Denegado... Usted no puede Autorizar esta Operacion Verifique con el Administrador !!!", MsgBoxStyle.Critical, "Control de Acceso")

                                NumericUpDown1.Focus()
                                Exit Sub
                            End If
                            TextBox26.Focus()
                        Else

                            NumericUpDown1.Focus()
                            Exit Sub
                        End If
                        End Using

                    Else
                        TextBox26.Focus()
                    End If
                End If
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Clicking a grid row reads its hidden Lin value from column 0 into Linea_2 and loads that
        ''' row for editing. A click that hits no row makes the cell lookup throw, and the empty
        ''' Catch ignores it.
        ''' </summary>
        Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
            Try
                Dim grid As DataGrid = CType(sender, DataGrid)
                Dim myHitTestInfo As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)
                Linea_2 = DgCuotas(myHitTestInfo.Row, 0)
                DgCuotas.Select(myHitTestInfo.Row)
                CargarLinea2()
            Catch

            Finally
            End Try
        End Sub
        ''' <summary>
        ''' Sets EstadoDetalle2 = 2 so the next MakeDataSetCobranza overwrites this row instead of
        ''' appending one. Linea_2 must already hold a valid 1-based line number.
        ''' </summary>
        Private Sub CargarLinea2()
            TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
            TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
            TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
            TxtMoneda13.Focus()
            EstadoDetalle2 = 2

        End Sub

        ''' <summary>
        ''' Enter moves from the Cuota field to the amount, and the next handler moves from the
        ''' amount to the due date, giving the entry order Cuota, Importe, Vencimiento.
        ''' </summary>
        Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then

                TxtMoneda13.Focus()

            End If

            If KeyAscii = 0 Then
                e.Handled = True
            End If


        End Sub

        Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress

            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                TextBox25.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If

        End Sub


        ''' <summary>
        ''' Both checks below run on every click, so a single click can show both messages.
        ''' </summary>
        Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
            CargarFormaPago = 3

            Dim NroCuotas As Integer = detCobranza.Rows.Count

            'Validar los Datos del panel

            If detCobranza.Rows.Count = 0 Then
                Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")

                ' CargarFormaPago = 2 keeps the panel open. Each click starts from 3, so the
                ' panel closes once both checks pass.
                CargarFormaPago = 2

                NumericUpDown1.Focus() 'Para que no salga del formato

            End If
            Dim SumaImportes As Decimal
            Dim totalrenglon As Decimal

            ' The comparison is exact, so a generated plan passes only because of the rounding
            ' correction in GeneraCuotas.
            SumaImportes = TxtMoneda14.Text
            totalrenglon = TxtMoneda12.Text


            If SumaImportes <> totalrenglon Then

                Mensaje("la suma de los importes no coinciden con el total de la factura")

                CargarFormaPago = 2

                NumericUpDown1.Focus() 'Para que no salga del formato

            End If


            If CargarFormaPago = 3 Then

                Panel1.Visible = False

                HabilitarPaneles()

                cmdGrabar.Focus() 'Para que no salga del formato

            End If

        End Sub
        ''' <summary>
        ''' Closes the panel without any checks and sets CargarFormaPago to 3, the same value
        ''' btAceptar_Click uses when it closes the panel.
        ''' </summary>
        Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
            'Salir del panel sin grabar nada

            CargarFormaPago = 3
            Panel1.Visible = False

            'Habilitar Panel

            HabilitarPaneles()

            ' The plan is dropped only while the button reads &Grabar. The new DataSet has no
            ' detCobranza table, so the lookup returns Nothing and DgCuotas is left without data.
            If cmdGrabar.Text = "&Grabar" Then
                MakeDataStyleCobranza()
                myDataSet2 = New DataSet("detCobranza")
                DgCuotas.DataSource = myDataSet2.tables("detCobranza")

            End If
            EstadoDetalle2 = 0
        End Sub

        Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
            cuotas()

        End Sub
        ''' <summary>
        ''' Runs when RadioButton2 is checked. It warns about a credit limit overrun, restores the
        ''' previous installment count and then regenerates the plan through GeneraCuotas.
        ''' </summary>
        Private Sub cuotas()
            Dim ImporteMoneda, TotalCuota As Decimal

            If RadioButton2.Checked = True Then

                If ControlLimite = 1 Then
                    total = 0

                    ImporteMoneda = Val(TxtMoneda1.Text)
                    TotalCuota = Val(TxtMoneda12.Text)


                    ' The new exposure is the existing balance plus the installment total
                    ' converted at the rate in TxtMoneda1. Balance 500, total 100, rate 1 and
                    ' limit 550 give 600 and a warning that the limit is exceeded by 50. It only
                    ' warns and does not stop the sale.
                    total = totalsaldo + (TotalCuota * ImporteMoneda)

                    dif = Math.Round(total - LimiteCredito, canDecimales)

                    If total > LimiteCredito Then
                        Mensaje("Este cliente supera su límite de crédito definido")
                        MsgBox("Este cliente supera por " & dif & " su límite de crédito definido", MsgBoxStyle.Information, "Saldo Supera Límite")


                    End If
                End If

                DehabilitarPaneles()

                PrimerVencimiento()

                ' A cuentacuota of 1 comes from either a 0 or a 1 count in GeneraCuotas and is
                ' shown as 0; any larger count is restored unchanged.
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


                ' A 0 count becomes one installment every 30 days, so a cuentacuota of 1 ends up
                ' regenerated as a single installment numbered 1.
                If NumericUpDown1.Value = 0 Then
                    NumericUpDown1.Value = 1
                    TextBox26.Text = 30
                End If

                ' The panel ends hidden with the other groups enabled, and GeneraCuotas then runs
                ' with the count and dates the fields hold at that moment.
                Panel1.Visible = False

                Panel1.Visible = False

                HabilitarPaneles()

                cmdGrabar.Focus() 'Para que no salga del formato

                GeneraCuotas()

            End If
        End Sub

        ''' <summary>
        ''' Up and Down arrows move through one chain of fields: TextBox6, TxtMoneda1, TxtMoneda2,
        ''' TextBox2, TextBox7, TextBox21. F10 is marked handled only in this field.
        ''' </summary>
        Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda2.Focus()

                Case Keys.Down
                    TextBox7.Focus()


            End Select

            If e.KeyCode = Keys.F10 Then e.Handled = True
        End Sub

        ''' <summary>
        ''' A second arrow chain runs txtNumSucursal, TextBox3, TextBox4, TextBox5.
        ''' </summary>
        Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    txtNumSucursal.Focus()

                Case Keys.Down
                    TextBox4.Focus()

            End Select
        End Sub

        Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox3.Focus()

                Case Keys.Down
                    TextBox5.Focus()

            End Select

        End Sub

        ''' <summary>
        ''' A valid date is written back through CDate, which reformats it in the current culture's
        ''' short date format.
        ''' </summary>
        Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
            If Not cmdGrabar.Enabled Then Exit Sub 'Si yo estoy grabando no hacer nada
            If (TextBox5.Text = "") Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If

            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")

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
        ''' Each rate radio button keeps its rate in Tag. Choosing one copies that value into
        ''' TxtMoneda1, or TxtMoneda2 for the next pair of buttons, and reformats it with TextoText.
        ''' </summary>
        Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
            If Not cmdGrabar.Enabled Then Exit Sub 'Si yo estoy grabando no hacer nada
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End Sub

        Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
            If Not cmdGrabar.Enabled Then Exit Sub 'Si yo estoy grabando no hacer nada

            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

        End Sub

        Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
            If Not cmdGrabar.Enabled Then Exit Sub 'Si yo estoy grabando no hacer nada
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End Sub

        Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
            If Not cmdGrabar.Enabled Then Exit Sub 'Si yo estoy grabando no hacer nada
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)

        End Sub

        ''' <summary>
        ''' Requires the first due date to be filled in, to be a valid date and to be no earlier
        ''' than the document date in TextBox5 before the plan is regenerated.
        ''' </summary>
        Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

            If (TextBox22.Text = "") Then
                Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
                TextBox22.Focus()
            End If

            If IsDate(TextBox22.Text) Then
                If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                    Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                    Exit Sub

                End If

                If NumericUpDown1.Value < 0 Then
                    Mensaje("No ha definido la cantidad de cuotas")
                    NumericUpDown1.Focus()
                End If

                ' Every validation of this date regenerates all installments, which discards
                ' amounts or due dates edited by hand. The count warning above does not stop the
                ' regeneration.
                GeneraCuotas()

            Else
                Mensaje("La fecha introducida no es válida")
                TextBox22.Focus()
            End If

        End Sub

        ''' <summary>
        ''' Sums the Importe column into TxtMoneda14, which gives 0 for an empty table. It then
        ''' warns and moves focus to the count when that sum differs from the invoice total in
        ''' TxtMoneda12.
        ''' </summary>
        Private Sub MakeTotalesCobranza()

            Dim TotalCobranza As Decimal

            Dim rowCount1 As Integer = detCobranza.Rows.Count

            For X = 1 To rowCount1


                Dim Importe As Decimal = detCobranza.Rows(X - 1).Item("Importe")

                TotalCobranza = TotalCobranza + Importe


            Next
            TxtMoneda14.Text = TotalCobranza
            TxtMoneda14.TextoSQL(TxtMoneda14.Text)

            Dim SumaImportes As Decimal
            Dim totalrenglon As Decimal

            SumaImportes = TxtMoneda14.Text
            totalrenglon = TxtMoneda12.Text


            If SumaImportes <> totalrenglon Then

                Mensaje("la suma de los importes no coinciden con el total de la factura")

                NumericUpDown1.Focus() 'Para que no salga del formato


            End If

        End Sub

        ''' <summary>
        ''' Computes the same sum as MakeTotalesCobranza but without the comparison, and formats it
        ''' with TextoText instead of TextoSQL.
        ''' </summary>
        Private Sub MakeTotalesCobranza2()

            Dim TotalCobranza As Decimal

            Dim rowCount2 As Integer = detCobranza.Rows.Count

            For X = 1 To rowCount2

                TotalCobranza += detCobranza.Rows(X - 1).Item("Importe")


            Next
            TxtMoneda14.Text = TotalCobranza
            TxtMoneda14.TextoText(TxtMoneda14.Text)

        End Sub

        Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

        End Sub

        ''' <summary>
        ''' Disables the same seven containers that HabilitarPaneles enables; the two lists must be
        ''' kept in step.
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
        ''' Enter moves to TextBox9. An asterisk on an editable field opens the VENDEDOR search. A
        ''' nonzero key fills the code Tag, the number Text and the description label, and e.Handled
        ''' keeps the asterisk out of the box.
        ''' </summary>
        Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If

            If KeyAscii = 42 And TextBox7.ReadOnly = False Then 'Asterisco
                MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    'Si se cancela el dialogo no hace nada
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

        Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox2.Focus()

                Case Keys.Down
                    TextBox21.Focus()

            End Select
        End Sub

        ''' <summary>
        ''' A typed code is uppercased and looked up, and a key of 0 means no VENDEDOR row matches.
        ''' A match fills Label29 and loads PORCENCOMI into comision.
        ''' </summary>
        Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
            If Not cmdGrabar.Enabled Then Exit Sub 'Si yo estoy grabando no hacer nada
            If TextBox7.Text.Trim.Length = 0 Then

                Mensaje("Debe ingresar el Código de Vendedor")
                Exit Sub
            Else

                TextBox7.Text = TextBox7.Text.ToUpper()

                Label29.Text = ""
                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo, "")
                If TextBox7.Tag = 0 Then
                    'No existe elCodigo
                    Mensaje("Codigo no existe...Verifique!!!")

                Else
                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)


                End If

            End If
        End Sub

        ''' <summary>
        ''' Enter on CheckBox1 moves focus to cmdGrabar.
        ''' </summary>
        Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Mirrors the check state as 1 or 0 into both TextBox8 and Estado, so the two always
        ''' agree.
        ''' </summary>
        Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CheckBox1.Checked = True Then
                TextBox8.Text = 1
                Estado = 1
            Else
                TextBox8.Text = 0
                Estado = 0

            End If
        End Sub

    End Class
End Namespace
