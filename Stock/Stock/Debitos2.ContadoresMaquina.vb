' Loads a client's machines with their counter readings into the dgMaquina grid, formats the
' grid's columns, and moves focus between the counter entry fields with the arrow keys. Pressing
' Enter in TextBox30 while cmdGrabar reads "&Grabar" switches to Panel5. It then either proposes
' the next BOLETA number in TextBox34 or sends focus to the grid. Enter or validation in TextBox34
' and closing the MaqCliente dialog all call CargarMaq. CargarMaq queries SentMaquinaDetalle, sets
' widths, visibility and colours, and then lets HabilitaAnt lock or unlock the paired columns
' according to _Contador. The _ban flag stops TextBox34_Validated from reloading after a load has
' already run.
Imports BD.BD
Imports TxtMoneda
Imports Stock.Funcion
Imports SentClientesCtaBancaria
Imports sentLimiteCredito
Imports System.Drawing.Printing
Imports SentMaquinas

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a DataGridTableStyle of 27 text columns at width 50, in three-column groups (Act,
    ''' Ant, CAN) per counter after LIN, COD and REAL. It installs the style on dgMaquinas,
    ''' replacing any style already there. CargarGrilla calls it before binding dtMaquina.
    ''' </summary>
    Private Sub MakeDataStyleMaquina()
        'Create Table Style for the grid 
        Dim GridStyle As New DataGridTableStyle
        ' A DataGrid uses a table style only when the bound DataTable's TableName equals this
        ' MappingName. With any other table name, the grid falls back to its default columns.
        GridStyle.MappingName = "dtMaquina"
        GridStyle.AlternatingBackColor = Color.LightGray

        'Column style for the LIN Column

        Dim Col As New DataGridTextBoxColumn
        With Col
            .MappingName = "LIN"
            .HeaderText = "Nro"
            .Width = 50
            .ReadOnly = False

        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for the COD Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "COD"
            .HeaderText = "Cod"
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTOAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTOAC"
            .HeaderText = "Act"
            .Width = 50
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTOAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTOAN"
            .HeaderText = "Ant"
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTOCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTOCAN"
            .HeaderText = "CAN"
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for REAL Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "REAL"
            .HeaderText = "Real"
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LARGOAC Column
        Col = New DataGridTextBoxColumn
        ' Each group repeats the labels Act/Ant/CAN, padded with one more trailing space per
        ' group. The header strings therefore differ from each other while looking the same on
        ' screen.
        With Col
            .MappingName = "LARGOAC"
            .HeaderText = "Act "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LARGOAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LARGOAN"
            .HeaderText = "Ant "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LARGOCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LARGOCAN"
            .HeaderText = "CAN "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTADOAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTADOAC"
            .HeaderText = "Act  "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTADOAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTADOAN"
            .HeaderText = "Ant  "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTADOCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTADO"
            .HeaderText = "CAN  "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CLECHEAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CLECHEAC"
            .HeaderText = "Act   "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CLECHEAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CLECHEAN"
            .HeaderText = "Ant   "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CLECHECAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CLECHECAN"
            .HeaderText = "CAN   "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CAPUAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CAPUAC"
            .HeaderText = "Act    "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CAPUAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CAPUAN"
            .HeaderText = "Ant    "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CAPUCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CAPUCAN"
            .HeaderText = "CAN    "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CHOCOAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CHOCOAC"
            .HeaderText = "Act     "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CHOCOAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CHOCOAN"
            .HeaderText = "Ant     "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CHOCOCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CHOCOCAN"
            .HeaderText = "CAN     "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LECHEAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LECHEAC"
            .HeaderText = "Act      "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LECHEAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LECHEAN"
            .HeaderText = "Ant      "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LECHECAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LECHECAN"
            .HeaderText = "CAN      "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for COCIDOAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "COCIDOAC"
            .HeaderText = "Act       "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for COCIDOAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "COCIDOAN"
            .HeaderText = "Ant       "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for COCIDOCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "COCIDOCAN"
            .HeaderText = "CAN       "
            .Width = 50
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Default selection color
        GridStyle.SelectionBackColor = Color.PaleGreen

        ' Clearing before adding keeps exactly one style on dgMaquinas. DGStyle does the same, so
        ' whichever of the two ran last decides the layout.
        dgMaquinas.TableStyles.Clear()
        dgMaquinas.TableStyles.Add(GridStyle)
        ' Setting the whole grid read-only blocks editing in dgMaquinas. The ReadOnly = False set
        ' on individual columns above does not lift that.
        dgMaquinas.ReadOnly = True

    End Sub

    'ingreso un cliente
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim cliente As New MaqCliente
        cliente.TextBox1.Text = TextBox2.Text
        cliente.TextBox1.Tag = TextBox2.Tag
        cliente.Label2.Text = Label19.Text
        TextBox34.Focus()
        ' ShowDialog blocks until MaqCliente closes, so the reset and reload below run only
        ' afterwards.
        cliente.ShowDialog()
        ' Clearing _ban re-arms the reload in TextBox34_Validated. CargarMaq then sets it back to
        ' 1 immediately.
        _ban = 0
        TextBox34.Focus()
        CargarMaq()
    End Sub
    ''' <summary>
    ''' Accepts only the four characters listed in Buscar and swallows every other key. Enter
    ''' additionally moves the form into the Panel5 counter-entry view, but only while cmdGrabar
    ''' shows "&amp;Grabar".
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim CaracterRango As Short = Asc(e.KeyChar)
        ' Allowed keys are asterisk, carriage return (Enter), backspace (Chr 8) and space. InStr
        ' returns 0 when the typed character is not among them, and that marks the key for
        ' rejection.
        Dim Buscar As String = "*" & vbCr & Chr(8) & " "
        If InStr(Buscar, Chr(CaracterRango)) = 0 Then
            CaracterRango = 0
        Else
            If CaracterRango = 13 Then
                ' This compares against the button's caption including the ampersand mnemonic, so
                ' the switch happens only while the button is in that state.
                If cmdGrabar.Text = "&Grabar" Then
                    Panel4.Visible = False
                    Panel5.Visible = True
                    ' Hiding the control box removes the title-bar buttons while Panel5 is
                    ' showing. Once Panel5 is visible, Debitos_Resize also keeps the width at
                    ' 1150.
                    ControlBox = False
                    If ban = 0 Then
                        ' Proposes the next BOLETA number for this client: the value
                        ' funcion.Maximo returns for column BOLETA over CLIENTES, filtered by the
                        ' client code in TextBox2.Tag, plus one. For example, a returned 41 puts
                        ' 42 in TextBox34. The client code is concatenated straight into the
                        ' filter text.
                        TextBox34.Text = funcion.Maximo("BOLETA", "CLIENTES where codcliente = " & TextBox2.Tag) + 1
                        TextBox34.Focus()
                    Else
                        ' This branch starts editing at the first cell of the first row. It needs
                        ' dgMaquina to hold at least one row, or Rows(0) has nothing to index.
                        dgMaquina.Rows(0).Cells(0).Selected = True
                        dgMaquina.Focus()
                    End If
                End If
            End If
        End If
        ' Setting Handled stops the rejected character from reaching the text box, so it never
        ' appears.
        If CaracterRango = 0 Then
            e.Handled = True
        End If
        ' Runs on every key press, allowed or not, keeping WinPopup1 above the other controls.
        WinPopup1.BringToFront()
    End Sub

    ''' <summary>
    ''' Filters TextBox34 against the characters in StringCadena, dropping anything not found there.
    ''' Enter (code 13) triggers a machine reload, but only if StringCadena contains the carriage
    ''' return.
    ''' </summary>
    Private Sub TextBox34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox34.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = 13 Then
                dgMaquina.Focus()
                ' CargarMaq ends by focusing cmdNuevo, so focus finishes on that button rather
                ' than on the grid focused just above. It also sets _ban, so the Validated event
                ' that follows does not load a second time.
                CargarMaq()
            End If
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' While Panel5 is visible, every resize snaps the form back to 1150 pixels wide. The user can
    ''' therefore not widen or narrow it in that view.
    ''' </summary>
    Private Sub Debitos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Panel5.Visible Then
            Me.Width = 1150
        End If
    End Sub
    ''' <summary>
    ''' Loads the client's machines into dtMaquina and binds them to dgMaquina. It applies the
    ''' dgMaquinas table style first.
    ''' </summary>
    Private Sub CargarGrilla()
        ' The query runs on every call, even when the grid is hidden or no client is chosen. In
        ' those cases the result is kept in dtMaquina but not shown.
        dtMaquina = SentMaquinaDetalle.CargarMaquinaCliente(EmpCodigo, TextBox2.Tag, SucCodigo)
        ' The grid is bound only when it is visible and a client name is present. Otherwise its
        ' current contents stay as they are.
        If dgMaquina.Visible And TextBox2.Text <> "" Then
            If dtMaquina.Rows.Count <> 0 Then
                MakeDataStyleMaquina()
                dgMaquina.DataSource = dtMaquina
                Dim Etiv As Integer = dtMaquina.Rows.Count - 1
                Dim myCellhelloA As New DataGridCell(Etiv, 0)
            Else
                ' An empty result unbinds the grid, so rows from a previous client do not remain
                ' on screen.
                dgMaquina.DataSource = Nothing
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reloads when focus leaves a non-empty TextBox34, but only while _ban is 0. After any
    ''' CargarMaq call, _ban is 1, so repeated validations do nothing until Button3_Click clears the
    ''' flag again.
    ''' </summary>
    Private Sub TextBox34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox34.Validated
        If TextBox34.Text <> "" Then
            If _ban = 0 Then
                CargarMaq()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fetches the client's machine rows into dtMaq and binds them to dgMaquina. It then formats
    ''' each column and applies the _Contador lock rule through HabilitaAnt. Focus always ends on
    ''' cmdNuevo.
    ''' </summary>
    Private Sub CargarMaq()
        dtMaq = SentMaquinaDetalle.CargarMaquinaCliente(EmpCodigo, TextBox2.Tag, SucCodigo)
        ' The flag is raised before the visibility test, so it is set even when nothing gets
        ' bound. That alone is enough to silence TextBox34_Validated.
        _ban = 1
        If dgMaquina.Visible And TextBox2.Text <> "" Then
            If dtMaq.Rows.Count <> 0 Then
                DGStyle()
                dgMaquina.DataSource = dtMaq
                ' Columns(f) is indexed with the DataTable's column positions. This relies on
                ' dgMaquina having generated one grid column per table column, in the same order.
                For f As Integer = 0 To dtMaq.Columns.Count - 1
                    ' Columns 0 and 1 get width 32 and are locked. All later columns get width 50,
                    ' and their editability is left to HabilitaAnt and the hidden-column rule
                    ' below.
                    If f > 1 Then
                        dgMaquina.Columns(f).Width = 50
                    Else
                        dgMaquina.Columns(f).Width = 32
                        dgMaquina.Columns(f).ReadOnly = True
                    End If

                    ' Indices 5, 27 and 28 are hidden and locked. Since the loop stops at
                    ' Columns.Count - 1, indices 27 and 28 are reached only when the table has at
                    ' least 28 or 29 columns.
                    If f = 5 Or f = 27 Or f = 28 Then
                        dgMaquina.Columns(f).Visible = False
                        dgMaquina.Columns(f).ReadOnly = True
                    End If
                    ' Both fonts are grid-wide settings, so each pass of the loop assigns the same
                    ' values again. The outcome matches setting them once.
                    dgMaquina.ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8.25)

                    dgMaquina.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 7.75, FontStyle.Bold)
                    ' The highlighted indices are 4 and then every third index from 8 to 26. In
                    ' the LIN, COD, Act, Ant, CAN, REAL order used by the table styles here, those
                    ' positions are the CAN column of each group.
                    If f = 4 Or f = 8 Or f = 11 Or f = 14 Or f = 17 Or f = 20 Or f = 23 Or f = 26 Then
                        dgMaquina.Columns(f).DefaultCellStyle.BackColor = Color.Yellow
                    End If
                Next
                ' HabilitaAnt runs after the loop so that its read-only choice for the Ant/CAN
                ' pairs is the last one applied to those columns.
                HabilitaAnt()
                Dim Etiv As Integer = dtMaq.Rows.Count - 1
                Dim myCellhelloA As New DataGridCell(Etiv, 0)
            Else
                dgMaquina.DataSource = Nothing
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Sets the editability of the paired columns from _Contador and mirrors the result in
    ''' CheckBox1. A value of 0 locks them and unchecks the box, 1 unlocks them and checks it. Any
    ''' other value changes neither the columns nor the checkbox.
    ''' </summary>
    Sub HabilitaAnt()
        If _Contador = 0 Then
            For i As Integer = 0 To dgMaquina.Columns.Count - 1
                ' The indices are 3 and 4, then 7 and 8, then pairs three apart up to 25 and 26.
                ' In the table-style column order, each pair is a group's Ant column and its CAN
                ' column, for example 7 = LARGOAN and 8 = LARGOCAN.
                If i = 3 Or i = 4 Or i = 7 Or i = 8 Or i = 10 Or i = 11 Or i = 13 Or i = 14 Or i = 16 Or i = 17 Or i = 19 Or i = 20 Or i = 22 Or i = 23 Or i = 25 Or i = 26 Then
                    dgMaquina.Columns(i).ReadOnly = True
                End If
            Next
            CheckBox1.Checked = False
        ElseIf _Contador = 1 Then
            For i As Integer = 0 To dgMaquina.Columns.Count - 1
                If i = 3 Or i = 4 Or i = 7 Or i = 8 Or i = 10 Or i = 11 Or i = 13 Or i = 14 Or i = 16 Or i = 17 Or i = 19 Or i = 20 Or i = 22 Or i = 23 Or i = 25 Or i = 26 Then
                    dgMaquina.Columns(i).ReadOnly = False
                End If
            Next
            CheckBox1.Checked = True

        End If
    End Sub
    ''' <summary>
    ''' Builds the same 27-column layout as MakeDataStyleMaquina, but narrower (width 35) and with
    ''' plain Act/Ant/CAN headers. It maps to a table named "Resultado" and leaves the grid's own
    ''' ReadOnly setting untouched.
    ''' </summary>
    Private Sub DGStyle()
        'Create Table Style for the grid 
        Dim GridStyle As New DataGridTableStyle
        ' This style is used only when the DataTable bound to dgMaquinas is named "Resultado".
        GridStyle.MappingName = "Resultado"
        GridStyle.AlternatingBackColor = Color.LightGray

        'Column style for the LIN Column
        Dim Col As New DataGridTextBoxColumn
        With Col
            .MappingName = "LIN"
            .HeaderText = "Nro"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for the COD Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "COD"
            .HeaderText = "Cod"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTOAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTOAC"
            .HeaderText = "Act"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTOAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTOAN"
            .HeaderText = "Ant"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTOCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTOCAN"
            .HeaderText = "CAN"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for REAL Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "REAL"
            .HeaderText = "Real"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LARGOAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LARGOAC"
            .HeaderText = "Act"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LARGOAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LARGOAN"
            .HeaderText = "Ant"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LARGOCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LARGOCAN"
            .HeaderText = "CAN"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTADOAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTADOAC"
            .HeaderText = "Act"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTADOAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTADOAN"
            .HeaderText = "Ant"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CORTADOCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CORTADOCAN"
            .HeaderText = "CAN"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CLECHEAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CLECHEAC"
            .HeaderText = "Act"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CLECHEAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CLECHEAN"
            .HeaderText = "Ant"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CLECHECAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CLECHECAN"
            .HeaderText = "CAN"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CAPUAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CAPUAC"
            .HeaderText = "Act"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CAPUAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CAPUAN"
            .HeaderText = "Ant"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CAPUCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CAPUCAN"
            .HeaderText = "CAN"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CHOCOAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CHOCOAC"
            .HeaderText = "Act"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CHOCOAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CHOCOAN"
            .HeaderText = "Ant"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for CHOCOCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "CHOCOCAN"
            .HeaderText = "CAN"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LECHEAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LECHEAC"
            .HeaderText = "Act"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LECHEAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LECHEAN"
            .HeaderText = "Ant"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for LECHECAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "LECHECAN"
            .HeaderText = "CAN"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for COCIDOAC Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "COCIDOAC"
            .HeaderText = "Act"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for COCIDOAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "COCIDOAN"
            .HeaderText = "Ant"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Column style for COCIDOCAN Column
        Col = New DataGridTextBoxColumn
        With Col
            .MappingName = "COCIDOCAN"
            .HeaderText = "CAN"
            .Width = 35
            .ReadOnly = False
        End With
        GridStyle.GridColumnStyles.Add(Col)

        'Default selection color
        GridStyle.SelectionBackColor = Color.PaleGreen

        ' This replaces any style MakeDataStyleMaquina installed. It does not change
        ' dgMaquinas.ReadOnly, so a read-only setting made there stays in force.
        dgMaquinas.TableStyles.Clear()
        dgMaquinas.TableStyles.Add(GridStyle)

    End Sub

    ''' <summary>
    ''' Any field in the TxtMoneda32–40 row sends Up to TextBox30 and Down to TxtMoneda42. Focus
    ''' always lands on that one field, whichever column the user was in.
    ''' </summary>
    Private Sub Contador_KeyDownNescafe(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda39.KeyDown, TxtMoneda40.KeyDown, TxtMoneda38.KeyDown, TxtMoneda37.KeyDown, TxtMoneda36.KeyDown, TxtMoneda34.KeyDown, TxtMoneda33.KeyDown, TxtMoneda32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TxtMoneda42.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The TxtMoneda42–49 row moves Up to TxtMoneda32 and Down to TxtMoneda53. This links it to the
    ''' rows handled just above and below.
    ''' </summary>
    Private Sub Contador_KeyDownBelen(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda48.KeyDown, TxtMoneda49.KeyDown, TxtMoneda46.KeyDown, TxtMoneda47.KeyDown, TxtMoneda42.KeyDown, TxtMoneda43.KeyDown, TxtMoneda44.KeyDown, TxtMoneda45.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda32.Focus()
            Case Keys.Down
                TxtMoneda53.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The TxtMoneda53–60 row moves Up to TxtMoneda42 and Down to TxtMoneda154. That closes the
    ''' first chain: TextBox30, row 32, row 42, row 53, then 154.
    ''' </summary>
    Private Sub Contador_KeyDownGrano(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda54.KeyDown, TxtMoneda55.KeyDown, TxtMoneda56.KeyDown, TxtMoneda57.KeyDown, TxtMoneda58.KeyDown, TxtMoneda59.KeyDown, TxtMoneda60.KeyDown, TxtMoneda53.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda42.Focus()
            Case Keys.Down
                TxtMoneda154.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' This begins a second chain alongside the first: TextBox30, TxtMoneda17, TxtMoneda41,
    ''' TxtMoneda50, TxtMoneda154, then TxtMoneda66. The fields 172–178 share TxtMoneda17's Down
    ''' target but return Up to TxtMoneda17 itself.
    ''' </summary>
    Private Sub _KeyDownNescafe(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda172.KeyDown, TxtMoneda173.KeyDown, TxtMoneda174.KeyDown, TxtMoneda175.KeyDown, TxtMoneda176.KeyDown, TxtMoneda177.KeyDown, TxtMoneda178.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TxtMoneda41.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TxtMoneda41.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Fields 158–164 sit in the TxtMoneda41 step of the second chain. They go Up to TxtMoneda17
    ''' and Down to TxtMoneda50, the same targets as TxtMoneda41.
    ''' </summary>
    Private Sub _KeyDownBelen(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda158.KeyDown, TxtMoneda159.KeyDown, TxtMoneda160.KeyDown, TxtMoneda161.KeyDown, TxtMoneda162.KeyDown, TxtMoneda163.KeyDown, TxtMoneda164.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TxtMoneda50.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda41_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda41.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TxtMoneda50.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Fields 165–171 share TxtMoneda50's targets: Up to TxtMoneda41 and Down to TxtMoneda154.
    ''' </summary>
    Private Sub _KeyDownGrano(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda165.KeyDown, TxtMoneda166.KeyDown, TxtMoneda167.KeyDown, TxtMoneda168.KeyDown, TxtMoneda169.KeyDown, TxtMoneda170.KeyDown, TxtMoneda171.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda41.Focus()
            Case Keys.Down
                TxtMoneda154.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda50_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda50.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda41.Focus()
            Case Keys.Down
                TxtMoneda154.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TxtMoneda154 is where both chains meet. Up always returns to TxtMoneda50 of the second
    ''' chain, even when the user arrived from TxtMoneda53.
    ''' </summary>
    Private Sub TxtMoneda154_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda154.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda50.Focus()
            Case Keys.Down
                TxtMoneda66.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The four fields here return Up to TxtMoneda154 and go Down to TxtMoneda66.
    ''' </summary>
    Private Sub Agregados_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda61.KeyDown, TxtMoneda181.KeyDown, TxtMoneda179.KeyDown, TxtMoneda156.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda154.Focus()
            Case Keys.Down
                TxtMoneda66.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' These four fields go Down to TxtMoneda66 like the group above. Up skips TxtMoneda154 and
    ''' lands on TxtMoneda50.
    ''' </summary>
    Private Sub PrecioAgregados_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda182.KeyDown, TxtMoneda180.KeyDown, TxtMoneda157.KeyDown, TxtMoneda155.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda50.Focus()
            Case Keys.Down
                TxtMoneda66.Focus()
        End Select
    End Sub
End Class
End Namespace
