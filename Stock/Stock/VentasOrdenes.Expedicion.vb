' Runs the expedition-selection panel (Panel4) and the instalment grid of the sales-order form.
' Expedition rows for the document in TextBox2.Tag are loaded into dtPresupuestoVenta. Clicking a
' row flips its MARCA flag and adds or removes its detail through CargarDetalle(1) or
' EliminaDetalle(1), with TextBox5.Tag set to that row's CODEXPEDICION first. Label9 is kept at
' the sum of the marked IMPORTE values, formatted by the scratch control TxtMoneda32. Instalments
' live in detCobranza and DgCuotas, and NumericUpDown1 regenerates them through GeneraCuotas. Key
' handlers move focus on Enter and open lookups on '*'.
Imports BD.Util
Imports BD.DsDatos
Imports BD.DatoDirecto
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts as a two-step dispatcher keyed on the box's own text. From "linea" it adds an
    ''' instalment and rewrites the text to "agregarcuotas()". The second If then sees that new text
    ''' in the same call, so both agregarNuevaCuota and agregarcuotas run in one pass before focus
    ''' moves to TxtMoneda16.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Scrolling the detail grid pushes focus off it: to TextBox9 while cmdGrabar is enabled
    ''' (editing), otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If

    End Sub


    Private Sub GroupBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Click
        VerificaContadoCredito()
    End Sub


    ''' <summary>
    ''' Other panels are disabled before Panel4 is shown, so only the expedition list is usable
    ''' until it is accepted or cancelled.
    ''' </summary>
    Private Sub CargarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        DeshabilitarPaneles()
        CargarExpedicion()
        Panel4.Visible = True
        FlatCheckBox2.Checked = False

    End Sub

    ''' <summary>
    ''' Fetches only when dtPresupuestoVenta has no rows. Reopening the panel therefore keeps the
    ''' MARCA marks already made instead of reloading from the database.
    ''' </summary>
    Private Sub CargarExpedicion()
        Dim I As Integer
        Dim Importe_Volcado As Decimal

        If dtPresupuestoVenta.Rows.Count = 0 Then
            dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")
            dtPresupuestoVenta.Rows.Clear()
            Try
                dtPresupuestoVenta = sentVentas.DsDetalle(TextBox2.Tag, EmpCodigo)
                For I = 0 To dtPresupuestoVenta.Rows.Count - 1
                    ' Each IMPORTE is round-tripped through TxtMoneda32 and its TextoSQL, so the
                    ' value stored back is whatever text that control holds afterwards.
                    ' TxtMoneda32's own text is overwritten as a side effect.
                    TxtMoneda32.Text = dtPresupuestoVenta.Rows(I).Item("IMPORTE")
                    TxtMoneda32.TextoSQL(TxtMoneda32.Text)
                    dtPresupuestoVenta.Rows(I).Item("IMPORTE") = TxtMoneda32.Text
                Next
            Catch ex As Exception
                ' The full exception text is shown, and the Finally block still styles and binds
                ' the grid with whatever rows were loaded.
                MsgBox(ex.ToString)
            Finally
                MakeDataStylePresupuestoVenta()
                ' An empty result clears the table styles and unbinds the grid rather than showing
                ' an empty styled table.
                If dtPresupuestoVenta.Rows.Count <> 0 Then
                    dgPresupuestoVenta.DataSource = dtPresupuestoVenta
                    Dim lastcell As Integer = dtPresupuestoVenta.Rows.Count - 1
                    Dim dgcell As DataGridCell = New DataGridCell(lastcell, 0)
                    Me.cmdGrabar.Focus()
                Else
                    dgPresupuestoVenta.TableStyles.Clear()
                    dgPresupuestoVenta.DataSource = Nothing
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reloads the expeditions while preserving the current marks. The fresh rows in
    ''' tabla_presuventas get MARCA 1 wherever a row with the same CodExpedicion was marked in
    ''' dtPresupuestoVenta. For example, a marked expedition 7 leaves the fresh row for 7 marked.
    ''' </summary>
    Private Sub CargarTodasExpedicion()
        Dim j As Integer
        tabla_presuventas.Rows.Clear()
        tabla_presuventas = sentVentas.DsDetalle(TextBox2.Tag, EmpCodigo)
        For i = 0 To tabla_presuventas.Rows.Count - 1
            For j = 0 To dtPresupuestoVenta.Rows.Count - 1
                If dtPresupuestoVenta.Rows(j).Item("CodExpedicion") = tabla_presuventas.Rows(i).Item("CodExpedicion") Then
                    If dtPresupuestoVenta.Rows(j).Item("MARCA") = 1 Then
                        tabla_presuventas.Rows(i).Item("MARCA") = 1
                    End If
                End If
            Next
        Next
        Dim Importe_Volcado As Decimal

        Try
            ' The table is fetched a second time and marks are copied by position I, not by
            ' CodExpedicion. This relies on both DsDetalle calls returning the same rows in the
            ' same order; a shorter tabla_presuventas throws inside this Try.
            dtPresupuestoVenta = sentVentas.DsDetalle(TextBox2.Tag, EmpCodigo)
            For I = 0 To dtPresupuestoVenta.Rows.Count - 1
                TxtMoneda32.Text = dtPresupuestoVenta.Rows(I).Item("IMPORTE")
                TxtMoneda32.TextoSQL(TxtMoneda32.Text)
                dtPresupuestoVenta.Rows(I).Item("IMPORTE") = TxtMoneda32.Text
                If tabla_presuventas.Rows(I).Item("MARCA") = 1 Then
                    dtPresupuestoVenta.Rows(I).Item("MARCA") = 1
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeDataStylePresupuestoVenta()
            If dtPresupuestoVenta.Rows.Count <> 0 Then
                dgPresupuestoVenta.DataSource = dtPresupuestoVenta
                Dim lastcell As Integer = dtPresupuestoVenta.Rows.Count - 1
                Dim dgcell As DataGridCell = New DataGridCell(lastcell, 0)
                Me.cmdGrabar.Focus()
            Else
                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Always refetches, applying the date range from condicionfiltro. It then rebuilds the sale
    ''' detail from the marked rows and recomputes the Label9 total the same way a row click does.
    ''' </summary>
    Private Sub CargarExpedicionConFiltFEC()
        Dim Importe_Volcado As Decimal
        Dim resta As Decimal

        dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")
        dtPresupuestoVenta.Rows.Clear()
        Try
            dtPresupuestoVenta = sentVentas.DsDetalle2(TextBox2.Tag, EmpCodigo, condicionfiltro)
            For I = 0 To dtPresupuestoVenta.Rows.Count - 1
                TxtMoneda32.Text = dtPresupuestoVenta.Rows(I).Item("IMPORTE")
                TxtMoneda32.TextoSQL(TxtMoneda32.Text)
                dtPresupuestoVenta.Rows(I).Item("IMPORTE") = TxtMoneda32.Text
            Next
            ' Runs after IMPORTE is reformatted and before the sum, so detVentas matches the rows
            ' that are about to be totalled.
            generarDetalleVenta()
            resta = 0.0
            ' Only rows with MARCA = 1 are added. For example, marked rows of 100 and 250 plus an
            ' unmarked 40 give resta = 350, which is then formatted through TxtMoneda32 into
            ' Label9.
            For I = 0 To dtPresupuestoVenta.Rows.Count - 1
                If dtPresupuestoVenta.Rows(I).Item("MARCA") = 1 Then
                    Importe_Volcado = dtPresupuestoVenta.Rows(I).Item("IMPORTE")
                    resta = resta + Importe_Volcado
                Else

                End If
            Next

            TxtMoneda32.Text = resta
            TxtMoneda32.TextoSQL(TxtMoneda32.Text)
            Me.Label9.Text = TxtMoneda32.Text.Trim


        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeDataStylePresupuestoVenta()
            If dtPresupuestoVenta.Rows.Count <> 0 Then
                dgPresupuestoVenta.DataSource = dtPresupuestoVenta
                Dim lastcell As Integer = dtPresupuestoVenta.Rows.Count - 1
                Dim dgcell As DataGridCell = New DataGridCell(lastcell, 0)
                Me.cmdGrabar.Focus()
            Else
                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns an SQL fragment that starts with " AND " and filters EX.FECHAEXPEDICION from Fecha2
    ''' (start) and Fecha3 (end). At most one branch matches: both dates give BETWEEN, start only
    ''' gives &gt;=, end only gives &lt;=, and neither gives "". Single quotes are doubled before
    ''' the text goes into the literal. The shared field condicionfecha is also left holding the
    ''' result.
    ''' </summary>
    Function condicionfiltro() As String
        condicionfecha = ""
        If Fecha2.FechaCadena <> "" And Fecha3.FechaCadena <> "" Then
            condicionfecha = condicionfecha & " AND EX.FECHAEXPEDICION BETWEEN CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & _
                "' AS DATETIME) AND CAST('" & Replace(Fecha3.FechaCadena, "'", "''") & "' AS DATETIME) "
        End If
        If Fecha2.FechaCadena <> "" And Fecha3.FechaCadena = "" Then
            condicionfecha = condicionfecha & " AND EX.FECHAEXPEDICION >= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & _
                "'AS DATETIME) "
        End If
        If Fecha2.FechaCadena = "" And Fecha3.FechaCadena <> "" Then
            condicionfecha = condicionfecha & " AND EX.FECHAEXPEDICION <= CAST('" & Replace(Fecha3.FechaCadena, "'", "''") & _
                "' AS DATETIME) "
        End If

        condicionfiltro = condicionfecha
    End Function

    ''' <summary>
    ''' Accepting keeps the marked rows and recomputes totals before hiding the panel. Focus goes to
    ''' TextBox9 when TextBox1 is empty, otherwise to cmdNuevo.
    ''' </summary>
    Private Sub cmdAceptarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarPresupuesto.Click
        HabilitarPaneles()
        MakeTotales()
        Panel4.Visible = False
        If TextBox1.Text = "" Then
            TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdCancelarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarPresupuesto.Click
        ' Asks for confirmation only when rows exist. Yes clears them via LimpiarPresupuestoVenta
        ' and closes the panel. No leaves the panel open, focuses TextBox8 and returns before the
        ' final focus change.
        If dtPresupuestoVenta.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar el detalle de Presupuesto de Venta?", vbQuestion + vbYesNo, "Venta") = MsgBoxResult.Yes Then
                LimpiarPresupuestoVenta()
                HabilitarPaneles()
                Panel4.Visible = False
            Else
                TextBox8.Focus()
                Exit Sub
            End If
        Else
            HabilitarPaneles()
            Panel4.Visible = False
        End If
        TextBox9.Focus()
    End Sub

    Private Sub pbActualizarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarPresupuestoVenta.Click
        ' Adding is allowed only while TextBox1 is empty, the same condition other handlers here
        ' use to allow editing.
        If TextBox1.Text = "" Then AgregarPresupuestoVenta()

    End Sub

    Private Sub pbEliminarpresupuestoventa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarPresupuestoVenta.Click
        EliminarPresupuestoVenta()
    End Sub

    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        ' Every key is swallowed, so TxtMoneda27 cannot be typed into.
        e.Handled = True
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' Outside edit mode a click only moves focus to cmdNuevo.
        If Me.cmdGrabar.Enabled = False Then Me.cmdNuevo.Focus() : Exit Sub
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Column 0 of the hit row becomes Linea, which CargarLinea then loads. Any exception
            ' from the hit lookup or CargarLinea is ignored, and focus still returns to TextBox9.
            Linea = dgDetalle.Item(ht.Row, 0)
            dgDetalle.Select(ht.Row)
            CargarLinea()
        Catch

        Finally
            TextBox9.Focus()
        End Try
    End Sub
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If Me.cmdGrabar.Enabled = False Then Me.cmdNuevo.Focus() : Exit Sub
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Same pattern for instalments: column 0 of the hit row becomes Linea_2 for
            ' CargarLinea2. Errors are ignored and focus is left where it is.
            Linea_2 = DgCuotas.Item(ht.Row, 0)
            DgCuotas.Select(ht.Row)
            CargarLinea2()
        Catch

        Finally

        End Try
    End Sub
    Private Sub dgPresupuestoVenta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgPresupuestoVenta.MouseUp
        Try
            ' FlatCheckBox2 is cleared on any click in the list before the row is toggled.
            If FlatCheckBox2.Checked Then FlatCheckBox2.Checked = False

            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Clicks on headers, empty space or beyond the last row are ignored.
            If ht.Row < 0 Or ht.Row >= dtPresupuestoVenta.Rows.Count Then Exit Sub
            ' Toggles the row: 0 becomes 1 and adds that expedition's detail, and any other value
            ' becomes 0 and removes it. TextBox5.Tag must hold the row's CODEXPEDICION before
            ' CargarDetalle or EliminaDetalle runs.
            If dtPresupuestoVenta.Rows(ht.Row).Item("MARCA") = 0 Then
                dtPresupuestoVenta.Rows(ht.Row).Item("MARCA") = 1
                TextBox5.Tag = dtPresupuestoVenta.Rows(ht.Row).Item("CODEXPEDICION")
                CargarDetalle(1)
            Else
                dtPresupuestoVenta.Rows(ht.Row).Item("MARCA") = 0
                TextBox5.Tag = dtPresupuestoVenta.Rows(ht.Row).Item("CODEXPEDICION")
                EliminaDetalle(1)
            End If
            Dim Importe_Volcado As Decimal
            Dim resta As Decimal

            resta = 0.0
            ' Re-syncs the grid's row highlighting with MARCA and sums the marked IMPORTE values
            ' into Label9. After the clicked row flips, the selection shows exactly the marked
            ' rows.
            For I = 0 To dtPresupuestoVenta.Rows.Count - 1
                If dtPresupuestoVenta.Rows(I).Item("MARCA") = 1 Then
                    dgPresupuestoVenta.Select(I)
                    Importe_Volcado = dtPresupuestoVenta.Rows(I).Item("IMPORTE")
                    resta = resta + Importe_Volcado
                Else
                    dgPresupuestoVenta.UnSelect(I)
                End If
            Next

            TxtMoneda32.Text = resta
            TxtMoneda32.TextoSQL(TxtMoneda32.Text)
            Me.Label9.Text = TxtMoneda32.Text.Trim

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds detVentas from scratch by clearing it and then loading the detail of each marked
    ''' expedition in order. TextBox5.Tag is left holding the last marked CODEXPEDICION.
    ''' </summary>
    Private Sub generarDetalleVenta()
        detVentas.Clear()
        Dim Importe_Volcado As Decimal
        Dim resta As Decimal

        resta = 0.0
        For I = 0 To dtPresupuestoVenta.Rows.Count - 1
            If dtPresupuestoVenta.Rows(I).Item("MARCA") = 1 Then
                TextBox5.Tag = dtPresupuestoVenta.Rows(I).Item("CODEXPEDICION")
                CargarDetalle(1)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 are a hover pair: the mouse entering swaps in Volcar2, and leaving
    ''' Volcar2 restores Volcar1.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Same hover swap for the Borrar1 and Borrar2 pair.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Rebinds DgCuotas from detCobranza and syncs the count and first due date shown above the
    ''' grid. Unbinding first lets the rebinding pick up a changed table.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count > 0 Then
                ' Setting Value raises ValueChanged when the value changes; that handler can
                ' regenerate the instalments unless TextBox1 is filled or TxtMoneda12 is empty. A
                ' count outside the control's Minimum/Maximum throws and is reported below.
                NumericUpDown1.Value = detCobranza.Rows.Count
                ' The first instalment's VENCIMIENTO is shown as the current first due date.
                TextBox22.Text = detCobranza.Rows(0).Item("VENCIMIENTO")
                MakeTotalesCobranza()
                DgCuotas.DataSource = detCobranza
                Dim lastcell As Integer = detCobranza.Rows.Count - 1
                Dim dgcell As DataGridCell = New DataGridCell(lastcell, 0)
                DgCuotas.CurrentCell = dgcell
            Else
                If TextBox1.Text = "" Then
                    ' With no instalments and an editable document, the default first due date is
                    ' Fecha1 plus frecuencia days, such as 30 days after the invoice date. It is
                    ' set before the count so that the ValueChanged check on TextBox22 finds a
                    ' valid date.
                    TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                    NumericUpDown1.Value = cantidadcuotas
                Else
                    NumericUpDown1.Value = 0
                    TextBox22.ResetText()
                End If
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
            ' In edit mode cancelling is allowed and focus goes to the due date; otherwise only
            ' accepting is offered.
            If TextBox1.Text = "" Then
                btCancelar.Enabled = True
                TextBox22.Focus()
            Else
                btCancelar.Enabled = False
                btAceptar.Focus()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the expedition grid and places the current cell on the last row. TextBox1 decides
    ''' whether cancel is enabled, following the same rule as MostrarDataGrid.
    ''' </summary>
    Private Sub MostrarDataGridPresupuesto()
        dgPresupuestoVenta.DataSource = Nothing
        If dtPresupuestoVenta.Rows.Count <> 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim lastcell As Integer = dtPresupuestoVenta.Rows.Count - 1
            Dim dgcell As DataGridCell = New DataGridCell(lastcell, 0)
            dgPresupuestoVenta.CurrentCell = dgcell
        Else
            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing
        End If

        If TextBox1.Text = "" Then
            cmdCancelarPresupuesto.Enabled = True
            TextBox8.Focus()
        Else
            cmdCancelarPresupuesto.Enabled = False
            cmdAceptarPresupuesto.Focus()
        End If
    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged
        ' importeTotal follows TxtMoneda12; empty or non-numeric text makes it 0.
        If IsNumeric(TxtMoneda12.Text) Then
            importeTotal = CDec(TxtMoneda12.Text)
        Else
            importeTotal = 0
        End If
    End Sub

    Private Sub TxtMoneda25_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda25.TextChanged
        If IsNumeric(TxtMoneda25.Text) Then
        Else
        End If
    End Sub

    Private Sub TxtMoneda27_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda27.TextChanged
        If IsNumeric(TxtMoneda27.Text) Then
        Else
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' Regeneration is skipped silently when TextBox1 is filled or no amount is entered. It
        ' then requires a valid date in TextBox22 that is not before Fecha1; an equal date passes
        ' because the test is strictly less than.
        If TextBox1.Text <> "" Or TxtMoneda12.Text = "" Then Exit Sub
        If TextBox22.Text = "" Or IsDate(TextBox22.Text) = False Then
            Mensaje("Ingrese la Fecha de Vencimiento", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If
        If CDate(TextBox22.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If

        GeneraCuotas()

    End Sub


    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Whitelist of accepted characters: letters, including ñ and accented vowels, digits, / &
        ' # @, backspace, Enter, space and '*'. Anything else gets KeyAscii 0 and is swallowed
        ' below.
        Dim Numeros = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + vbCr + " *"
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        ' '*' (42) opens the SUCURSAL lookup. A returned key other than "0" fills the Tag (numeric
        ' key), Text (number) and Label31 (description). The '*' itself is never inserted.
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox17.Tag = CDbl(Val(Campo_clave_tablas))
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The returned key is compared numerically here, unlike the string comparison for the
            ' branch lookup.
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox3.Tag = CDbl(Val(Campo_clave_tablas))
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        ' '*' shows the date control's own Mensaje text in the popup instead of opening a lookup.
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

End Class
End Namespace
