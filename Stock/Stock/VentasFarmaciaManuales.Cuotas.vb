' Builds and edits the instalment plan (detCobranza) for a manual sale, and handles keyboard
' navigation and field checks for the rest of the form. Choosing the instalment option runs
' cuotas, which checks the credit limit, disables the other panels and opens Panel1. Validating
' the first due date runs GeneraCuotas, which fills detCobranza through MakeDataSetCobranza and
' binds it to DgCuotas. Clicking a grid row loads it back into the entry boxes through the 1-based
' Linea_2, and MakeTotalesCobranza writes the sum into TxtMoneda14. btAceptar closes the panel
' only when that sum equals TxtMoneda12, btCancelar closes it unconditionally, and both re-enable
' the other panels.
Imports System.Data.SqlClient
Imports MetroFramework
Imports MetroFramework.Controls
Imports BD
Imports Funcion

Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the row at the 1-based position Linea_2 into the three entry boxes, so Linea_2 must
    ''' lie between 1 and the row count. It matches CargarLinea2 except that focus goes to the
    ''' instalment number box instead of the amount.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = Me.detCobranza.Rows(Me.Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = Me.detCobranza.Rows(Me.Linea_2 - 1)("Importe")
        TextBox25.Text = Me.detCobranza.Rows(Me.Linea_2 - 1)("Vencimiento")
        TxtMoneda16.Focus()
        Me.EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' Stops at the first empty field and focuses it. Only when both the amount and the due date
    ''' are present does it call MakeDataSetCobranza, rebind DgCuotas to the detCobranza table and
    ''' recompute the totals. The instalment number box is not checked.
    ''' </summary>
    Private Function agregarNuevaCuota()

        If Me.TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
            Exit Function
        End If

        If Me.TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            Me.TextBox25.Focus()
            Exit Function
        Else
            MakeDataSetCobranza()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            Me.MakeTotalesCobranza()
        End If
    End Function
    'generador de cuotas automatica
    Private Function GeneraCuotas()
        ' Starts from a fresh DataSet and calls MakeTableFpago first, so earlier instalments are
        ' dropped and the correction step below can index rows from zero. Inputs: NumericUpDown1
        ' is the count, TextBox22 the first due date, TextBox26 the days between due dates, and
        ' TxtMoneda12 the total to split.
        Me.myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()
        Dim i As Integer
        Dim cantiMuerta As Integer
        Dim fechaMuerta As Date
        Dim suma As Decimal

        cantiMuerta = System.Convert.ToInt32(Me.NumericUpDown1.Value)
        fechaMuerta = Me.TextBox22.Text
        Linea_2 = 0
        EstadoDetalle2 = 0
        frecuencia = Me.TextBox26.Text

        Dim impCuota As Decimal
        Dim importeTotal As Decimal
        ' With a count of zero, the whole total becomes one instalment. Otherwise the total is
        ' divided and rounded to canDecimales places, and Decimal.Round rounds midpoints to even
        ' by default. Example: 100 over 3 with two decimals gives 33.33.
        If cantiMuerta = 0 Then
            impCuota = TxtMoneda12.Text
        Else
            importeTotal = TxtMoneda12.Text
            impCuota = Decimal.Round(importeTotal / cantiMuerta, Me.canDecimales)
        End If
        ' Each pass writes the number, amount and current due date into the entry boxes, advances
        ' the date by frecuencia days, adds to suma, calls MakeDataSetCobranza and clears the
        ' boxes again. For a count of zero the loop runs once with number 0, and cuentacuota is
        ' stored as 1.
        If cantiMuerta = 0 Then
            For i = 0 To cantiMuerta
                TxtMoneda16.Text = i
                TxtMoneda13.Text = impCuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = fechaMuerta
                fechaMuerta = fechaMuerta.AddDays(frecuencia)
                suma = suma + impCuota
                Me.MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            Me.cuentacuota = 1
        Else
            ' Numbers the instalments from 1 to the count. With first due date D and a frequency
            ' of 30, the dates are D, D+30, D+60 and so on. cuentacuota keeps the count so that
            ' cuotas can restore it when the panel reopens.
            For i = 1 To cantiMuerta
                TxtMoneda16.Text = i
                TxtMoneda13.Text = impCuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = fechaMuerta
                fechaMuerta = fechaMuerta.AddDays(frecuencia)
                suma = suma + impCuota
                Me.MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            Me.cuentacuota = cantiMuerta
        End If


        ' Rounding can leave suma different from the total, so the difference goes into a single
        ' row. Excess example: 200 over 3 with no decimals gives 67 each and suma 201, so the last
        ' row becomes 67 - 1 = 66.
        If suma > 0 Then
            Dim diferen As Decimal
            diferen = TxtMoneda12.Text
            If suma <> diferen Then
                If suma > diferen Then
                    'resto el monto de exceso a la ultima cuota

                    importeTotal = Me.detCobranza.Rows(cantiMuerta - 1)("Importe")
                    Me.TxtMoneda13.Text = (importeTotal) - (suma - diferen)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    Me.detCobranza.Rows(cantiMuerta - 1)("Importe") = TxtMoneda13.Text
                Else
                    'sumo el monto de faltante a la primera cuota
                    importeTotal = Me.detCobranza.Rows(cantiMuerta - 1)("Importe")
                    ' Shortfall example: 100 over 3 gives 33.33 each and suma 99.99. The missing
                    ' 0.01 is added to the last row's 33.33, and the resulting 33.34 is written
                    ' into the first row.
                    Me.TxtMoneda13.Text = (importeTotal) + (diferen - suma)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    Me.detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
                End If
                ' suma is rebuilt from the stored rows, so TxtMoneda14 shows what the table now
                ' holds rather than the sum before the correction.
                suma = New Decimal()
                For i = 1 To cantiMuerta
                    importeTotal = Me.detCobranza.Rows(i - 1)("Importe")
                    suma = suma + importeTotal
                Next
            End If
        End If

        ' Rebinding after the loop shows all generated rows at once. TxtMoneda14 receives suma,
        ' which btAceptar later compares with TxtMoneda12.
        MakeDataStyleCobranza()
        Me.DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        TxtMoneda14.Text = suma
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function 'fin generacion



    ''' <summary>
    ''' Enter writes "linea" into textfocus2 and moves focus there. Asc of the Enter character
    ''' equals Keys.Enter (13), which is why this comparison works in every KeyPress handler here. A
    ''' null character is swallowed.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            textfocus2.Text = "linea"
            textfocus2.Focus()

        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter jumps to btAceptar. Leaving this box also raises TextBox22_Validated, and that is what
    ''' generates the instalments.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            btAceptar.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Only digits, Enter and Backspace reach the control. Any other key sets Tecla to 0 and is
    ''' marked handled below, so letters and signs cannot be typed into the count. Enter moves on to
    ''' the frequency box TextBox26.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim ValidKeys = "0123456789" & vbCr & vbBack

        If InStr(ValidKeys, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = Keys.Enter Then
                TextBox26.Focus()
            End If
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Column 0 of the clicked grid row holds the 1-based line number that CargarLinea2 uses to
    ''' index detCobranza. The empty Catch discards any exception from the hit test, the cell read
    ''' or the load, such as a click outside the rows.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)
            Me.Linea_2 = Me.DgCuotas.Item(hti.Row, 0) ' columna que tiene el numero de linea
            Me.DgCuotas.Select(hti.Row)
            Me.CargarLinea2()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row the same way as cargardetalle2 but focuses the amount box. EstadoDetalle2
    ''' becomes 2 here, while GeneraCuotas and btCancelar reset it to 0.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = Me.detCobranza.Rows(Me.Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = Me.detCobranza.Rows(Me.Linea_2 - 1)("Importe")
        TextBox25.Text = Me.detCobranza.Rows(Me.Linea_2 - 1)("Vencimiento")
        TxtMoneda13.Focus()
        Me.EstadoDetalle2 = 2
    End Sub

    ''' <summary>
    ''' Enter walks the entry boxes in order: instalment number, then amount (txtmoneda13_KeyPress),
    ''' then due date.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            TxtMoneda13.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            TextBox25.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An empty plan warns and blocks closing, but the totals are still compared afterwards, so a
    ''' second message can follow.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        Me.CargarFormaPago = 3
        Dim cuenta As Integer
        cuenta = Me.detCobranza.Rows.Count
        If Me.detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            Me.CargarFormaPago = 2
            Me.NumericUpDown1.Focus()
        End If

        Dim totalCuotas As Decimal
        Dim total As Decimal
        totalCuotas = TxtMoneda14.Text
        total = TxtMoneda12.Text
        ' Each click starts from 3, and either failed check sets CargarFormaPago to 2. Only a
        ' value of 3 closes the panel, so it stays open after any mismatch.
        If totalCuotas <> total Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            Me.CargarFormaPago = 2
            Me.NumericUpDown1.Focus()
        End If


        ' HabilitarPaneles undoes the DehabilitarPaneles call made in cuotas.
        If Me.CargarFormaPago = 3 Then
            Me.Panel1.Visible = False
            Me.HabilitarPaneles()
            Me.cmdGrabar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Closes the panel without checking any totals. When cmdGrabar's caption is "&amp;Grabar", the
    ''' plan is discarded: the new DataSet has no tables, so Tables("detCobranza") returns Nothing
    ''' and the grid is left unbound.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Me.Panel1.Visible = False
        Me.HabilitarPaneles()
        If Me.cmdGrabar.Text = "&Grabar" Then
            MakeDataStyleCobranza()
            Me.myDataSet2 = New DataSet("detCobranza")
            Me.DgCuotas.DataSource = Me.myDataSet2.tables("detCobranza")
        End If
        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        cuotas()
    End Sub

    ''' <summary>
    ''' Runs only when RadioButton2 is checked. The credit check only warns; the panel opens either
    ''' way.
    ''' </summary>
    Private Sub cuotas()
        If RadioButton2.Checked Then


            If ControlLimite = 1 Then
                Dim suma As Decimal
                suma = 0
                Dim cotiz As Decimal
                cotiz = TxtMoneda1.Text
                Dim TotaldelaFactura As Decimal
                TotaldelaFactura = TxtMoneda12.Text
                ' The invoice total is converted at the rate in TxtMoneda1 and added to the
                ' current balance. Example: a balance of 500, a total of 100 and a rate of 6 give
                ' 1100, which warns against a limit of 1000.
                suma = totalsaldo + TotaldelaFactura * cotiz

                If suma > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                End If
            End If

            Me.DehabilitarPaneles()
            PrimerVencimiento()
            ' A positive cuentacuota means a plan was already generated, so its totals are
            ' recomputed and the count is restored. A stored 1 is shown as 0, whether it came from
            ' a count of 0 or of 1.
            If cuentacuota > 0 Then
                Me.MakeTotalesCobranza()
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    Me.NumericUpDown1.Value = cuentacuota
                End If
                Me.btAceptar.Focus()
            Else
                Me.NumericUpDown1.Focus()
                Me.NumericUpDown1.Select(0, 1)
            End If

            ' For a new plan, zero instalments is replaced with one instalment every 30 days as the default.
            If Me.NumericUpDown1.Value = 0 And cuentacuota = 0 Then
                Me.NumericUpDown1.Value = 1
                Me.TextBox26.Text = 30
            End If
            Me.Panel1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move focus between neighbouring header fields. The KeyDown handlers below form
    ''' the chain txtNumSucursal, TextBox3, TextBox4, TextBox5, TextBox6, TxtMoneda1, TxtMoneda2,
    ''' TextBox2, TextBox23.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
        ' F10 loads a pedido and F11 a presupuesto. Marking the key handled stops the text box
        ' from processing it as well.
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            CargarPedido()
        End If
        If e.KeyCode = Keys.F11 Then
            e.Handled = True
            CargarPresupuesto()
        End If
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
    ''' Runs only while cmdGrabar is enabled. A blank or invalid date only warns. A valid date is
    ''' rewritten through CDate, so the box holds the normalized date that the lookups below use.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim cierre As String
        cierre = ""
        If Me.cmdGrabar.Enabled = True Then
            If Me.TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                Me.TextBox5.Focus()
            End If
            If IsDate(Me.TextBox5.Text) Then
                Me.TextBox5.Text = CDate(Me.TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
            ' verifica si tiene asignado numero de comprobante
            If TextBox3.Tag > 0 Then
                Try

                    ' For a document type whose Tag is positive, this reads the last number, the
                    ' printer and Timbrado for this machine, company, branch and date, and sets
                    ' Numero to last + 1. Reader errors are swallowed, and dr is closed in Finally
                    ' either way.
                    dr = sentdetpc.UltimoNuevo(TextBox3.Tag, IpMaquina, EmpCodigo, txtNumSucursal.Tag, Me.TextBox5.Text)
                    Try
                        While (dr.Read())
                            Numero = dr("ultimo") + 1
                            nomImpresora = dr("impresora")
                            Me.Timbrado = dr("TIMBRADO")   ' VARIABLE INVISIBLE EN DATAGRID
                            If Me.cmdGrabar.Text = "&Grabar" Then
                            End If
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
                'validar la fecha de finalizacion del timbrado
                cierre = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & txtNumSucursal.Tag & " and CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
                ' The validity date comes back as dd/mm/yyyy text (SQL Server style 103), and "0"
                ' is taken to mean no validity date is defined. A document date later than the
                ' validity date clears TextBox4 and sends focus back to TextBox3.
                If cierre <> "0" Then
                    If cierre <> "" AndAlso IsDate(Me.TextBox5.Text.Trim) AndAlso CDate(Me.TextBox5.Text.Trim) > CDate(cierre) Then
                        MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    Else
                    End If
                Else
                    Mensaje("Debe definir una fecha de validez del Timbrado")
                End If
            Else
            End If
        Else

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
    ''' Each rate radio button copies its Tag into TxtMoneda1 or TxtMoneda2 and reformats it, but
    ''' only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)

        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' A blank box warns here and then also fails IsDate, so the invalid-date message follows it.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If IsDate(TextBox22.Text) Then
            ' A date before the invoice date stops here. The count check only warns; generation
            ' still runs for any other valid date.
            If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()
            End If
            '''' inicio generador de cuotas
            GeneraCuotas()
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Sums Importe over all rows, formats the result in TxtMoneda14 with TextoSQL and reads it
    ''' back to compare with TxtMoneda12. A mismatch only warns and focuses the count; btAceptar
    ''' repeats the same check before closing.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim i As Integer
        Dim suma As Decimal
        Dim cuenta As Integer

        Dim sumaImporte2 As Decimal
        Dim TotaldelaFactura2 As Decimal
        Dim importe As Decimal
        cuenta = Me.detCobranza.Rows.Count
        For i = 1 To cuenta
            importe = Me.detCobranza.Rows(i - 1)("Importe")
            suma = suma + importe
        Next
        Me.TxtMoneda14.Text = suma
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        sumaImporte2 = TxtMoneda14.Text
        TotaldelaFactura2 = TxtMoneda12.Text
        If sumaImporte2 <> TotaldelaFactura2 Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            Me.NumericUpDown1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Computes the same sum without the comparison and formats it with TextoText instead of
    ''' TextoSQL.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim i As Integer
        Dim suma As Decimal
        Dim cuenta As Integer

        cuenta = Me.detCobranza.Rows.Count
        For i = 1 To cuenta
            suma = suma + Me.detCobranza.Rows(i - 1)("Importe")
        Next
        Me.TxtMoneda14.Text = suma
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub
    ''' <summary>
    ''' Disables everything outside the instalment panel while it is open. HabilitarPaneles
    ''' re-enables the same seven containers.
    ''' </summary>
    Private Sub DehabilitarPaneles()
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

    ''' <summary>
    ''' The asterisk (character code 42) opens the seller search when the box is editable. A nonzero
    ''' Campo_clave_tablas means a seller was picked, and its key, number and description fill Tag,
    ''' Text and Label29. The asterisk itself is marked handled, so it is not typed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then TextBox27.Focus()
        If Tecla = 42 And TextBox7.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "ESTADOVENDEDOR <> 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label29.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Up goes back to TextBox2 and Down goes on to TextBox28.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox28.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The entered number is upper-cased and resolved to a key stored in Tag, where 0 means no such
    ''' seller exists. An inactive seller only warns, and the description and commission are still
    ''' loaded.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Me.TextBox7.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Vendedor")
                Me.TextBox7.Focus()
            Else
                Me.TextBox7.Text = Me.TextBox7.Text.ToUpper
                Me.Label29.Text = ""
                Me.TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox7.Text, EmpCodigo)
                If Me.TextBox7.Tag = 0 Then ' se marco un codigo que no existe 
                    Mensaje("Codigo no existe...Verifique!!!")

                Else
                    If sentFuncion.Validar_Tabla("ESTADOVENDEDOR", "VENDEDOR", "CODVENDEDOR", Me.TextBox7.Tag, EmpCodigo) <> 0 Then
                        Mensaje("Vendedor Inactivo. Favor Verifique")
                        Me.TextBox7.Focus()
                    End If
                    Me.Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox7.Text, EmpCodigo)
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", Me.TextBox7.Text, EmpCodigo)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter on the checkbox jumps straight to cmdGrabar.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            Me.cmdGrabar.Focus()
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other as 1 and 0, with Estado following. The round trip
    ''' ends because setting Checked to the value it already has does not raise CheckedChanged
    ''' again.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If

    End Sub

    ''' <summary>
    ''' Val returns 0 for text that is not a number, so anything other than 1 unchecks the box.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If


    End Sub

    ''' <summary>
    ''' Enter and Down move to TextBox18, and Up moves to TextBox7. Neither of these TxtMoneda17
    ''' handlers has a Handles clause.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then
            TextBox18.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' TextBox11 follows RadioButton3 (1 when checked, 0 when not) only while no detail lines
    ''' exist. After that, a change under either save caption only warns, and TextBox11 keeps its
    ''' value.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If Me.cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            Else
            End If
        End If

    End Sub

End Class
End Namespace
