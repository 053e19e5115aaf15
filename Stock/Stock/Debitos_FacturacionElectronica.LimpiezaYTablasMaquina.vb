' Resets and formats parts of a debit form, handles keyboard entry and validation for two date
' fields, and keeps two machine-reading tables in step with the dgMaquina grid. limpiarP5 and
' LimpiarDatabinds_Debito prepare the form for a new entry: the first resets values and the second
' detaches Panel4's controls from their data sources. MakeTableMaquina must run before
' MakeDataSetMaquina, because the latter appends to dtMaquina by column position.
' MakeDataSetMaquina searches dtMaq for a grid code. It either overwrites the matching dtMaq row
' or appends a new row to both tables, using the form-level EstadoDetalle2 and Linea_2 as shared
' state.
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Sub limpiarP5()
        ' The two comprobante boxes are emptied and locked only when _ban is 0; for any other
        ' value their text and read-only state are left as they were.
        If _ban = 0 Then
            Me.txtTipoComprobante2.Text = ""
            Me.txtTipoComprobante2.ReadOnly = True
            Me.txtTipoComprobante3.Text = ""
            Me.txtTipoComprobante3.ReadOnly = True
        End If
        LimpiarNuevaMaq()
        ' Currency boxes 63–65 and 78–128 are reset here. Boxes 66–77 are not touched by this
        ' method. Assigning the integer 0 to Text is converted implicitly to the string "0".
        Me.TxtMoneda63.Text = 0
        Me.TxtMoneda64.Text = 0
        Me.TxtMoneda65.Text = 0
        Me.TxtMoneda78.Text = 0
        Me.TxtMoneda79.Text = 0
        Me.TxtMoneda80.Text = 0
        Me.TxtMoneda81.Text = 0
        Me.TxtMoneda82.Text = 0
        Me.TxtMoneda83.Text = 0
        Me.TxtMoneda84.Text = 0
        Me.TxtMoneda85.Text = 0
        Me.TxtMoneda86.Text = 0
        Me.TxtMoneda87.Text = 0
        Me.TxtMoneda88.Text = 0
        Me.TxtMoneda89.Text = 0
        Me.TxtMoneda90.Text = 0
        Me.TxtMoneda91.Text = 0
        Me.TxtMoneda92.Text = 0
        Me.TxtMoneda93.Text = 0
        Me.TxtMoneda94.Text = 0
        Me.TxtMoneda95.Text = 0
        Me.TxtMoneda96.Text = 0
        Me.TxtMoneda97.Text = 0
        Me.TxtMoneda98.Text = 0
        Me.TxtMoneda99.Text = 0
        Me.TxtMoneda100.Text = 0
        Me.TxtMoneda101.Text = 0
        Me.TxtMoneda102.Text = 0
        Me.TxtMoneda103.Text = 0
        Me.TxtMoneda104.Text = 0
        Me.TxtMoneda105.Text = 0
        Me.TxtMoneda106.Text = 0
        Me.TxtMoneda107.Text = 0
        Me.TxtMoneda108.Text = 0
        Me.TxtMoneda109.Text = 0
        Me.TxtMoneda110.Text = 0
        Me.TxtMoneda111.Text = 0
        Me.TxtMoneda112.Text = 0
        Me.TxtMoneda113.Text = 0
        Me.TxtMoneda114.Text = 0
        Me.TxtMoneda115.Text = 0
        Me.TxtMoneda116.Text = 0
        Me.TxtMoneda117.Text = 0
        Me.TxtMoneda118.Text = 0
        Me.TxtMoneda119.Text = 0
        Me.TxtMoneda120.Text = 0
        Me.TxtMoneda121.Text = 0
        Me.TxtMoneda122.Text = 0
        Me.TxtMoneda123.Text = 0
        Me.TxtMoneda124.Text = 0
        Me.TxtMoneda125.Text = 0
        Me.TxtMoneda126.Text = 0
        Me.TxtMoneda127.Text = 0
        Me.TxtMoneda128.Text = 0

    End Sub
    ''' <summary>
    ''' Detaches every direct child of Panel4 from its data source so the panel can be bound again.
    ''' In WinForms, adding a second binding for an already bound property throws. Panel4.Controls
    ''' is not recursive, so a GroupBox loses only its own bindings; controls inside it keep theirs.
    ''' A control that matches none of the five type tests also keeps its bindings.
    ''' </summary>
    Public Sub LimpiarDatabinds_Debito()
        For Each c As Control In Me.Panel4.Controls
            If (TypeOf c Is TextBox) Then
                c.DataBindings.Clear()
            End If
        Next
        For Each c As Control In Me.Panel4.Controls
            If (TypeOf c Is Label) Then
                c.DataBindings.Clear()
            End If
        Next
        For Each c As Control In Me.Panel4.Controls
            If (TypeOf c Is GroupBox) Then
                c.DataBindings.Clear()
            End If
        Next
        For Each c As Control In Me.Panel4.Controls
            If (TypeOf c Is RadioButton) Then
                c.DataBindings.Clear()
            End If
        Next
        For Each c As Control In Me.Panel4.Controls
            If (TypeOf c Is TxtMoneda.TxtMoneda) Then
                c.DataBindings.Clear()
            End If
        Next

    End Sub
    ''' <summary>
    ''' Gives Label98 through Label106 white, bold, 8-point text. Each call creates nine new Font
    ''' objects.
    ''' </summary>
    Sub lbl()
        Label98.ForeColor = Color.White
        Label98.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label99.ForeColor = Color.White
        Label99.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label100.ForeColor = Color.White
        Label100.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label101.ForeColor = Color.White
        Label101.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label102.ForeColor = Color.White
        Label102.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label103.ForeColor = Color.White
        Label103.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label104.ForeColor = Color.White
        Label104.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label105.ForeColor = Color.White
        Label105.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label106.ForeColor = Color.White
        Label106.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Arrow-key navigation: Up goes back to TxtMoneda51 and Down moves on to txtTipoComprobante1.
    ''' Any other key is left to the control.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TxtMoneda51.Focus()
            Case Keys.Down : Me.txtTipoComprobante1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Filters TextBox28 input to digits, Enter (13) and Backspace (8). Any other character sets
    ''' cTecla to 0 and is swallowed by the Handled check at the end.
    ''' </summary>
    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim cTecla As Short = Asc(e.KeyChar)
        Dim dSInicio As Object

        dSInicio = "0123456789" & Chr(13) & Chr(8)

        'verificamos si la tecla pulsada es correcta

        If InStr(dSInicio, Chr(cTecla)) = 0 Then
            cTecla = 0
        Else
            'introducimos en la caja solo los caracteres que corresponden 
            'a una fecha dd/mm/yyyy

            If cTecla >= 48 And cTecla <= 57 And (TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5) Then

                TextBox28.AppendText("/")

            End If

            ' Enter moves focus to the next field. cTecla stays 13, so the key itself is not
            ' marked handled.
            If cTecla = 13 Then
                Me.txtTipoComprobante1.Focus()
            End If

        End If
        If cTecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Fecha2 key handling. Enter moves focus on, and '*' (42) shows the control's own Mensaje text
    ''' instead of being typed.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim cTecla As Short
        cTecla = Asc(e.KeyChar)
        If cTecla = 13 Then
            Me.txtTipoComprobante1.Focus()
        End If
        If cTecla = 42 Then
            Mensaje(Fecha2.Mensaje)
            ' Assigning 1 to Handled is converted to True, so the '*' never reaches the field.
            e.Handled = 1
        End If
        If cTecla = 0 Then
            e.Handled = 1
        End If
    End Sub
    ''' <summary>
    ''' Runs after Fecha2 has passed validation. It always shows Fecha2.Mensaje first. If
    ''' FechaCadena does not parse as a date, it shows a warning and returns focus so the user must
    ''' correct the entry.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        If Not IsDate(Fecha2.FechaCadena) Then
            Mensaje("La fecha introducida no es válida")
            Fecha2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Replaces dtMaquina with a new, empty table on every call, discarding any rows it held. The
    ''' table has 27 columns: an Int64 line number "Lin", then 26 string columns.
    ''' </summary>
    Private Function MakeTableMaquina()
        dtMaquina = New DataTable("dtMaquina")
        Dim LIN_M As New DataColumn("Lin", GetType(Int64))
        Dim COD_M As New DataColumn("Cod", GetType(String))
        Dim CAC_M As New DataColumn("CortoAc", GetType(String))
        Dim CAN_M As New DataColumn("CortoAn", GetType(String))
        Dim CCAN_M As New DataColumn("CortoCan", GetType(String))
        Dim TOTAL_M As New DataColumn("Real", GetType(String))
        Dim LAC_M As New DataColumn("LargoAc", GetType(String))
        Dim LAN_M As New DataColumn("LargoAn", GetType(String))
        Dim LCAN_M As New DataColumn("LargoCan", GetType(String))
        Dim CAC2_M As New DataColumn("CortadoAc", GetType(String))
        Dim CAN2_M As New DataColumn("CortadoAn", GetType(String))
        Dim CCAN2_M As New DataColumn("Cortado", GetType(String))
        Dim CLAC_M As New DataColumn("CLecheAc", GetType(String))
        Dim CLAN_M As New DataColumn("CLecheAn", GetType(String))
        Dim CLCAN_M As New DataColumn("CLecheCan", GetType(String))
        Dim CPAC_M As New DataColumn("CapuAc", GetType(String))
        Dim CPAN_M As New DataColumn("CapuAn", GetType(String))
        Dim CPCAN_M As New DataColumn("CapuCan", GetType(String))
        Dim CHOAC_M As New DataColumn("ChocoAc", GetType(String))
        Dim CHOAN_M As New DataColumn("ChocoAn", GetType(String))
        Dim CHOCAN_M As New DataColumn("ChocoCan", GetType(String))
        Dim LEAC_M As New DataColumn("LecheAc", GetType(String))
        Dim LEAN_M As New DataColumn("LecheAn", GetType(String))
        Dim LECAN_M As New DataColumn("LecheCan", GetType(String))
        Dim CCzAC_M As New DataColumn("CocidoAc", GetType(String))
        Dim CCzAN_M As New DataColumn("CocidoAn", GetType(String))
        Dim CCzCAN_M As New DataColumn("CocidoCan", GetType(String))

        ' The order of these Add calls fixes each column's ordinal: Lin is 0, Cod is 1 and
        ' CocidoCan is 26. MakeDataSetMaquina copies grid columns 1–26 into these ordinals by
        ' position, so reordering the adds would scramble new rows.
        dtMaquina.Columns.Add(LIN_M)
        dtMaquina.Columns.Add(COD_M)
        dtMaquina.Columns.Add(CAC_M)
        dtMaquina.Columns.Add(CAN_M)
        dtMaquina.Columns.Add(CCAN_M)
        dtMaquina.Columns.Add(TOTAL_M)
        dtMaquina.Columns.Add(LAC_M)
        dtMaquina.Columns.Add(LAN_M)
        dtMaquina.Columns.Add(LCAN_M)
        dtMaquina.Columns.Add(CAC2_M)
        dtMaquina.Columns.Add(CAN2_M)
        dtMaquina.Columns.Add(CCAN2_M)
        dtMaquina.Columns.Add(CLAC_M)
        dtMaquina.Columns.Add(CLAN_M)
        dtMaquina.Columns.Add(CLCAN_M)
        dtMaquina.Columns.Add(CPAC_M)
        dtMaquina.Columns.Add(CPAN_M)
        dtMaquina.Columns.Add(CPCAN_M)
        dtMaquina.Columns.Add(CHOAC_M)
        dtMaquina.Columns.Add(CHOAN_M)

        dtMaquina.Columns.Add(CHOCAN_M)
        dtMaquina.Columns.Add(LEAC_M)
        dtMaquina.Columns.Add(LEAN_M)
        dtMaquina.Columns.Add(LECAN_M)

        dtMaquina.Columns.Add(CCzAC_M)
        dtMaquina.Columns.Add(CCzAN_M)
        dtMaquina.Columns.Add(CCzCAN_M)
    End Function

    ''' <summary>
    ''' Merges one grid row into the tables. If a dtMaq row has the same Cod as a grid row, that
    ''' dtMaq row is overwritten from the grid. Otherwise a new row is appended to dtMaquina (by
    ''' position) and to dtMaq (by column name).
    ''' </summary>
    Private Function MakeDataSetMaquina()
        'dtMaq
        Dim Indice As Integer = 0

        ' The search compares each dtMaq row's Cod with column 1 of every grid row. If
        ' EstadoDetalle2 is already Duplicado on entry, the outer loop stops before searching, and
        ' the update path uses whatever Linea_2 was left from before.
        For y As Integer = 0 To dtMaq.Rows.Count - 1
            If EstadoDetalle2 = TipoEdicion.Duplicado Then Exit For
            For i As Integer = 0 To dgMaquina.Rows.Count - 1
                ' The IsDBNull test and AndAlso stop a blank grid code from reaching the
                ' comparison. Each non-matching cell resets EstadoDetalle2 to Ninguno, so a match
                ' found earlier survives only because Exit For leaves at once.
                If Not IsDBNull(dgMaquina.Item(1, i).Value) AndAlso dtMaq.Rows(y).Item("Cod") = dgMaquina.Item(1, i).Value Then
                    EstadoDetalle2 = TipoEdicion.Duplicado
                    ' Linea_2 stores the matched dtMaq row as a 1-based number, hence Linea_2 - 1
                    ' below. For example, a match on dtMaq row 0 with grid row 1 gives Linea_2 = 1
                    ' and Indice = 1. The outer loop then stops at its next check.
                    Linea_2 = y + 1
                    Indice = i
                    Exit For
                Else
                    EstadoDetalle2 = TipoEdicion.Ninguno
                End If
            Next
        Next

        If EstadoDetalle2 = TipoEdicion.Duplicado Then
            'actualizar fila
            dtMaq.Rows(Linea_2 - 1).Item("Nro") = dgMaquina.Item(0, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("Cod") = dgMaquina.Item(1, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT") = dgMaquina.Item(2, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT") = dgMaquina.Item(3, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN") = dgMaquina.Item(4, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("Real") = dgMaquina.Item(5, Indice).Value
            ' dtMaq's repeated ACT/ANT/CAN columns differ only by their number of trailing
            ' ChrW(160) characters. For k ≥ 1 added characters, the ACT column reads grid column
            ' 3k+3. For example, "ANT" with three ChrW(160) reads grid column 13. The names must
            ' match dtMaq exactly, including these characters, or the Item lookup fails.
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160)) = dgMaquina.Item(6, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160)) = dgMaquina.Item(7, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160)) = dgMaquina.Item(8, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(9, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(10, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160)) = dgMaquina.Item(11, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(12, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(13, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(14, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(15, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(16, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(17, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(18, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(19, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(20, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(21, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(22, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(23, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(24, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(25, Indice).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(26, Indice).Value
            ' Both values are cleared so the next call starts a fresh search and does not fall
            ' straight into the update path.
            Linea_2 = 0
            EstadoDetalle2 = TipoEdicion.Ninguno
        Else
            'agregar nueva fila
            Dim DRNew As DataRow
            ' The new line number is one more than dtMaquina's current row count; with 3 rows the
            ' new row gets Lin = 4.
            Dim Indice_2 As Integer = dtMaquina.Rows.Count + 1
            DRNew = dtMaquina.NewRow()
            DRNew.Item("Lin") = Indice_2
            ' Ordinals 1–26 receive grid columns 1–26 in the order set by MakeTableMaquina.
            ' Ordinal 0 (Lin) was set just above, and grid column 0 is not copied into dtMaquina.
            For c As Integer = 1 To 26
                DRNew.Item(c) = dgMaquina.Item(c, Indice).Value
            Next
            dtMaquina.Rows.Add(DRNew)
            ' An empty row is added to dtMaq first. It is then filled in place through its index
            ' rather than built before adding.
            dtMaq.Rows.Add(dtMaq.NewRow())
            ' Indice_2 is reused and now holds dtMaq's row count, so Indice_2 - 1 addresses the
            ' row just added. It no longer means dtMaquina's line number.
            Indice_2 = dtMaq.Rows.Count

            ' This writes to the row just added at the end of dtMaq. Indice is only set on a match,
            ' so here it is still 0 and the values come from the grid's first row.
            dtMaq.Rows(Indice_2 - 1).Item("Nro") = dgMaquina.Item(0, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("Cod") = dgMaquina.Item(1, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ACT") = dgMaquina.Item(2, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ANT") = dgMaquina.Item(3, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("CAN") = dgMaquina.Item(4, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("Real") = dgMaquina.Item(5, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ACT" & ChrW(160)) = dgMaquina.Item(6, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ANT" & ChrW(160)) = dgMaquina.Item(7, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("CAN" & ChrW(160)) = dgMaquina.Item(8, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ACT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(9, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ANT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(10, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("CAN" & ChrW(160) & ChrW(160)) = dgMaquina.Item(11, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(12, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(13, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(14, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(15, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(16, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(17, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(18, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(19, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(20, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(21, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(22, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(23, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(24, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(25, Indice).Value
            dtMaq.Rows(Indice_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(26, Indice).Value
        End If

    End Function

End Class
End Namespace
