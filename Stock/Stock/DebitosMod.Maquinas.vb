' Loads the chosen client's machine rows into the dgMaquina grid, styles the grids, and moves
' keyboard focus through the entry fields of the DebitosMod form. Rows come from
' SentMaquinaDetalle.CargarMaquinaCliente, keyed by company, the client code in TextBox2.Tag, and
' branch. CargarMaq binds the result, sizes and locks columns, then HabilitaAnt locks or opens a
' fixed set of paired columns according to _Contador. The _ban field controls reloads: CargarMaq
' sets it to 1, Button3_Click resets it to 0 after its dialog, and TextBox34_Validated reloads
' only while it is 0. The KeyDown handlers link groups of TxtMoneda fields into Up and Down arrow
' chains.
Imports WinPopup

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a table style of 27 text columns: LIN, COD, a first Act/Ant/CAN triplet, REAL, then
    ''' seven more triplets. It installs the style on dgMaquinas and makes that whole grid
    ''' read-only. CargarGrilla calls it before binding.
    ''' </summary>
    Private Sub MakeDataStyleMaquina()

        Dim ts1 As New DataGridTableStyle
        ' A DataGrid applies a table style only when MappingName equals the TableName of the bound
        ' DataTable, so this must match the name of the table that is bound.
        ts1.MappingName = "dtMaquina"
        ts1.AlternatingBackColor = Color.LightGray

        Dim Col As New DataGridTextBoxColumn

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LIN"
        Col.HeaderText = "Nro"
        Col.Width = 50
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "COD"
        Col.HeaderText = "Cod"
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTOAC"
        Col.HeaderText = "Act"
        Col.Width = 50
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTOAN"
        Col.HeaderText = "Ant"
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTOCAN"
        Col.HeaderText = "CAN"
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "REAL"
        Col.HeaderText = "Real"
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LARGOAC"
        ' Repeated labels get one more trailing space per triplet. Each Act, Ant and CAN header
        ' string is therefore distinct, though they look the same on screen.
        Col.HeaderText = "Act "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LARGOAN"
        Col.HeaderText = "Ant "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LARGOCAN"
        Col.HeaderText = "CAN "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTADOAC"
        Col.HeaderText = "Act  "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTADOAN"
        Col.HeaderText = "Ant  "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        ' This triplet's CAN column maps to CORTADO, while DGStyle maps the same position to
        ' CORTADOCAN, so the two styles expect different column names here.
        Col.MappingName = "CORTADO"
        Col.HeaderText = "CAN  "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CLECHEAC"
        Col.HeaderText = "Act   "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CLECHEAN"
        Col.HeaderText = "Ant   "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CLECHECAN"
        Col.HeaderText = "CAN   "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CAPUAC"
        Col.HeaderText = "Act    "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CAPUAN"
        Col.HeaderText = "Ant    "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CAPUCAN"
        Col.HeaderText = "CAN    "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CHOCOAC"
        Col.HeaderText = "Act     "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CHOCOAN"
        Col.HeaderText = "Ant     "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CHOCOCAN"
        Col.HeaderText = "CAN     "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LECHEAC"
        Col.HeaderText = "Act      "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LECHEAN"
        Col.HeaderText = "Ant      "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LECHECAN"
        Col.HeaderText = "CAN      "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "COCIDOAC"
        Col.HeaderText = "Act       "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "COCIDOAN"
        Col.HeaderText = "Ant       "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "COCIDOCAN"
        Col.HeaderText = "CAN       "
        Col.Width = 50
        ts1.GridColumnStyles.Add(Col)

        ts1.SelectionBackColor = Color.PaleGreen
        ' Clearing first leaves only this style on dgMaquinas. DGStyle clears the same collection,
        ' so whichever of the two ran last decides the layout.
        dgMaquinas.TableStyles.Clear()
        dgMaquinas.TableStyles.Add(ts1)
        ' Unlike DGStyle, this also sets ReadOnly on the grid as a whole, not only on individual
        ' column styles.
        dgMaquinas.ReadOnly = True


    End Sub

    ''' <summary>
    ''' Opens MaqCliente modally, passing it the client's name and code from TextBox2 and the
    ''' caption of Label19. When it closes, the machine grid is reloaded so any changes made in the
    ''' dialog show up.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim FormularioProd As New MaqCliente
        FormularioProd.TextBox1.Text = TextBox2.Text
        FormularioProd.TextBox1.Tag = TextBox2.Tag
        FormularioProd.Label2.Text = Label19.Text
        TextBox34.Focus()
        FormularioProd.ShowDialog()
        ' Resetting the flag before CargarMaq is only momentary, because CargarMaq sets it back to
        ' 1 at once.
        _ban = 0
        ' TextBox34 gets focus before the reload. CargarMaq then moves focus to cmdNuevo, which
        ' lets TextBox34's Validated event fire. Because _ban is already 1 by then, that handler
        ' does not load the grid a second time.
        TextBox34.Focus()
        CargarMaq()



    End Sub

    ''' <summary>
    ''' Filters the keys typed into TextBox30. Enter, pressed while the form is in save mode,
    ''' switches to the Panel5 entry view and either proposes a new number or jumps into the machine
    ''' grid.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim txtCadena As String '---ponemos aqui la expresion
        ' Allowed keys are '*', Enter (13), Backspace (8) and space. Any other character sets
        ' KeyAscii to 0 and is swallowed by e.Handled at the end.
        txtCadena = Chr(42) & Chr(13) & Chr(8) & Chr(32)
        If InStr(txtCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter acts only while cmdGrabar shows the "&Grabar" caption. It swaps Panel4 for
                ' Panel5 and removes the title-bar control box, which takes away the close,
                ' minimize and maximize buttons while this view is open.
                If cmdGrabar.Text = "&Grabar" Then
                    Me.Panel4.Visible = False
                    Me.Panel5.Visible = True
                    Me.ControlBox = False
                    ' This reads ban, a different field from the _ban flag that controls reloads
                    ' elsewhere in this file.
                    If ban = 0 Then
                        ' Adds one to the value Principal.funcion.Maximo returns for BOLETA over
                        ' this client's rows; for example, 17 gives 18. The client code is
                        ' concatenated from TextBox2.Tag directly into the condition text.
                        Me.TextBox34.Text = Principal.funcion.Maximo("BOLETA", "CLIENTES where codcliente = " & TextBox2.Tag) + 1

                        Me.TextBox34.Focus()
                    Else
                        ' Editing otherwise starts at the grid's first cell, so dgMaquina must
                        ' have a row 0 at this point.
                        Me.dgMaquina.Rows(0).Cells(0).Selected = True
                        Me.dgMaquina.Focus()
                    End If
                Else

                End If
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
        ' Runs on every key press, allowed or not, and keeps WinPopup1 at the front of the
        ' z-order.
        WinPopup1.BringToFront()

    End Sub

    ''' <summary>
    ''' Accepts only the characters listed in Principal.StringCadena. Enter requests grid focus and
    ''' then reloads, but CargarMaq finishes by focusing cmdNuevo, so that is where focus ends up.
    ''' </summary>
    Private Sub TextBox34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox34.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

                dgMaquina.Focus()
                CargarMaq()

            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' While Panel5 is showing, the width is pinned to 1150 pixels. Setting it to the value it
    ''' already has causes no further change.
    ''' </summary>
    Private Sub Debitos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Panel5.Visible Then
            Me.Width = 1150
        End If
    End Sub



    ''' <summary>
    ''' Does the same load as CargarMaq but into dtMaquina, styled by MakeDataStyleMaquina. It does
    ''' no column sizing, no _ban update, and no HabilitaAnt pass.
    ''' </summary>
    Private Sub CargarGrilla()
        ' The query runs before the visibility and client checks, so dtMaquina is refreshed even
        ' when nothing ends up bound.
        dtMaquina = SentMaquinaDetalle.CargarMaquinaCliente(Principal.EmpCodigo, TextBox2.Tag, Principal.SucCodigo)
        If dgMaquina.Visible = True And TextBox2.Text <> "" Then
            If dtMaquina.Rows.Count = 0 Then
                ' An empty result unbinds the grid instead of showing an empty table.
                dgMaquina.DataSource = Nothing
            Else
                MakeDataStyleMaquina()

                dgMaquina.DataSource = dtMaquina
                Dim filaactiva As Integer
                Dim columnaactiva As Integer
                filaactiva = dtMaquina.Rows.Count - 1
                columnaactiva = 0
                Dim cellActual As New DataGridCell(filaactiva, columnaactiva)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reloads when TextBox34 loses focus with text in it, but only if no load has happened since
    ''' _ban was last reset to 0.
    ''' </summary>
    Private Sub TextBox34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox34.Validated
        If TextBox34.Text <> "" Then
            If _ban = 0 Then
                CargarMaq()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fetches the client's machines into dtMaq, binds them to dgMaquina, and sets column widths,
    ''' visibility and read-only flags. HabilitaAnt then applies the editing mode for the paired
    ''' columns.
    ''' </summary>
    Private Sub CargarMaq()
        dtMaq = SentMaquinaDetalle.CargarMaquinaCliente(Principal.EmpCodigo, TextBox2.Tag, Principal.SucCodigo)
        ' Set before the visibility checks, so the flag becomes 1 even when the grid stays
        ' unbound. That is what stops the Validated handler from loading again.
        _ban = 1
        If dgMaquina.Visible = True And TextBox2.Text <> "" Then
            If dtMaq.Rows.Count = 0 Then
                dgMaquina.DataSource = Nothing
            Else
                ' DGStyle targets dgMaquinas, not the dgMaquina grid bound on the next line.
                DGStyle()

                dgMaquina.DataSource = dtMaq
                Dim filaactiva As Integer
                Dim columnaactiva As Integer
                Dim x As Integer
                ' The loop runs to the table's column count but indexes dgMaquina.Columns
                ' directly. It relies on the grid having generated one column per table column, in
                ' the same order.
                For x = 0 To dtMaq.Columns.Count - 1
                    ' Columns 0 and 1 become 32 pixels wide and read-only. All other columns get a
                    ' width of 50.
                    If x <= 1 Then
                        dgMaquina.Columns(x).Width = 32
                        dgMaquina.Columns(x).ReadOnly = True
                    Else
                        dgMaquina.Columns(x).Width = 50
                    End If

                    ' Columns 5, 27 and 28 are hidden and locked. If the table has fewer than 29
                    ' columns, indices 27 and 28 are never reached.
                    If x = 5 Or x = 27 Or x = 28 Then
                        dgMaquina.Columns(x).Visible = False
                        dgMaquina.Columns(x).ReadOnly = True
                    End If
                    ' The fonts are reassigned on every pass, with the same result as setting them
                    ' once.
                    dgMaquina.ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8.25!)
                    dgMaquina.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 7.75!, FontStyle.Bold)
                    If x = 4 Or x = 8 Or x = 11 Or x = 14 Or x = 17 Or x = 20 Or x = 23 Or x = 26 Then

                    End If
                Next
                ' Runs after the loop. Its column list never includes 0, 1, 5, 27 or 28, so the
                ' locks set above stay in place whatever the value of _Contador.
                HabilitaAnt()

                filaactiva = dtMaq.Rows.Count - 1
                columnaactiva = 0
                Dim cellActual As New DataGridCell(filaactiva, columnaactiva)
            End If
        End If


        ' Runs on every path, including when nothing was loaded or the grid was hidden.
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Switches sixteen columns of dgMaquina between locked and editable, and mirrors the state in
    ''' CheckBox1. With _Contador = 0 they are locked and the box is cleared. With _Contador = 1
    ''' they are editable and the box is checked. Any other value changes nothing.
    ''' </summary>
    Public Sub HabilitaAnt()
        If _Contador = 0 Then
            For i As Integer = 0 To dgMaquina.Columns.Count - 1
                ' The indices are 3 and 4, then 7 and 8, then pairs three apart (10/11, 13/14 and
                ' so on up to 25/26). Columns 2, 5, 6, 9, 12, 15, 18, 21 and 24 are never touched.
                If i = 3 Or i = 4 Or i = 7 Or i = 8 Or i = 10 Or i = 11 Or i = 13 Or i = 14 Or i = 16 Or i = 17 Or i = 19 Or i = 20 Or i = 22 Or i = 23 Or i = 25 Or i = 26 Then
                    dgMaquina.Columns(i).ReadOnly = True
                End If
            Next
            CheckBox1.Checked = False
        ElseIf _Contador = 1 Then
            ' Enabling affects only the same sixteen indices, so the columns CargarMaq locked stay
            ' read-only.
            For i As Integer = 0 To dgMaquina.Columns.Count - 1
                If i = 3 Or i = 4 Or i = 7 Or i = 8 Or i = 10 Or i = 11 Or i = 13 Or i = 14 Or i = 16 Or i = 17 Or i = 19 Or i = 20 Or i = 22 Or i = 23 Or i = 25 Or i = 26 Then

                    dgMaquina.Columns(i).ReadOnly = False
                End If
            Next
            CheckBox1.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' Builds a variant of MakeDataStyleMaquina's style. It uses mapping name Resultado, 35-pixel
    ''' columns, every column flagged editable, unpadded headers, and CORTADOCAN instead of CORTADO.
    ''' It does not set the grid-level ReadOnly.
    ''' </summary>
    Private Sub DGStyle()

        Dim ts1 As New DataGridTableStyle
        ' Only a bound table whose TableName is Resultado picks up this style.
        ts1.MappingName = "Resultado"
        ts1.AlternatingBackColor = Color.LightGray

        Dim Col As New DataGridTextBoxColumn

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LIN"
        Col.HeaderText = "Nro"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "COD"
        Col.HeaderText = "Cod"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTOAC"
        Col.HeaderText = "Act"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTOAN"
        Col.HeaderText = "Ant"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTOCAN"
        Col.HeaderText = "CAN"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "REAL"
        Col.HeaderText = "Real"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LARGOAC"
        Col.HeaderText = "Act"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LARGOAN"
        Col.HeaderText = "Ant"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LARGOCAN"
        Col.HeaderText = "CAN"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTADOAC"
        Col.HeaderText = "Act"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTADOAN"
        Col.HeaderText = "Ant"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CORTADOCAN"
        Col.HeaderText = "CAN"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CLECHEAC"
        Col.HeaderText = "Act"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CLECHEAN"
        Col.HeaderText = "Ant"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CLECHECAN"
        Col.HeaderText = "CAN"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CAPUAC"
        Col.HeaderText = "Act"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CAPUAN"
        Col.HeaderText = "Ant"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CAPUCAN"
        Col.HeaderText = "CAN"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CHOCOAC"
        Col.HeaderText = "Act"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)


        Col = New DataGridTextBoxColumn
        Col.MappingName = "CHOCOAN"
        Col.HeaderText = "Ant"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CHOCOCAN"
        Col.HeaderText = "CAN"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)


        Col = New DataGridTextBoxColumn
        Col.MappingName = "LECHEAC"
        Col.HeaderText = "Act"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LECHEAN"
        Col.HeaderText = "Ant"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "LECHECAN"
        Col.HeaderText = "CAN"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)


        Col = New DataGridTextBoxColumn
        Col.MappingName = "COCIDOAC"
        Col.HeaderText = "Act"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "COCIDOAN"
        Col.HeaderText = "Ant"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "COCIDOCAN"
        Col.HeaderText = "CAN"
        Col.Width = 35
        Col.ReadOnly = False
        ts1.GridColumnStyles.Add(Col)


        ts1.SelectionBackColor = Color.PaleGreen
        dgMaquinas.TableStyles.Clear()
        dgMaquinas.TableStyles.Add(ts1)

    End Sub

    ''' <summary>
    ''' Arrow keys for the first group, TxtMoneda32 to 40 without 35. Down jumps to TxtMoneda42, the
    ''' head of the next group, and Up goes to TextBox30. Other keys are ignored here.
    ''' </summary>
    Private Sub Contador_KeyDownNescafe(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda38.KeyDown, TxtMoneda39.KeyDown, TxtMoneda40.KeyDown, TxtMoneda37.KeyDown, TxtMoneda36.KeyDown, TxtMoneda34.KeyDown, TxtMoneda33.KeyDown, TxtMoneda32.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda42.Focus()
            Case Keys.Up
                TextBox30.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Second group, TxtMoneda42 to 49. Down goes to TxtMoneda53 and Up to TxtMoneda32. The target
    ''' is always the first field of the neighbouring group, whichever field had focus.
    ''' </summary>
    Private Sub Contador_KeyDownBelen(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda49.KeyDown, TxtMoneda48.KeyDown, TxtMoneda47.KeyDown, TxtMoneda46.KeyDown, TxtMoneda45.KeyDown, TxtMoneda44.KeyDown, TxtMoneda43.KeyDown, TxtMoneda42.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda53.Focus()
            Case Keys.Up
                TxtMoneda32.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Third group, TxtMoneda53 to 60. Down leaves this chain for TxtMoneda154, and Up returns to
    ''' TxtMoneda42.
    ''' </summary>
    Private Sub Contador_KeyDownGrano(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda60.KeyDown, TxtMoneda59.KeyDown, TxtMoneda58.KeyDown, TxtMoneda57.KeyDown, TxtMoneda56.KeyDown, TxtMoneda55.KeyDown, TxtMoneda54.KeyDown, TxtMoneda53.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda154.Focus()
            Case Keys.Up
                TxtMoneda42.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Starts a second chain. From TxtMoneda172 to 178, Down goes to TxtMoneda41 and Up to
    ''' TxtMoneda17, which heads this group.
    ''' </summary>
    Private Sub _KeyDownNescafe(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda178.KeyDown, TxtMoneda177.KeyDown, TxtMoneda176.KeyDown, TxtMoneda175.KeyDown, TxtMoneda174.KeyDown, TxtMoneda173.KeyDown, TxtMoneda172.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda41.Focus()
            Case Keys.Up
                TxtMoneda17.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The head of the second chain behaves like its group for Down, but Up leaves the chain for
    ''' TextBox30.
    ''' </summary>
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda41.Focus()
            Case Keys.Up
                TextBox30.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TxtMoneda158 to 164 use the same targets as TxtMoneda41: Down to 50 and Up to 17.
    ''' </summary>
    Private Sub _KeyDownBelen(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda164.KeyDown, TxtMoneda163.KeyDown, TxtMoneda162.KeyDown, TxtMoneda161.KeyDown, TxtMoneda160.KeyDown, TxtMoneda159.KeyDown, TxtMoneda158.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda50.Focus()
            Case Keys.Up
                TxtMoneda17.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda41_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda41.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda50.Focus()
            Case Keys.Up
                TxtMoneda17.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TxtMoneda165 to 171 go Down to 154, like TxtMoneda50. Their Up goes to 50 itself, whereas 50
    ''' goes Up to 41.
    ''' </summary>
    Private Sub _KeyDownGrano(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda171.KeyDown, TxtMoneda170.KeyDown, TxtMoneda169.KeyDown, TxtMoneda168.KeyDown, TxtMoneda167.KeyDown, TxtMoneda166.KeyDown, TxtMoneda165.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda154.Focus()
            Case Keys.Up
                TxtMoneda50.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda50.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda154.Focus()
            Case Keys.Up
                TxtMoneda41.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Both chains meet here, since the first chain's third group and the second chain's 50 both go
    ''' Down to 154. Up from 154 always goes to TxtMoneda50.
    ''' </summary>
    Private Sub TxtMoneda154_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda154.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda66.Focus()
            Case Keys.Up
                TxtMoneda50.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TxtMoneda156, 61, 179 and 181 go Down to TxtMoneda66 and Up to TxtMoneda154.
    ''' </summary>
    Private Sub Agregados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda156.KeyDown, TxtMoneda61.KeyDown, TxtMoneda179.KeyDown, TxtMoneda181.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda66.Focus()
            Case Keys.Up
                TxtMoneda154.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' These share Agregados_KeyDown's Down target, but Up skips 154 and lands on TxtMoneda50.
    ''' </summary>
    Private Sub PrecioAgregados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda155.KeyDown, TxtMoneda180.KeyDown, TxtMoneda182.KeyDown, TxtMoneda157.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda66.Focus()
            Case Keys.Up
                TxtMoneda50.Focus()
        End Select
    End Sub
End Class
End Namespace
