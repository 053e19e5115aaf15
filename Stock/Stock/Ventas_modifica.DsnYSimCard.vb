' Collects the serial-numbered items of the sale being edited. ESN entries for equipment go into
' the in-memory table detDsn, and SIMCARD entries, each with an optional phone number, go into
' detSimcard; both tables are bound to DataGrids. A text box's Tag holds the stock key, found
' either by a lookup on validation or by the '*' search dialog. The Cargar routines check the
' count for the current product against CantidadAux and reject a key that is already loaded, then
' call a MakeDatase routine that appends a row or overwrites one. A form-level key handler opens
' and closes the pop-up panels, and each close returns focus to product entry or to the modify
' button, depending on whether cmdGrabar is enabled.
Imports BD.Datos
Imports Funcion.Funciones
Imports Stock.Funciones
Imports Stock.BuscarDatos
Imports Stock.TextNumerosLetras
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports Microsoft.Office
Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region " Procedimientos Generados Tabla SimCard  "

    ''' <summary>
    ''' Adds the ESN typed in TextBox21, whose stock key is in its Tag, to detDsn for the product in
    ''' TextBox9.Tag. An empty box is treated as "done": Panel8 is closed and focus goes back to
    ''' product entry.
    ''' </summary>
    Private Sub CargarDsn()

        If TextBox21.Text.Trim.Length = 0 Then
            Panel8.Visible = False
            MostrarPanel = False
            HabilitarPaneles()
            TextBox9.Focus()
            Exit Sub
        End If

        ' The filter counts only rows of the current product. For example, with CantidadAux = 3
        ' and three rows already loaded for product 15, a fourth is rejected. The cap applies only
        ' when EstadoDetalle6 = 0 (appending), so editing an existing line is allowed even at the
        ' limit.
        detDsn.DefaultView.RowFilter = " CodProducto = " & TextBox9.Tag & ""

        If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 Then
            Mensaje("La cantidad de ESN cargada no puede superar a la Cantidad de la Venta...", WinPopup1)
            detDsn.DefaultView.RowFilter = ""
            TextBox21.Text = ""
            TextBox21.Focus()
            Exit Sub
        End If

        ' Clearing the filter lets the bound grids show every product's rows again.
        detDsn.DefaultView.RowFilter = ""

        Dim I As Integer
        Dim index As Integer

        ' The duplicate scan compares the stock key against every row of every product. In edit
        ' mode the line's own key is also in the table, so the scan stops at it whenever the key
        ' has not changed.
        For I = 0 To detDsn.Rows.Count - 1
            If TextBox21.Tag = detDsn.Rows(I).Item("CodDsn") Then
                Mensaje("ESN ya fue cargado en el detalle...", WinPopup1)
                TextBox21.Focus()
                Exit Sub
            End If
        Next

        ' MakeDataseDsn writes the row. The styles are then reapplied and both grids rebound,
        ' because MakeTableDsn may have replaced the table object.
        MakeDataseDsn()

        MakeStyleDSN()
        MakeStyleESN()

        dgDsn.DataSource = detDsn
        dgEsn.DataSource = detDsn
        ' The cursor moves to the last row even after an edit, so it does not stay on the edited
        ' line.
        index = detDsn.Rows.Count - 1
        Dim P As DataGridCell

        P = New DataGridCell(index, 0)
        dgDsn.CurrentCell = P
        TextBox21.Text = ""

        TextBox21.Focus()

    End Sub

    ''' <summary>
    ''' Writes the current entry into detDsn. An empty table is rebuilt from its schema first. With
    ''' EstadoDetalle6 = 2, the row at Linea_6 - 1 is overwritten (Lin is 1-based) and both edit
    ''' markers are reset. Otherwise a new row is appended.
    ''' </summary>
    Private Sub MakeDataseDsn()

        If detDsn.Rows.Count = 0 Then
            MakeTableDsn()
        End If

        If EstadoDetalle6 = 2 Then
            ' Panel8.Tag holds the product of the clicked row, set by CargarLineaDsn, so an edit
            ' keeps that row's product even if TextBox9 now shows another.
            detDsn.Rows(Linea_6 - 1).Item("CodProducto") = Panel8.Tag
            detDsn.Rows(Linea_6 - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(Linea_6 - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(Linea_6 - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(Linea_6 - 1).Item("Cantidad") = 1
            detDsn.Rows(Linea_6 - 1).Item("CodSucursal") = TextBox35.Tag
            Linea_6 = 0
            EstadoDetalle6 = 0
        Else
            Dim N As Integer

            ' Lin equals index + 1 while rows are only appended. For example, with two rows the
            ' new row gets Lin 3 at index 2. The edit path relies on this to map a clicked Lin
            ' back to Rows(Linea_6 - 1).
            N = detDsn.Rows.Count + 1

            Dim row As DataRow

            row = detDsn.NewRow

            row.Item("Lin") = N

            detDsn.Rows.Add(row)

            detDsn.Rows(N - 1).Item("CodProducto") = TextBox9.Tag
            detDsn.Rows(N - 1).Item("CodDsn") = TextBox21.Tag
            detDsn.Rows(N - 1).Item("Descripcion") = TextBox10.Text
            detDsn.Rows(N - 1).Item("ESN") = TextBox21.Text
            detDsn.Rows(N - 1).Item("Cantidad") = 1
            detDsn.Rows(N - 1).Item("CodSucursal") = TextBox35.Tag
        End If

    End Sub

    ''' <summary>
    ''' Replaces detDsn with a new, empty table of seven columns and returns no value. Lin is Int64
    ''' and the rest are strings, including Cantidad. The grid styles map columns by name, so the
    ''' order in which they are added does not affect display.
    ''' </summary>
    Private Function MakeTableDsn()

        detDsn = New DataTable("detDsn")
        Dim columnadsn, columnacodproducto, columnaesn As DataColumn
        Dim columnadescripcion, columnacantidad, columnalin, columnasucursal As DataColumn

        columnalin = New DataColumn("Lin", GetType(System.Int64))
        columnadsn = New DataColumn("CodDsn", GetType(System.String))
        columnacodproducto = New DataColumn("CodProducto", GetType(System.String))
        columnadescripcion = New DataColumn("Descripcion", GetType(System.String))
        columnaesn = New DataColumn("ESN", GetType(System.String))
        columnacantidad = New DataColumn("Cantidad", GetType(System.String))
        columnasucursal = New DataColumn("CodSucursal", GetType(System.String))

        detDsn.Columns.Add(columnalin)
        detDsn.Columns.Add(columnacodproducto)
        detDsn.Columns.Add(columnadsn)
        detDsn.Columns.Add(columnadescripcion)
        detDsn.Columns.Add(columnaesn)
        detDsn.Columns.Add(columnacantidad)
        detDsn.Columns.Add(columnasucursal)

    End Function

    ''' <summary>
    ''' Reads column 0 (Lin) of the clicked row into Linea_6 and loads that line for editing. A
    ''' click on a header or on empty space gives a row of -1; the Item call then throws, and the
    ''' empty Catch leaves the state as it was.
    ''' </summary>
    Private Sub dgDsn_MouseUp(ByVal sender As Object, _
             ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            Linea_6 = dgDsn.Item(myHitTestInfo.Row, 0)
            dgDsn.Select(myHitTestInfo.Row)
            CargarLineaDsn()
        Catch
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Copies the clicked row into the entry fields and sets EstadoDetalle6 = 2, so the next
    ''' CargarDsn overwrites this line instead of appending. TextBox10 is not reloaded, so an
    ''' overwrite takes whatever description it currently shows.
    ''' </summary>
    Private Sub CargarLineaDsn()
        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox21.Focus()
        EstadoDetalle6 = 2
    End Sub

    Private Sub pbAgregarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub

#End Region

#Region "Servicios "
    ''' <summary>
    ''' Opens the ESN panel for viewing only: TextBox21 is disabled and focus goes to Button4.
    ''' </summary>
    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub

    ''' <summary>
    ''' Disables the three "show" buttons together; HabilitarShow below re-enables the same three.
    ''' </summary>
    Private Sub DesHabilitarShow()
        cmdMostrarTPY.Enabled = False
        cmdMostrarSimcard.Enabled = False
        CmdMostrarESN.Enabled = False
    End Sub
    Private Sub HabilitarShow()
        cmdMostrarTPY.Enabled = True
        cmdMostrarSimcard.Enabled = True
        CmdMostrarESN.Enabled = True
    End Sub

#End Region

#Region " Procedimientos Generados Tabla SimCard  "

    ''' <summary>
    ''' Resolves the typed SIMCARD number to CODSIMCARD, limited to the branch in TextBox35.Tag,
    ''' estado 0 and the product in TextBox9.Tag. Doubling apostrophes keeps the quoted literal
    ''' intact. A Tag of 0 means no match; an empty box leaves the Tag unchanged.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        If TextBox19.Text.Trim.Length > 0 Then
            TextBox19.Tag = funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" & TextBox19.Text.Trim.Replace("'", "''") & _
                                  "' AND CODSUCURSAL = " & TextBox35.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " -----", _
                                  "", "")
            If TextBox19.Tag = 0 Then
                Mensajes("El SIMCARD " & TextBox19.Text.Trim & " no existe...")
                TextBox19.Focus()
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Leaving the phone box loads the SIM only when a SIM number has been typed.
    ''' </summary>
    Private Sub TextBox37_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox37.Validated
        If TextBox19.Text.Trim.Length > 0 Then
            CargarSimCard()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the phone box. '*' (42) opens the search dialog with the same branch,
    ''' estado and product limits. The pick comes back through the shared campo_clave_tablas and
    ''' campo_numero_tablas, where "0" means nothing was chosen. Handled keeps the asterisk from
    ''' being typed.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox37.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", _
                       "Buscar SIMCARD", "S.CODSUCURSAL = " _
                       & TextBox35.Tag & " AND S.ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----" & _
                       "AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> "0" Then
                TextBox19.Tag = Val(campo_clave_tablas)
                TextBox19.Text = campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter with no phone goes to Button6, which closes the panel; with a phone it goes to the add
    ''' button.
    ''' </summary>
    Private Sub TextBox37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim KeyAscii As Short

        KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TextBox37.Text.Trim.Length = 0 Then
                Button6.Focus()
            Else
                pbAgregarSimcard.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as CargarDsn, but for detSimcard with EstadoDetalle7, plus a phone-length check.
    ''' An empty SIM box only refocuses; unlike the ESN case, it does not close the panel.
    ''' </summary>
    Private Sub CargarSimCard()

        If TextBox19.Text.Trim.Length = 0 Then
            TextBox19.Focus()
            Exit Sub
        End If

        detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""

        ' The same per-product cap: rejected only when appending and the filtered count already
        ' equals CantidadAux.
        If detSimcard.DefaultView.Count = CantidadAux And EstadoDetalle7 = 0 Then
            Mensajes("La cantidad de SimCard cargada no puede superar a la Cantidad de la Venta...")
            TextBox19.Text = ""
            TextBox37.Text = ""
            TextBox19.Focus()
            detSimcard.DefaultView.RowFilter = ""
            dgSimcard.DataSource = detSimcard
            Exit Sub
        End If

        Dim I As Integer
        Dim index As Integer

        For I = 0 To detSimcard.Rows.Count - 1
            If TextBox19.Tag = detSimcard.Rows(I).Item("CodSimcard") Then
                Mensajes("SIMCARD ya fue cargado en el detalle...")
                TextBox19.Focus()
                Exit Sub
            End If
        Next

        ' The phone is optional. An empty box passes, 1 to 9 characters are rejected (for example
        ' "12345"), and 10 or more characters pass.
        If TextBox37.Text.Trim.Length > 0 And TextBox37.Text.Trim.Length < 10 Then
            Mensajes("El número de celular debe tener 10 digitos...")
            TextBox37.Focus()
            Exit Sub
        End If

        ' The filter is cleared only at this point, after every check. The duplicate and
        ' phone-length exits return with the product filter still on the view.
        detSimcard.DefaultView.RowFilter = ""

        MakeDataseSimCard()

        MakeStyleSimcard()

        dgSimcard.DataSource = detSimcard
        index = detSimcard.Rows.Count - 1
        Dim P As DataGridCell

        P = New DataGridCell(index, 0)
        dgSimcard.CurrentCell = P
        TextBox19.Text = ""
        TextBox37.Text = ""

        TextBox19.Focus()


    End Sub

    ''' <summary>
    ''' Writes the SIM entry. An empty table is rebuilt first. EstadoDetalle7 = 2 overwrites row
    ''' Linea_7 - 1 using Panel9.Tag as the product and resets both markers. Otherwise a row is
    ''' appended with Lin = count + 1.
    ''' </summary>
    Private Sub MakeDataseSimCard()

        If detSimcard.Rows.Count = 0 Then
            MakeTableSimcard()
        End If

        If EstadoDetalle7 = 2 Then
            detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = Panel9.Tag
            detSimcard.Rows(Linea_7 - 1).Item("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(Linea_7 - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1
            detSimcard.Rows(Linea_7 - 1).Item("NumTelefono") = TextBox37.Text
            detSimcard.Rows(Linea_7 - 1).Item("CodSucursal") = TextBox35.Tag
            Linea_7 = 0
            EstadoDetalle7 = 0
        Else
            Dim N As Integer

            N = detSimcard.Rows.Count + 1

            Dim row As DataRow

            row = detSimcard.NewRow

            row.Item("Lin") = N

            detSimcard.Rows.Add(row)

            detSimcard.Rows(N - 1).Item("CodProducto") = TextBox9.Tag
            detSimcard.Rows(N - 1).Item("CodSimcard") = TextBox19.Tag
            detSimcard.Rows(N - 1).Item("Descripcion") = TextBox10.Text
            detSimcard.Rows(N - 1).Item("NUMSIMCARD") = TextBox19.Text
            detSimcard.Rows(N - 1).Item("Cantidad") = 1
            detSimcard.Rows(N - 1).Item("NumTelefono") = TextBox37.Text
            detSimcard.Rows(N - 1).Item("CodSucursal") = TextBox35.Tag
        End If

    End Sub

    ''' <summary>
    ''' The table name "SimCard" must match the MappingName in MakeStyleSimcard, or the style is not
    ''' applied. The NUMSIMCARD column holds the SIM number and NumTelefono holds the phone.
    ''' </summary>
    Private Function MakeTableSimcard()

        detSimcard = New DataTable("SimCard")
        Dim columnasimcard, columnodproducto, columnatelefono As DataColumn
        Dim columnadescripcion, columnacantidad, columnalin, columnasucursal As DataColumn

        columnalin = New DataColumn("Lin", GetType(System.Int64))
        columnasimcard = New DataColumn("CodSimcard", GetType(System.String))
        columnodproducto = New DataColumn("CodProducto", GetType(System.String))
        columnadescripcion = New DataColumn("Descripcion", GetType(System.String))
        columnatelefono = New DataColumn("NUMSIMCARD", GetType(System.String))
        columnacantidad = New DataColumn("Cantidad", GetType(System.String))
        Dim columnacelular As DataColumn
        columnacelular = New DataColumn("NumTelefono", GetType(System.String))
        columnasucursal = New DataColumn("CodSucursal", GetType(System.String))

        detSimcard.Columns.Add(columnalin)
        detSimcard.Columns.Add(columnasimcard)
        detSimcard.Columns.Add(columnodproducto)
        detSimcard.Columns.Add(columnadescripcion)
        detSimcard.Columns.Add(columnatelefono)
        detSimcard.Columns.Add(columnacantidad)
        detSimcard.Columns.Add(columnacelular)
        detSimcard.Columns.Add(columnasucursal)

    End Function

    ''' <summary>
    ''' Builds the SIM grid style. CodProducto and Descripcion are hidden with width 0, and Número
    ''' takes the form width minus 510 (a 900-wide form gives 390). Existing styles are cleared
    ''' first, because a second style with the same MappingName is not accepted.
    ''' </summary>
    Private Function MakeStyleSimcard()
        'grid tableStyle
        Dim StyleSimcard As New DataGridTableStyle
        StyleSimcard.MappingName = "SimCard"

        StyleSimcard.AlternatingBackColor = Color.LightGray
        StyleSimcard.AllowSorting = False
        'creating column styles for the 6 columns
        Dim columnstyle As DataGridTextBoxColumn

        columnstyle = New DataGridTextBoxColumn()
        columnstyle.MappingName = "Lin"
        columnstyle.HeaderText = "Línea"
        columnstyle.Width = 50
        StyleSimcard.GridColumnStyles.Add(columnstyle)

        columnstyle = New DataGridTextBoxColumn()
        columnstyle.MappingName = "CodProducto"
        columnstyle.HeaderText = "CodProducto"
        columnstyle.Width = 0
        StyleSimcard.GridColumnStyles.Add(columnstyle)

        columnstyle = New DataGridTextBoxColumn()
        columnstyle.MappingName = "Descripcion"
        columnstyle.HeaderText = "Descripcion"
        columnstyle.Width = 0
        StyleSimcard.GridColumnStyles.Add(columnstyle)

        columnstyle = New DataGridTextBoxColumn()
        columnstyle.MappingName = "NUMSIMCARD"
        columnstyle.HeaderText = "Número"
        columnstyle.Width = Width - 510
        StyleSimcard.GridColumnStyles.Add(columnstyle)

        columnstyle = New DataGridTextBoxColumn()
        columnstyle.MappingName = "NumTelefono"
        columnstyle.HeaderText = "Telefono Nº"
        columnstyle.Width = 105
        StyleSimcard.GridColumnStyles.Add(columnstyle)

        columnstyle = New DataGridTextBoxColumn()
        columnstyle.MappingName = "Cantidad"
        columnstyle.HeaderText = "Cantidad"
        columnstyle.Width = 55
        StyleSimcard.GridColumnStyles.Add(columnstyle)

        StyleSimcard.SelectionBackColor = Color.PaleGreen

        dgSimcard.ReadOnly = True
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(StyleSimcard)

    End Function

    ''' <summary>
    ''' Opens the SIM panel for viewing only: both entry boxes are disabled and focus goes to
    ''' Button6.
    ''' </summary>
    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        Panel9.Visible = True
        Panel9.BringToFront()
        TextBox19.Enabled = False
        TextBox37.Enabled = False
        Button6.Focus()
    End Sub

    ''' <summary>
    ''' Closes the SIM panel. If cmdGrabar is enabled (editing), the panels are re-enabled and focus
    ''' returns to product entry; otherwise only Panel2 is re-enabled and focus goes to the modify
    ''' button.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Panel9.Visible = False
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Panel9.Visible = False
        Panel9.BringToFront()
        If cmdGrabar.Enabled = True Then
            HabilitarPaneles()
            TextBox9.Focus()
        Else
            Panel2.Enabled = True
            cmdModificar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Form-level shortcuts: Ctrl+Alt+C starts the calculator, F2/F3/F4 open the range, ESN and SIM
    ''' panels, F10 saves, F12 opens payment, F8 opens installments, and Escape closes a panel.
    ''' </summary>
    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Ejecutar Calculadora de Windows
        If e.Control = True And e.Alt = True And e.KeyCode = Windows.Forms.Keys.C Then
            Dim prc As New Process
            prc.StartInfo.FileName = "calc.exe"
            prc.StartInfo.Arguments = "  "
            prc.Start()
        End If

        If e.KeyCode = Windows.Forms.Keys.F2 Then
            HabilitarPaneles()
            Panel6.Visible = True
            Panel6.BringToFront()
            cmdSalirRango.Focus()
        End If

        ' F3 and F4 open their panels with the entry boxes disabled, the same as the show buttons.
        If e.KeyCode = Windows.Forms.Keys.F3 Then
            HabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If

        If e.KeyCode = Windows.Forms.Keys.F4 Then
            HabilitarPaneles()
            Panel9.Visible = True
            Panel9.BringToFront()
            TextBox19.Enabled = False
            TextBox37.Enabled = False
            Button6.Focus()
        End If

        ' Saves only when cmdGrabar is enabled; Exit Sub skips the remaining key checks.
        If e.KeyCode = Windows.Forms.Keys.F10 Then
            If cmdGrabar.Enabled Then
                cmdGrabar_Click(sender, e)
                Exit Sub
            End If
        End If

        ' Requires edit mode and RadioButton1. After cmdCobro the two validation handlers are run
        ' directly, passing the key arguments as plain EventArgs.
        If e.KeyCode = Windows.Forms.Keys.F12 Then
            If cmdGrabar.Enabled And RadioButton1.Checked Then
                cmdCobro_Click(sender, e)
                TextBox23_Validated(sender, e)
                TextBox24_Validated(sender, e)
                TxtMoneda28.Focus()
            End If
        End If

        ' Requires RadioButton2 and at least one payment row. If cuentacuota is above 0 after
        ' PrimerVencimiento, totals are built and the spinner is preset, with a count of 1 shown
        ' as 0. Otherwise the spinner gets focus with its first three characters selected for
        ' overtyping.
        If e.KeyCode = Windows.Forms.Keys.F8 Then
            If RadioButton2.Checked And detCobranza.Rows.Count > 0 Then
                DehabilitarPaneles()
                PrimerVencimiento()
                If cuentacuota > 0 Then
                    MakeTotalesCobranza()
                    If cuentacuota = 1 Then
                        NumericUpDown1.Value = New Decimal(0)
                    Else
                        NumericUpDown1.Value = cuentacuota
                    End If
                    btAceptar.Focus()
                Else
                    NumericUpDown1.Focus()
                    NumericUpDown1.Select(0, 3)
                End If
                Panel1.Visible = True
                ' Focus is set again after Panel1 becomes visible, because a control inside a
                ' hidden panel cannot take focus.
                If cuentacuota > 0 Then
                    btAceptar.Focus()
                Else
                    NumericUpDown1.Focus()
                    NumericUpDown1.Select(0, 3)
                End If
            End If
        End If

        ' Closes only the first visible panel, in the order 1, 3, 4, 5, 7, 6, 8, 9, 10, 11, so
        ' stacked panels take one press each. Panel4 also runs CapturarRangos in both modes, and
        ' Panel10 recounts product quantities only in edit mode.
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            If Panel1.Visible = True Then
                Panel1.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If
            ElseIf Panel3.Visible = True Then
                Panel3.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If
            ElseIf Panel4.Visible = True Then
                Panel4.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If
                CapturarRangos()
            ElseIf Panel5.Visible = True Then
                Panel5.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If
            ElseIf Panel7.Visible = True Then
                Panel7.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If
            ElseIf Panel6.Visible = True Then
                Panel6.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If
            ElseIf Panel8.Visible = True Then
                Panel8.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If
            ElseIf Panel9.Visible = True Then
                Panel9.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If
            ElseIf Panel10.Visible = True Then
                Panel10.Visible = False
                If cmdGrabar.Enabled Then
                    CargarCantidadesProducto()
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If

            ElseIf Panel11.Visible = True Then
                Panel11.Visible = False
                If cmdGrabar.Enabled Then
                    HabilitarPaneles()
                Else
                    Panel2.Enabled = True
                    cmdModificar.Focus()
                End If

            Else
            End If

        Else
        End If

    End Sub

    ''' <summary>
    ''' Cancels the ESN panel. It clears MostrarPanel and recounts quantities before focus returns
    ''' to product entry.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancelaresn.Click
        Panel10.Visible = False
        MostrarPanel = False
        CargarCantidadesProducto()

        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' ESN search limited to available equipment (estado 0) in the branch in TextBox17.Tag, unlike
    ''' the SIM search, which uses TextBox35. A pick fills the key into Tag and the ESN into Text.
    ''' </summary>
    Private Sub TextBox34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox34.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            cmdaceptaresn.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON E.CODPRODUCTO = P.CODPRODUCTO  LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA ", "P.DESPRODUCTO", "E.CODEQUIPO", "ESN", _
                       "Buscar ESN", "E.CODSUCURSAL = " & TextBox17.Tag & " AND E.ESTADO = 0  ---- ", _
                       "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> "0" Then
                TextBox34.Tag = Val(campo_clave_tablas)
                TextBox34.Text = campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed ESN to CODEQUIPO. A Tag of 0 means not found; a match goes straight to
    ''' AgregarEsn, so leaving the box with a valid ESN adds it.
    ''' </summary>
    Private Sub TextBox34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox34.Validated
        If TextBox34.Text.Trim.Length = 0 Then
            Exit Sub
        End If
        TextBox34.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox34.Text.Trim.Replace("'", "''") & _
                                              "' AND CODSUCURSAL = " & TextBox17.Tag & " AND ESTADO = 0  ----", _
                                              "", EmpCodigo)
        If TextBox34.Tag = 0 Then
            Mensajes("El  ESN " & TextBox34.Text.Trim & " no existe...")
            TextBox34.Focus()
        Else
            AgregarEsn()
        End If

    End Sub

    ''' <summary>
    ''' Adds the current product's code and barcode to the two parallel lists only once. They are
    ''' always added together, so index positions stay aligned. Each stored code is compared through
    ''' Val, so "015" matches a Tag of 15.
    ''' </summary>
    Private Sub VerificarCodProducto()
        Dim elemento As String

        Dim encontrado As Boolean = False

        For Each elemento In VectorProductoCodigo
            Dim resultado As Double
            resultado = Val(elemento)
            If resultado = TextBox9.Tag Then
                encontrado = True
                Exit For
            End If
        Next

        If Not encontrado Then
            VectorProductoCodigo.Add(TextBox9.Tag)
            VectorProductoBarra.Add(TextBox9.Text)
        End If
    End Sub

    ''' <summary>
    ''' Turns the ESN from TextBox34 into a detail line. It copies the ESN and its key into
    ''' TextBox21, looks up that equipment's product, and fills in the barcode and description. The
    ''' quantity in TxtMoneda34 (default 1) becomes the cap CantidadAux. EstadoDetalle6 is forced to
    ''' 0 so the line is always appended. For example, with a quantity of 2, a third ESN of the same
    ''' product is rejected.
    ''' </summary>
    Private Sub AgregarEsn()
        If TextBox34.Text.Trim.Length = 0 Then Exit Sub
        TextBox21.Text = TextBox34.Text
        TextBox21.Tag = TextBox34.Tag
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "EQUIPOSSTOCK", _
                                             "CODEQUIPO =  " & TextBox21.Tag & "----", "", EmpCodigo)
        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        If TxtMoneda34.Text = "" Then TxtMoneda34.Text = 1
        VerificarCodProducto()
        ' CantidadAux is set before CargarDsn because the cap check there reads it.
        CantidadAux = TxtMoneda34.Text
        EstadoDetalle6 = 0
        CargarDsn()
        dgEsn.DataSource = detDsn

        TextBox34.Text = ""
        ' Both entry boxes are emptied and the ESN grid style is reapplied, ready for the next
        ' scan.
        TextBox37.Text = ""
        MakeStyleESN()
        TextBox34.Focus()
    End Sub

#End Region

End Class
End Namespace
