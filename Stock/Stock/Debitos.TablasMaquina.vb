' Handles part of the Debitos form: label formatting, key filtering that chains focus from one
' text box to the next, and the in-memory tables behind the machine grids. dtMaquina has a line
' number, a code and 25 more text columns. MakeTableMaquina defines those columns, CargarGrilla
' reloads the table from SentMaquinaDetalle, and MakeDataStyleMaquina builds its display style.
' MakeDataSetMaquina copies the 27 cells of one dgMaquina row into dtMaq, either overwriting the
' dtMaq row with the same code or appending a new row. Enter in TextBox30 switches from Panel4 to
' the wider Panel5, and Enter or validation in TextBox34 then calls CargarMaq while _ban is 0.
Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gives the nine labels Label98 to Label106 white bold 8-point text, building a new Font
    ''' object for each label.
    ''' </summary>
    Sub lbl()


        Label98.ForeColor = Color.White
        Label98.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Label99.ForeColor = Color.White
        Label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Label100.ForeColor = Color.White
        Label100.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Label101.ForeColor = Color.White
        Label101.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Label102.ForeColor = Color.White
        Label102.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Label103.ForeColor = Color.White
        Label103.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Label104.ForeColor = Color.White
        Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Label105.ForeColor = Color.White
        Label105.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Label106.ForeColor = Color.White
        Label106.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Builds a slash-separated mask while digits are typed and sends Enter on to TextBox31.
    ''' </summary>
    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress

        Dim cn As Short = Asc(e.KeyChar)
        ' Only digit keys (codes 48 to 57) trigger the mask, so letters and backspace never insert
        ' a slash.
        If cn >= 48 And cn <= 57 Then
            ' KeyPress runs before the typed character is inserted, so the slash lands ahead of
            ' it. For example, after "12" the next digit "0" first appends "/", giving "12/0".
            ' After "12/05" the next digit gives "12/05/".
            If TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5 Then
                TextBox28.AppendText("/")
            End If
        End If

        If cn = 13 Then
            TextBox31.Focus()
        End If

        ' A key code of 0 is swallowed by marking the event handled. This is the same convention
        ' the other key handlers use after they zero cn for rejected keys.
        If cn = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds dtMaquina from scratch, discarding any earlier rows. Lin is Int64 and the other 26
    ''' columns are strings.
    ''' </summary>
    Private Function MakeTableMaquina()
        dtMaquina = New DataTable("dtMaquina")

        Dim Linea As New DataColumn("Lin", GetType(System.Int64))
        Dim Codigo As New DataColumn("Cod", GetType(System.String))
        Dim ActComp As New DataColumn("CortoAc", GetType(System.String))
        Dim AntComp As New DataColumn("CortoAn", GetType(System.String))
        Dim CanComp As New DataColumn("CortoCan", GetType(System.String))
        Dim RealComp As New DataColumn("Real", GetType(System.String))
        Dim ActJorn As New DataColumn("LargoAc", GetType(System.String))
        Dim AntJorn As New DataColumn("LargoAn", GetType(System.String))
        Dim CanJorn As New DataColumn("LargoCan", GetType(System.String))
        Dim CortadoAc As New DataColumn("CortadoAc", GetType(System.String))
        Dim CortadoAn As New DataColumn("CortadoAn", GetType(System.String))
        Dim Cortado As New DataColumn("Cortado", GetType(System.String))
        Dim CLecheAc As New DataColumn("CLecheAc", GetType(System.String))
        Dim CLecheAn As New DataColumn("CLecheAn", GetType(System.String))
        Dim CLecheCan As New DataColumn("CLecheCan", GetType(System.String))
        Dim CapuAc As New DataColumn("CapuAc", GetType(System.String))
        Dim CapuAn As New DataColumn("CapuAn", GetType(System.String))
        Dim CapuCan As New DataColumn("CapuCan", GetType(System.String))
        Dim ChocoAc As New DataColumn("ChocoAc", GetType(System.String))
        Dim ChocoAn As New DataColumn("ChocoAn", GetType(System.String))
        Dim ChocoCan As New DataColumn("ChocoCan", GetType(System.String))
        Dim LecheAc As New DataColumn("LecheAc", GetType(System.String))
        Dim LecheAn As New DataColumn("LecheAn", GetType(System.String))
        Dim LecheCan As New DataColumn("LecheCan", GetType(System.String))
        Dim CocidoAc As New DataColumn("CocidoAc", GetType(System.String))
        Dim CocidoAn As New DataColumn("CocidoAn", GetType(System.String))
        Dim CocidoCan As New DataColumn("CocidoCan", GetType(System.String))


        ' The 27 columns are added in the same order as the cell indexes 0 to 26 that
        ' MakeDataSetMaquina reads from dgMaquina: line, code, three Corto values, Real, then
        ' seven groups of Ac, An and Can.
        dtMaquina.Columns.Add(Linea)
        dtMaquina.Columns.Add(Codigo)
        dtMaquina.Columns.Add(ActComp)
        dtMaquina.Columns.Add(AntComp)
        dtMaquina.Columns.Add(CanComp)
        dtMaquina.Columns.Add(RealComp)
        dtMaquina.Columns.Add(ActJorn)
        dtMaquina.Columns.Add(AntJorn)
        dtMaquina.Columns.Add(CanJorn)
        dtMaquina.Columns.Add(CortadoAc)
        dtMaquina.Columns.Add(CortadoAn)
        dtMaquina.Columns.Add(Cortado)
        dtMaquina.Columns.Add(CLecheAc)
        dtMaquina.Columns.Add(CLecheAn)
        dtMaquina.Columns.Add(CLecheCan)
        dtMaquina.Columns.Add(CapuAc)
        dtMaquina.Columns.Add(CapuAn)
        dtMaquina.Columns.Add(CapuCan)
        dtMaquina.Columns.Add(ChocoAc)
        dtMaquina.Columns.Add(ChocoAn)
        dtMaquina.Columns.Add(ChocoCan)
        dtMaquina.Columns.Add(LecheAc)
        dtMaquina.Columns.Add(LecheAn)
        dtMaquina.Columns.Add(LecheCan)
        dtMaquina.Columns.Add(CocidoAc)
        dtMaquina.Columns.Add(CocidoAn)
        dtMaquina.Columns.Add(CocidoCan)

    End Function
    ''' <summary>
    ''' Finds the first dtMaq row whose Cod equals a non-null code in column 1 of dgMaquina and
    ''' overwrites it from that grid row. If there is no match, it appends a row to both dtMaquina
    ''' and dtMaq.
    ''' </summary>
    Private Function MakeDataSetMaquina()

        Dim cont As Integer = 0
        ' dtMaq is attached to myDataSet2 only when the data set has no table called "Resultado",
        ' so later calls do not add it again under that name.
        If myDataSet2.Tables.Contains("Resultado") = False Then
            myDataSet2.Tables.Add(dtMaq)
        End If

        ' Worked example: dtMaq codes "A","B" and grid codes "B","C". At i=0 both comparisons fail
        ' and the state stays 0. At i=1, "B" matches grid row 0, so the state becomes 2, Linea_2
        ' becomes 2 and cont becomes 0.
        For i As Integer = 0 To dtMaq.Rows.Count - 1
            ' The match is detected at the top of the next outer pass, so the first dtMaq row that
            ' matches wins. The inner loop has already stopped at the first grid row that matches
            ' it.
            If EstadoDetalle2 = 2 Then
                Exit For
            End If

            For i2 As Integer = 0 To dgMaquina.Rows.Count - 1
                ' Null codes in the grid are skipped by AndAlso before the comparison runs, so a
                ' blank code cell never matches.
                If Not IsDBNull(dgMaquina(1, i2).Value) AndAlso dtMaq.Rows(i)("Cod") = dgMaquina(1, i2).Value Then
                    EstadoDetalle2 = 2
                    ' Linea_2 is one-based (i + 1). Every use below subtracts 1 to get back to the
                    ' dtMaq row index.
                    Linea_2 = i + 1
                    cont = i2
                    Exit For
                Else
                    ' Each mismatch resets the state to 0. Only a match that ends the inner loop
                    ' leaves it at 2.
                    EstadoDetalle2 = 0
                End If
            Next

        Next

        ' When dtMaq has no rows the loops do not run, and EstadoDetalle2 keeps whatever value it
        ' had on entry.
        If EstadoDetalle2 = 2 Then
            ' Grid cell indexes 0 to 26 of row cont map one-to-one onto Nro, Cod, ACT, ANT, CAN,
            ' Real and the seven suffixed ACT/ANT/CAN groups.
            dtMaq.Rows(Linea_2 - 1).Item("Nro") = dgMaquina.Item(0, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("Cod") = dgMaquina.Item(1, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT") = dgMaquina.Item(2, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT") = dgMaquina.Item(3, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN") = dgMaquina.Item(4, cont).Value

            dtMaq.Rows(Linea_2 - 1).Item("Real") = dgMaquina.Item(5, cont).Value
            ' The column names differ only by trailing ChrW(160): none for the first group, one for
            ' the second, and so on up to seven for the last. Trimming or retyping a name sends
            ' the value to another group's column or to one that does not exist.
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160)) = dgMaquina.Item(6, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160)) = dgMaquina.Item(7, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160)) = dgMaquina.Item(8, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(9, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(10, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160)) = dgMaquina.Item(11, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(12, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(13, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(14, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(15, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(16, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(17, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(18, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(19, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(20, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(21, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(22, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(23, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(24, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(25, cont).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(26, cont).Value

            ' Clearing both shared fields after the update means the next call starts with no
            ' match recorded.
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            ' The new line number comes from dtMaquina's row count, e.g. 3 rows gives Lin 4, and
            ' the values go to a row added at the end of dtMaq. cont is still 0 here, so the
            ' values come from grid row 0.
            Dim nLin As Integer = dtMaquina.Rows.Count + 1
            Dim drGrilla As DataRow = dtMaquina.NewRow
            drGrilla("Lin") = nLin
            ' The new dtMaquina row gets only its Lin value; its other columns stay empty.
            dtMaquina.Rows.Add(drGrilla)
            ' A blank row is appended to dtMaq before it is filled, so the writes below have a row
            ' to target.
            dtMaq.Rows.Add(dtMaq.NewRow())
            ' nLin is reused here as dtMaq's row count, so index nLin - 1 is the row just
            ' appended, whatever dtMaquina's count was.
            nLin = dtMaq.Rows.Count

            ' These assignments use the same cell-to-column mapping as the update branch. Only the
            ' target row differs.
            dtMaq.Rows(nLin - 1).Item("Nro") = dgMaquina.Item(0, cont).Value
            dtMaq.Rows(nLin - 1).Item("Cod") = dgMaquina.Item(1, cont).Value
            dtMaq.Rows(nLin - 1).Item("ACT") = dgMaquina.Item(2, cont).Value
            dtMaq.Rows(nLin - 1).Item("ANT") = dgMaquina.Item(3, cont).Value
            dtMaq.Rows(nLin - 1).Item("CAN") = dgMaquina.Item(4, cont).Value

            dtMaq.Rows(nLin - 1).Item("Real") = dgMaquina.Item(5, cont).Value
            dtMaq.Rows(nLin - 1).Item("ACT" & ChrW(160)) = dgMaquina.Item(6, cont).Value
            dtMaq.Rows(nLin - 1).Item("ANT" & ChrW(160)) = dgMaquina.Item(7, cont).Value
            dtMaq.Rows(nLin - 1).Item("CAN" & ChrW(160)) = dgMaquina.Item(8, cont).Value
            dtMaq.Rows(nLin - 1).Item("ACT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(9, cont).Value
            dtMaq.Rows(nLin - 1).Item("ANT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(10, cont).Value
            dtMaq.Rows(nLin - 1).Item("CAN" & ChrW(160) & ChrW(160)) = dgMaquina.Item(11, cont).Value
            dtMaq.Rows(nLin - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(12, cont).Value
            dtMaq.Rows(nLin - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(13, cont).Value
            dtMaq.Rows(nLin - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(14, cont).Value
            dtMaq.Rows(nLin - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(15, cont).Value
            dtMaq.Rows(nLin - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(16, cont).Value
            dtMaq.Rows(nLin - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(17, cont).Value
            dtMaq.Rows(nLin - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(18, cont).Value
            dtMaq.Rows(nLin - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(19, cont).Value
            dtMaq.Rows(nLin - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(20, cont).Value
            dtMaq.Rows(nLin - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(21, cont).Value
            dtMaq.Rows(nLin - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(22, cont).Value
            dtMaq.Rows(nLin - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(23, cont).Value
            dtMaq.Rows(nLin - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(24, cont).Value
            dtMaq.Rows(nLin - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(25, cont).Value
            dtMaq.Rows(nLin - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(26, cont).Value
        End If

    End Function
    ''' <summary>
    ''' Builds a DataGridTableStyle for the table named dtMaquina and installs it as the only style
    ''' on dgMaquinas.
    ''' </summary>
    Private Sub MakeDataStyleMaquina()
        'Lo Siguiente solo sirve para que me aparezca la grilla formateada
        Dim Data_grid_style As New DataGridTableStyle
        With Data_grid_style
            ' The style applies only to a bound table whose name matches this mapping name, which
            ' is the name MakeTableMaquina gives dtMaquina.
            .MappingName = "dtMaquina"
            .AlternatingBackColor = Color.LightGray
            Dim colum_style As DataGridTextBoxColumn
            'para cada atributo se creara una columna con sus propiedades
            colum_style = New DataGridTextBoxColumn()
            ' Each column style binds to one dtMaquina column through its MappingName, and every
            ' column gets the same 50-pixel width.
            colum_style.MappingName = "LIN"
            colum_style.HeaderText = "Nro"
            colum_style.Width = 50
            colum_style.ReadOnly = False
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "COD"
            colum_style.HeaderText = "Cod"
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CORTOAC"
            colum_style.HeaderText = "Act"
            colum_style.Width = 50
            colum_style.ReadOnly = False
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CORTOAN"
            colum_style.HeaderText = "Ant"
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CORTOCAN"
            colum_style.HeaderText = "CAN"
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "REAL"
            colum_style.HeaderText = "Real"
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "LARGOAC"
            ' Headers repeat Act, Ant and CAN for each group. They are told apart by trailing
            ' spaces: none for the first group, one for the second, and so on up to seven for the
            ' last. This mirrors the ChrW(160) suffixes in dtMaq's column names.
            colum_style.HeaderText = "Act "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "LARGOAN"
            colum_style.HeaderText = "Ant "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "LARGOCAN"
            colum_style.HeaderText = "CAN "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CORTADOAC"
            colum_style.HeaderText = "Act  "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CORTADOAN"
            colum_style.HeaderText = "Ant  "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CORTADO"
            colum_style.HeaderText = "CAN  "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CLECHEAC"
            colum_style.HeaderText = "Act   "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CLECHEAN"
            colum_style.HeaderText = "Ant   "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CLECHECAN"
            colum_style.HeaderText = "CAN   "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CAPUAC"
            colum_style.HeaderText = "Act    "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CAPUAN"
            colum_style.HeaderText = "Ant    "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CAPUCAN"
            colum_style.HeaderText = "CAN    "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CHOCOAC"
            colum_style.HeaderText = "Act     "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CHOCOAN"
            colum_style.HeaderText = "Ant     "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "CHOCOCAN"
            colum_style.HeaderText = "CAN     "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "LECHEAC"
            colum_style.HeaderText = "Act      "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "LECHEAN"
            colum_style.HeaderText = "Ant      "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "LECHECAN"
            colum_style.HeaderText = "CAN      "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "COCIDOAC"
            colum_style.HeaderText = "Act       "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "COCIDOAN"
            colum_style.HeaderText = "Ant       "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)

            colum_style = New DataGridTextBoxColumn()
            colum_style.MappingName = "COCIDOCAN"
            colum_style.HeaderText = "CAN       "
            colum_style.Width = 50
            .GridColumnStyles.Add(colum_style)


            ' Alternate rows are LightGray and the selected row is PaleGreen.
            .SelectionBackColor = Color.PaleGreen
        End With

        ' Clearing first means repeated calls do not try to add a second style with the same
        ' mapping name.
        Me.dgMaquinas.TableStyles.Clear()

        Me.dgMaquinas.TableStyles.Add(Data_grid_style)

        ' The whole grid is set read-only after the style is installed.
        Me.dgMaquinas.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Opens a MaqCliente form modally. The handler does not return until that form is closed.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim mq As New MaqCliente
        mq.ShowDialog()

    End Sub
    ''' <summary>
    ''' Rejects keys not found in StringCadena. Enter must therefore be in StringCadena to reach the
    ''' branch that opens Panel5.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress

        Dim cn As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent, and cn is then zeroed so the key is
        ' swallowed at the end.
        If InStr(StringCadena, Chr(cn)) = 0 Then
            cn = 0
        Else
            If cn = 13 Then

                ' Hides Panel4 and shows Panel5, widening the form to 1150 and hiding the control
                ' box. Debitos_Resize keeps that width while Panel5 is visible.
                Panel4.Visible = False
                Panel5.Visible = True
                Me.Width = 1150
                ControlBox = False
                CenterToScreen()
                ' Proposes the next number as the value funcion.Maximo returns for BOLETA and
                ' CLIENTES plus one, then focuses TextBox34 for confirmation.
                TextBox34.Text = funcion.Maximo("BOLETA", "CLIENTES") + 1

                TextBox34.Focus()
            End If
        End If

        If cn = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Applies the same StringCadena filter as TextBox30. Enter moves focus to dgMaquina and calls
    ''' CargarMaq only while _ban is 0.
    ''' </summary>
    Private Sub TextBox34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox34.KeyPress
        Dim cn As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(cn)) = 0 Then
            cn = 0
        Else
            If cn = Asc(Chr(13)) Then

                dgMaquina.Focus()
                ' _ban gates CargarMaq here and in TextBox34_Validated, so both entry points load
                ' the machine data under the same condition.
                If _ban = 0 Then
                    CargarMaq()
                End If
            End If

            If cn = Asc("*") And TextBox2.ReadOnly = False Then
            End If

        End If
        If cn = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' While Panel5 is shown, any resize snaps the width back to 1150. The height can still change.
    ''' </summary>
    Private Sub Debitos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Panel5.Visible = True Then
            Me.Width = 1150
        End If
    End Sub

    ''' <summary>
    ''' Reloads dtMaquina for the current company, branch and the code held in TextBox2.Tag, then
    ''' binds it to dgMaquina when the grid can show it.
    ''' </summary>
    Private Sub CargarGrilla()
        ' dtMaquina is replaced before the visibility checks, so the shared table changes even
        ' when nothing is bound.
        dtMaquina = SentMaquinaDetalle.CargarMaquinaCliente(EmpCodigo, TextBox2.Tag, SucCodigo)

        ' Binding happens only when dgMaquina is visible and TextBox2 has text. Otherwise the grid
        ' keeps its previous data source.
        If dgMaquina.Visible = True And TextBox2.Text <> "" Then

            ' With rows, the style is rebuilt and the table is bound. With zero rows, the data
            ' source is cleared so no stale rows stay on screen.
            If dtMaquina.Rows.Count <> 0 Then
                MakeDataStyleMaquina()
                dgMaquina.DataSource = dtMaquina
                Dim nFilaF As Integer = dtMaquina.Rows.Count - 1
                Dim fila As New DataGridCell(nFilaF, 0) ' para devolver la fila que se quiera, en este caso el ultimo, 0 porque setea en la primer columna
            Else
                dgMaquina.DataSource = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' When focus leaves TextBox34 with non-empty text, CargarMaq is called, but only while _ban is
    ''' 0, the same rule the Enter key uses.
    ''' </summary>
    Private Sub TextBox34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox34.Validated
        If TextBox34.Text <> "" Then
            If _ban = 0 Then
                CargarMaq()
            End If
        End If

    End Sub


End Class
End Namespace
