' Loads, styles and edits a grid of per-client machine counters on a debit form, and handles the
' keyboard flow around it. Enter in txtTipoComprobante0 switches from Panel4 to Panel5 and either
' proposes the next number in txtTipoComprobante4 or focuses dgMaquina. Enter or validation in
' txtTipoComprobante4, and closing the MaqCliente dialog, all lead to CargarMaq. CargarMaq queries
' SentMaquinaDetalle for the client in txtCliente.Tag, binds dgMaquina, formats it and lets
' HabilitaAnt lock or unlock counter columns according to _Contador. The _ban flag stops the
' Validated handler from reloading again after a load. The remaining handlers move focus between
' rows of entry boxes with the arrow keys.
Imports Funcion.Funciones
Imports Compras
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a table style for a table named "dtMaquina" and installs it as the only style on
    ''' dgMaquinas; CargarGrilla calls it right before binding dtMaquina. The 27 columns are LIN,
    ''' COD, then one triplet per group of an ...AC column headed "Act", an ...AN column headed
    ''' "Ant" and a CAN column, with REAL placed after the first triplet.
    ''' </summary>
    Private Sub MakeDataStyleMaquina()
        Dim TextCol As DataGridTextBoxColumn
        Dim TableStyle As New DataGridTableStyle
        ' A DataGrid applies a table style only to a bound table whose TableName equals
        ' MappingName, so a table under any other name is shown without this layout.
        TableStyle.MappingName = "dtMaquina"

        TableStyle.AlternatingBackColor = Color.LightGray

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LIN"
        TextCol.HeaderText = "Nro"
        TextCol.Width = 50
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "COD"
        TextCol.HeaderText = "Cod"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTOAC"
        TextCol.HeaderText = "Act"
        TextCol.Width = 50
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTOAN"
        TextCol.HeaderText = "Ant"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTOCAN"
        TextCol.HeaderText = "CAN"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "REAL"
        TextCol.HeaderText = "Real"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)


        ' Later groups repeat the headers Act, Ant and CAN with one more trailing space per group
        ' ("Act", "Act ", "Act  " ...), so each header string is distinct while all of them look
        ' alike on screen.
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LARGOAC"
        TextCol.HeaderText = "Act "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LARGOAN"
        TextCol.HeaderText = "Ant "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LARGOCAN"
        TextCol.HeaderText = "CAN "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTADOAC"
        TextCol.HeaderText = "Act  "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTADOAN"
        TextCol.HeaderText = "Ant  "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTADO"
        TextCol.HeaderText = "CAN  "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CLECHEAC"
        TextCol.HeaderText = "Act   "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CLECHEAN"
        TextCol.HeaderText = "Ant   "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CLECHECAN"
        TextCol.HeaderText = "CAN   "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CAPUAC"
        TextCol.HeaderText = "Act    "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CAPUAN"
        TextCol.HeaderText = "Ant    "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CAPUCAN"
        TextCol.HeaderText = "CAN    "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CHOCOAC"
        TextCol.HeaderText = "Act     "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CHOCOAN"
        TextCol.HeaderText = "Ant     "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CHOCOCAN"
        TextCol.HeaderText = "CAN     "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LECHEAC"
        TextCol.HeaderText = "Act      "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LECHEAN"
        TextCol.HeaderText = "Ant      "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LECHECAN"
        TextCol.HeaderText = "CAN      "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "COCIDOAC"
        TextCol.HeaderText = "Act       "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "COCIDOAN"
        TextCol.HeaderText = "Ant       "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "COCIDOCAN"
        TextCol.HeaderText = "CAN       "
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TableStyle.SelectionBackColor = Color.PaleGreen
        ' Clearing first keeps exactly one style in the collection; DGStyle does the same, so
        ' whichever of the two ran last decides the layout of dgMaquinas.
        dgMaquinas.TableStyles.Clear()
        dgMaquinas.TableStyles.Add(TableStyle)
        ' DGStyle never sets the grid-wide ReadOnly, so after this method has run, dgMaquinas
        ' stays read-only even once DGStyle's style replaces this one.
        dgMaquinas.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Opens MaqCliente modally with the client's name, its Tag (the client code the queries here
    ''' filter on) and Label19's text, then disposes it and reloads the grid, so changes made in the
    ''' dialog show up without another key press.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim MaqCliente As New MaqCliente
        MaqCliente.TextBox1.Text = txtCliente.Text
        MaqCliente.TextBox1.Tag = txtCliente.Tag
        MaqCliente.Label2.Text = Label19.Text
        txtTipoComprobante4.Focus()
        MaqCliente.ShowDialog()
        MaqCliente.Dispose()
        ' Resetting _ban to 0 re-arms the reload in txtTipoComprobante4_Validated; CargarMaq,
        ' called just below, sets it back to 1 at once.
        _ban = 0
        txtTipoComprobante4.Focus()
        CargarMaq()
    End Sub
    ''' <summary>
    ''' Accepts only "*", Enter, Backspace and space; every other character is swallowed through
    ''' e.Handled. Enter, while cmdGrabar reads "&amp;Grabar", switches Panel4 for Panel5 and moves
    ''' the user on to the next step.
    ''' </summary>
    Private Sub txtTipoComprobante0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante0.KeyPress
        Dim iKeyAscii As Short = Asc(e.KeyChar)
        Dim zimbolo As String
        zimbolo = "*" & Chr(13) & Chr(8) & " "
        ' InStr gives 0 when the typed character is absent, e.g. typing "5" yields 0 and the key
        ' is rejected; iKeyAscii = 0 then acts only as the reject flag, because e.KeyChar itself
        ' is never changed.
        If InStr(zimbolo, Chr(iKeyAscii)) = 0 Then
            iKeyAscii = 0
        Else
            'enter
            If iKeyAscii = 13 Then
                ' The caption comparison includes the ampersand mnemonic marker, so it must match
                ' the button text exactly, character for character.
                If cmdGrabar.Text = "&Grabar" Then
                    Panel4.Visible = False
                    Panel5.Visible = True
                    ' With ControlBox off, the title bar loses its close, minimize and maximize
                    ' buttons while Panel5 is shown; Debitos_Resize also pins the width during
                    ' this state.
                    Me.ControlBox = False
                    ' ban, without underscore, is a separate member from the _ban used by the grid
                    ' loading; when it is 0 a new number is proposed, otherwise the first cell of
                    ' dgMaquina is selected for editing.
                    If ban = 0 Then
                        ' The proposal is one more than what Maximo returns for BOLETA over the
                        ' CLIENTES rows of the client whose code sits in txtCliente.Tag; if Maximo
                        ' returns 41, the box shows 42.
                        txtTipoComprobante4.Text = Principal.funcion.Maximo("BOLETA", "CLIENTES where codcliente = " & txtCliente.Tag) + 1
                        txtTipoComprobante4.Focus()
                    Else
                        dgMaquina.Rows(0).Cells(0).Selected = True
                        dgMaquina.Focus()
                    End If
                Else

                End If
            End If
        End If

        If iKeyAscii = 0 Then e.Handled = True
        ' Runs for every key press, accepted or rejected, so WinPopup1 is raised above its sibling
        ' controls again after the panel switch.
        WinPopup1.BringToFront()
    End Sub


    ''' <summary>
    ''' Filters keys against Principal.StringCadena in the same way as the handler above; Enter
    ''' sends focus to dgMaquina and loads the client's machines.
    ''' </summary>
    Private Sub txtTipoComprobante4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante4.KeyPress
        Dim iKeyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(iKeyAscii)) = 0 Then
            iKeyAscii = 0
        Else
            'enter
            If iKeyAscii = 13 Then
                ' Focusing the grid first can raise this box's Validated event, which calls
                ' CargarMaq itself while _ban is still 0; the explicit call below then loads once
                ' more.
                dgMaquina.Focus()
                CargarMaq()
            End If
        End If

        If iKeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' While Panel5 is visible, any change of width is undone back to 1150 pixels; assigning Width
    ''' can raise Resize again, but that pass finds 1150 already set and changes nothing. Height is
    ''' left free.
    ''' </summary>
    Private Sub Debitos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Panel5.Visible = True Then
            Me.Width = 1150
        End If
    End Sub


    ''' <summary>
    ''' Loads the client's machines into dtMaquina and binds them under the "dtMaquina" layout.
    ''' dtMaquina is refreshed even when dgMaquina is hidden or no client name is entered, but in
    ''' those cases the grid is neither bound nor cleared.
    ''' </summary>
    Private Sub CargarGrilla()
        dtMaquina = SentMaquinaDetalle.CargarMaquinaCliente(Principal.EmpCodigo, txtCliente.Tag, Principal.SucCodigo)

        If dgMaquina.Visible = True And txtCliente.Text <> "" Then
            If dtMaquina.Rows.Count <> 0 Then
                MakeDataStyleMaquina()
                dgMaquina.DataSource = dtMaquina
                Dim Columna As Integer
                Columna = dtMaquina.Rows.Count - 1
                Dim celdas1 As DataGridCell = New DataGridCell(Columna, 0)
            Else
                ' An empty result unbinds the grid, so rows of a previous client do not stay on
                ' screen.
                dgMaquina.DataSource = Nothing
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reloads only when the box holds text and _ban is 0. Because CargarMaq sets _ban to 1,
    ''' leaving the box again after a load does not query a second time until Button3_Click resets
    ''' the flag.
    ''' </summary>
    Private Sub txtTipoComprobante4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipoComprobante4.Validated
        If txtTipoComprobante4.Text = "" Then
        Else
            If _ban = 0 Then
                CargarMaq()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Queries the machines for the company, the client Tag and the branch into dtMaq and binds
    ''' them to dgMaquina. It then sets column widths, hides and colours some columns, and lets
    ''' HabilitaAnt decide which counter columns can be edited. Focus ends on cmdNuevo whether or
    ''' not anything was bound.
    ''' </summary>
    Private Sub CargarMaq()
        dtMaq = SentMaquinaDetalle.CargarMaquinaCliente(Principal.EmpCodigo, txtCliente.Tag, Principal.SucCodigo)
        ' Set before any focus change: cmdNuevo.Focus() at the end can raise txtTipoComprobante4's
        ' Validated, which would call this method again if _ban were still 0.
        _ban = 1
        If dgMaquina.Visible = True And txtCliente.Text <> "" Then
            If dtMaq.Rows.Count <> 0 Then
                DGStyle()
                dgMaquina.DataSource = dtMaq
                Dim Columna As Integer
                For i As Integer = 0 To dtMaq.Columns.Count - 1
                    ' The first two columns are narrowed to 32 pixels and locked; every other
                    ' column gets 50, including those hidden below.
                    If i <= 1 Then
                        dgMaquina.Columns(i).Width = 32
                        dgMaquina.Columns(i).ReadOnly = True
                    Else
                        dgMaquina.Columns(i).Width = 50
                    End If
                    ' Columns 5, 27 and 28 are hidden and locked; if dtMaq has 27 or fewer
                    ' columns, the loop never reaches index 27. In the column order of the table
                    ' styles, index 5 is REAL.
                    If i = 5 Or i = 27 Or i = 28 Then
                        dgMaquina.Columns(i).Visible = False
                        dgMaquina.Columns(i).ReadOnly = True

                    End If
                    dgMaquina.ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
                    dgMaquina.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 7.75, FontStyle.Bold)
                    ' The indices go 4, then 8 up to 26 in steps of three, one per group; in the
                    ' table-style order they are the CAN columns (CORTOCAN at 4, LARGOCAN at 8,
                    ' CORTADO at 11 ... COCIDOCAN at 26), which are painted yellow.
                    If i = 4 Or i = 8 Or i = 11 Or i = 14 Or i = 17 Or i = 20 Or i = 23 Or i = 26 Then
                        dgMaquina.Columns(i).DefaultCellStyle.BackColor = Color.Yellow

                    End If
                Next
                ' Runs after the loop so that its ReadOnly choice works on dgMaquina's columns as
                ' they stand once dtMaq is bound.
                HabilitaAnt()
                Columna = dtMaq.Rows.Count - 1
                Dim celdas1 As DataGridCell = New DataGridCell(Columna, 0)
            Else
                dgMaquina.DataSource = Nothing
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' _Contador 0 locks and 1 unlocks the column pairs 3-4, 7-8, 10-11 up to 25-26, which are the
    ''' Ant and CAN columns in the table-style order, and mirrors the choice in CheckBox1. Any other
    ''' value leaves both the columns and the checkbox unchanged. Columns 0, 1 and 5 are not
    ''' touched, so they keep the lock CargarMaq gave them.
    ''' </summary>
    Sub HabilitaAnt()
        If _Contador = 0 Then
            For i As Integer = 0 To dgMaquina.Columns.Count - 1
                If i = 3 Or i = 4 Or i = 7 Or i = 8 Or i = 10 Or i = 11 Or i = 13 Or i = 14 Or i = 16 Or i = 17 Or i = 19 Or i = 20 Or i = 22 Or i = 23 Or i = 25 Or i = 26 Then
                    dgMaquina.Columns(i).ReadOnly = True
                End If
            Next
            ' Assigning an integer to Checked converts it, so 0 becomes False here and 1 becomes
            ' True below.
            CheckBox1.Checked = 0
        ElseIf _Contador = 1 Then
            For i As Integer = 0 To dgMaquina.Columns.Count - 1
                If i = 3 Or i = 4 Or i = 7 Or i = 8 Or i = 10 Or i = 11 Or i = 13 Or i = 14 Or i = 16 Or i = 17 Or i = 19 Or i = 20 Or i = 22 Or i = 23 Or i = 25 Or i = 26 Then
                    dgMaquina.Columns(i).ReadOnly = False
                End If
            Next
            CheckBox1.Checked = 1
        End If
    End Sub
    ''' <summary>
    ''' Describes the same 27 columns as MakeDataStyleMaquina, but for a table named "Resultado".
    ''' The columns are 35 pixels wide, every one is marked editable, and the headers repeat Act,
    ''' Ant and CAN without trailing spaces.
    ''' </summary>
    Private Sub DGStyle()
        Dim TextCol As DataGridTextBoxColumn
        Dim TableStyle As New DataGridTableStyle

        ' Takes effect only for a bound table whose TableName is "Resultado"; tables under other
        ' names keep the default layout.
        TableStyle.MappingName = "Resultado"

        TableStyle.AlternatingBackColor = Color.LightGray

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LIN"
        TextCol.HeaderText = "Nro"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "COD"
        TextCol.HeaderText = "Cod"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        'corto
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTOAC"
        TextCol.HeaderText = "Act"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTOAN"
        TextCol.HeaderText = "Ant"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTOCAN"
        TextCol.HeaderText = "CAN"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "REAL"
        TextCol.HeaderText = "Real"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        'largo
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LARGOAC"
        TextCol.HeaderText = "Act"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LARGOAN"
        TextCol.HeaderText = "Ant"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LARGOCAN"
        TextCol.HeaderText = "CAN"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        'cortado
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTADOAC"
        TextCol.HeaderText = "Act"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTADOAN"
        TextCol.HeaderText = "Ant"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CORTADOCAN"
        TextCol.HeaderText = "CAN"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        'cleche
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CLECHEAC"
        TextCol.HeaderText = "Act"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CLECHEAN"
        TextCol.HeaderText = "Ant"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CLECHECAN"
        TextCol.HeaderText = "CAN"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        'capu
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CAPUAC"
        TextCol.HeaderText = "Act"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CAPUAN"
        TextCol.HeaderText = "Ant"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CAPUCAN"
        TextCol.HeaderText = "CAN"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        'choco

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CHOCOAC"
        TextCol.HeaderText = "Act"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CHOCOAN"
        TextCol.HeaderText = "Ant"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CHOCOCAN"
        TextCol.HeaderText = "CAN"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        'leche
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LECHEAC"
        TextCol.HeaderText = "Act"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LECHEAN"
        TextCol.HeaderText = "Ant"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LECHECAN"
        TextCol.HeaderText = "CAN"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        'cocido
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "COCIDOAC"
        TextCol.HeaderText = "Act"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "COCIDOAN"
        TextCol.HeaderText = "Ant"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "COCIDOCAN"
        TextCol.HeaderText = "CAN"
        TextCol.Width = 35
        TextCol.ReadOnly = False
        TableStyle.GridColumnStyles.Add(TextCol)

        ' Clear then Add leaves this as the single style, replacing the one from
        ' MakeDataStyleMaquina if that ran earlier.
        TableStyle.SelectionBackColor = Color.PaleGreen
        dgMaquinas.TableStyles.Clear()
        dgMaquinas.TableStyles.Add(TableStyle)
    End Sub
    ''' <summary>
    ''' Each of these arrow-key handlers treats the boxes in its Handles list as one row. Down sends
    ''' focus to the lead box of the next row and Up to the lead box of the row above, whichever box
    ''' of the row had focus. Other keys pass through to the box, since e.Handled is never set. For
    ''' this row, Up returns to txtTipoComprobante0.
    ''' </summary>
    Private Sub Contador_KeyDownNescafe(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda32.KeyDown, TxtMoneda33.KeyDown, TxtMoneda34.KeyDown, TxtMoneda36.KeyDown, TxtMoneda37.KeyDown, TxtMoneda38.KeyDown, TxtMoneda39.KeyDown, TxtMoneda40.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda42.Focus()
            Case Keys.Up
                txtTipoComprobante0.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Down goes to TxtMoneda53 and Up to TxtMoneda32, the lead boxes of the neighbouring rows.
    ''' </summary>
    Private Sub Contador_KeyDownBelen(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda42.KeyDown, TxtMoneda43.KeyDown, TxtMoneda44.KeyDown, TxtMoneda45.KeyDown, TxtMoneda46.KeyDown, TxtMoneda47.KeyDown, TxtMoneda48.KeyDown, TxtMoneda49.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda53.Focus()
            Case Keys.Up
                TxtMoneda32.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Down jumps to TxtMoneda154, where this chain of rows and the chain led by TxtMoneda17 meet.
    ''' </summary>
    Private Sub Contador_KeyDownGrano(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda53.KeyDown, TxtMoneda54.KeyDown, TxtMoneda55.KeyDown, TxtMoneda56.KeyDown, TxtMoneda57.KeyDown, TxtMoneda58.KeyDown, TxtMoneda59.KeyDown, TxtMoneda60.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda154.Focus()
            Case Keys.Up
                TxtMoneda42.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' TxtMoneda17 shares this Down target, so Up from these boxes returns to TxtMoneda17 in the
    ''' same row; only TxtMoneda17 itself moves Up to txtTipoComprobante0.
    ''' </summary>
    Private Sub _KeyDownNescafe(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda172.KeyDown, TxtMoneda173.KeyDown, TxtMoneda174.KeyDown, TxtMoneda175.KeyDown, TxtMoneda176.KeyDown, TxtMoneda177.KeyDown, TxtMoneda178.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda41.Focus()
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Lead box of the row formed with the boxes of _KeyDownNescafe; Up leaves the chain for
    ''' txtTipoComprobante0.
    ''' </summary>
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda41.Focus()
            Case Keys.Up
                txtTipoComprobante0.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Same pattern with TxtMoneda41 as lead box: Down to TxtMoneda50, Up to TxtMoneda17 in the row
    ''' above.
    ''' </summary>
    Private Sub _KeyDownBelen(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda158.KeyDown, TxtMoneda159.KeyDown, TxtMoneda160.KeyDown, TxtMoneda161.KeyDown, TxtMoneda162.KeyDown, TxtMoneda163.KeyDown, TxtMoneda164.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda50.Focus()
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TxtMoneda41_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda41.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda50.Focus()
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' TxtMoneda50 has the same Down and Up targets, so it acts as the lead box of this row; Down
    ''' goes on to TxtMoneda154.
    ''' </summary>
    Private Sub _KeyDownGrano(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda165.KeyDown, TxtMoneda166.KeyDown, TxtMoneda167.KeyDown, TxtMoneda168.KeyDown, TxtMoneda169.KeyDown, TxtMoneda170.KeyDown, TxtMoneda171.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda154.Focus()
            Case Keys.Up
                TxtMoneda41.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TxtMoneda50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda50.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda154.Focus()
            Case Keys.Up
                TxtMoneda41.Focus()
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Up returns to TxtMoneda50, so a user who arrived from the row ending in TxtMoneda60 and
    ''' presses Up lands in the other chain.
    ''' </summary>
    Private Sub TxtMoneda154_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda154.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda66.Focus()
            Case Keys.Up
                TxtMoneda50.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Down goes to TxtMoneda66 and Up back to TxtMoneda154.
    ''' </summary>
    Private Sub Agregados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda61.KeyDown, TxtMoneda156.KeyDown, TxtMoneda179.KeyDown, TxtMoneda181.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda66.Focus()
            Case Keys.Up
                TxtMoneda154.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Down also reaches TxtMoneda66, but Up goes to TxtMoneda50, skipping TxtMoneda154 on the way
    ''' up.
    ''' </summary>
    Private Sub PrecioAgregados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda180.KeyDown, TxtMoneda155.KeyDown, TxtMoneda157.KeyDown, TxtMoneda182.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda66.Focus()
            Case Keys.Up
                TxtMoneda50.Focus()
            Case Else
        End Select
    End Sub

End Class
End Namespace
