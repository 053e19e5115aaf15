' Resets and restyles parts of the DebitosMod form and copies dgMaquina grid rows into in-memory
' tables. limpiarP5 clears a block of entry fields after calling LimpiarNuevaMaq,
' LimpiarDatabinds_Debito drops the data bindings of Panel4's controls so they can be bound again,
' and lbl restyles a run of labels. Key and validation handlers filter typing in TextBox28 and
' move focus between Fecha2, TxtMoneda51 and TextBox31. MakeDataSetMaquina adds rows to dtMaquina,
' the table MakeTableMaquina creates, so that table has to exist before it runs; it also updates
' or appends rows of dtMaq, matched on the Cod column.
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When _ban is 0 the two text boxes are emptied and locked; any other value leaves their text
    ''' and edit state as they were. The listed TxtMoneda fields are then set to 0 in every case.
    ''' </summary>
    Public Sub limpiarP5()

        If _ban = 0 Then
            TextBox32.Text = ""
            TextBox32.ReadOnly = True
            TextBox33.Text = ""
            TextBox33.ReadOnly = True
        End If

        ' LimpiarNuevaMaq runs before the zeroing, so any value it writes into these TxtMoneda
        ' fields is replaced by 0.
        LimpiarNuevaMaq()
        ' The integer 0 is turned into the text "0" by VB's implicit conversion. The numbering
        ' jumps from 65 to 78, so TxtMoneda66 to TxtMoneda77 are not touched.
        TxtMoneda63.Text = 0
        TxtMoneda64.Text = 0
        TxtMoneda65.Text = 0
        TxtMoneda78.Text = 0
        TxtMoneda79.Text = 0
        TxtMoneda80.Text = 0
        TxtMoneda81.Text = 0
        TxtMoneda82.Text = 0
        TxtMoneda83.Text = 0
        TxtMoneda84.Text = 0
        TxtMoneda85.Text = 0
        TxtMoneda86.Text = 0
        TxtMoneda87.Text = 0
        TxtMoneda88.Text = 0
        TxtMoneda89.Text = 0
        TxtMoneda90.Text = 0
        TxtMoneda91.Text = 0
        TxtMoneda92.Text = 0
        TxtMoneda93.Text = 0
        TxtMoneda94.Text = 0
        TxtMoneda95.Text = 0
        TxtMoneda96.Text = 0
        TxtMoneda97.Text = 0
        TxtMoneda98.Text = 0
        TxtMoneda99.Text = 0
        TxtMoneda100.Text = 0
        TxtMoneda101.Text = 0
        TxtMoneda102.Text = 0
        TxtMoneda103.Text = 0
        TxtMoneda104.Text = 0
        TxtMoneda105.Text = 0
        TxtMoneda106.Text = 0
        TxtMoneda107.Text = 0
        TxtMoneda108.Text = 0
        TxtMoneda109.Text = 0
        TxtMoneda110.Text = 0
        TxtMoneda111.Text = 0
        TxtMoneda112.Text = 0
        TxtMoneda113.Text = 0
        TxtMoneda114.Text = 0
        TxtMoneda115.Text = 0
        TxtMoneda116.Text = 0
        TxtMoneda117.Text = 0
        TxtMoneda118.Text = 0
        TxtMoneda119.Text = 0
        TxtMoneda120.Text = 0
        TxtMoneda121.Text = 0
        TxtMoneda122.Text = 0
        TxtMoneda123.Text = 0
        TxtMoneda124.Text = 0
        TxtMoneda125.Text = 0
        TxtMoneda126.Text = 0
        TxtMoneda127.Text = 0
        TxtMoneda128.Text = 0

    End Sub

    ''' <summary>
    ''' Makes one pass over Panel4.Controls for each control type, clearing text boxes, labels,
    ''' group boxes, radio buttons and TxtMoneda fields in that order. Only direct children of
    ''' Panel4 are visited, so controls nested inside a GroupBox or other container keep their
    ''' bindings, as do controls of any other type.
    ''' </summary>
    Public Sub LimpiarDatabinds_Debito()
        'SE LIMPIA EL CONTENIDO DE LOS DATABINDS PARA LUEGO SER REFRESCADOS CUANDO SE ELIJA UN NRO DE FACTURA DEL COMBO
        For Each ctl As Control In Panel4.Controls
            If TypeOf (ctl) Is TextBox Then
                ctl.DataBindings().Clear()
            End If
        Next
        For Each ctl As Control In Panel4.Controls
            If TypeOf (ctl) Is Label Then
                ctl.DataBindings().Clear()
            End If
        Next
        For Each ctl As Control In Panel4.Controls
            If TypeOf (ctl) Is GroupBox Then
                ctl.DataBindings().Clear()
            End If
        Next
        For Each ctl As Control In Panel4.Controls
            If TypeOf (ctl) Is RadioButton Then
                ctl.DataBindings().Clear()
            End If
        Next
        For Each ctl As Control In Panel4.Controls
            ' If TxtMoneda.TxtMoneda derives from TextBox, the first pass has already cleared
            ' these bindings, and clearing an empty collection again changes nothing.
            If TypeOf (ctl) Is TxtMoneda.TxtMoneda Then
                ctl.DataBindings().Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gives Label98 through Label106 white, bold, 8-point Microsoft Sans Serif text. Each label
    ''' receives its own new Font object, and each call creates fresh ones.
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
    ''' Arrow navigation for Fecha2: Up goes back to TxtMoneda51 and Down moves on to TextBox31.
    ''' Every other key passes through unchanged.
    ''' </summary>
    Private Sub Fecha2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda51.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Lets through only digits, Enter (13) and Backspace (8) by looking up the typed character in
    ''' val. Any other key sets Codigo to 0, and the check at the end marks it handled, so it never
    ''' reaches the box.
    ''' </summary>
    Private Sub TextBox28_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim Codigo As Short
        Codigo = Asc(e.KeyChar)
        Dim val As Object = "0123456789" & vbCr & vbBack

        If InStr(val, Chr(Codigo)) = 0 Then
            Codigo = 0
        Else
            ' 48 to 57 are the character codes of '0' to '9'.
            If Codigo >= 48 And Codigo <= 57 Then
                ' The slash is appended before the typed character lands, so typing 12345678
                ' yields 12/34/5678. Only a digit appends one; Enter and Backspace
                ' never do.
                If TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5 Then
                    TextBox28.AppendText("/")
                End If
            End If
            ' Enter moves focus to TextBox31 but is not suppressed, because Codigo stays 13.
            If Codigo = 13 Then TextBox31.Focus()
        End If

        If Codigo = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves focus to TextBox31. '*' (code 42) passes Fecha2.Mensaje to Mensaje and is
    ''' swallowed so it is not typed. All other keys, digits included, are left for Fecha2 to
    ''' handle.
    ''' </summary>
    Private Sub Fecha2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Codigo As Short
        Codigo = Asc(e.KeyChar)

        If Codigo = 13 Then TextBox31.Focus()

        If Codigo = 42 Then
            Mensaje(Fecha2.Mensaje)
            e.Handled = True
        End If

        ' Asc returns 0 only for the null character, so that is the only key this line suppresses.
        If Codigo = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs after focus has left Fecha2, for example after Enter sends it to TextBox31.
    ''' Mensaje(Fecha2.Mensaje) runs on every pass. When FechaCadena does not parse as a date, the
    ''' user is warned and focus is pulled back to Fecha2.
    ''' </summary>
    Private Sub Fecha2_Validated(sender As Object, e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        If IsDate(Fecha2.FechaCadena) = False Then
            Mensaje("La fecha introducida no es válida")
            Fecha2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Assigns a new, empty dtMaquina with Lin (Int64) followed by 26 string columns. Any rows the
    ''' previous table held are discarded. The function returns Nothing and is used only for this
    ''' side effect.
    ''' </summary>
    Private Function MakeTableMaquina()
        dtMaquina = New DataTable("dtMaquina")
        'COLUMNAS2
        Dim Col As New DataColumn("Lin", GetType(System.Int64))
        Dim Col2 As New DataColumn("Cod", GetType(System.String))
        Dim Col3 As New DataColumn("CortoAc", GetType(System.String))
        Dim Col4 As New DataColumn("CortoAn", GetType(System.String))
        Dim Col5 As New DataColumn("CortoCan", GetType(System.String))
        Dim Col6 As New DataColumn("Real", GetType(System.String))
        Dim Col7 As New DataColumn("LargoAc", GetType(System.String))
        Dim Col8 As New DataColumn("LargoAn", GetType(System.String))
        Dim Col9 As New DataColumn("LargoCan", GetType(System.String))
        Dim Col10 As New DataColumn("CortadoAc", GetType(System.String))
        Dim Col11 As New DataColumn("CortadoAn", GetType(System.String))
        Dim Col12 As New DataColumn("Cortado", GetType(System.String))
        Dim Col13 As New DataColumn("CLecheAc", GetType(System.String))
        Dim Col14 As New DataColumn("CLecheAn", GetType(System.String))
        Dim Col15 As New DataColumn("CLecheCan", GetType(System.String))
        Dim Col16 As New DataColumn("CapuAc", GetType(System.String))
        Dim Col17 As New DataColumn("CapuAn", GetType(System.String))
        Dim Col18 As New DataColumn("CapuCan", GetType(System.String))
        Dim Col19 As New DataColumn("ChocoAc", GetType(System.String))
        Dim Col20 As New DataColumn("ChocoAn", GetType(System.String))
        Dim Col21 As New DataColumn("ChocoCan", GetType(System.String))
        Dim Col22 As New DataColumn("LecheAc", GetType(System.String))
        Dim Col23 As New DataColumn("LecheAn", GetType(System.String))
        Dim Col24 As New DataColumn("LecheCan", GetType(System.String))
        Dim Col25 As New DataColumn("CocidoAc", GetType(System.String))
        Dim Col26 As New DataColumn("CocidoAn", GetType(System.String))
        Dim Col27 As New DataColumn("CocidoCan", GetType(System.String))

        'AGREGAR COLUMNAS2
        dtMaquina.Columns.Add(Col)
        ' Columns are added in declaration order, which fixes their ordinals: Lin is 0, Cod is 1
        ' and CocidoCan is 26.
        dtMaquina.Columns.Add(Col2)
        dtMaquina.Columns.Add(Col3)
        dtMaquina.Columns.Add(Col4)
        dtMaquina.Columns.Add(Col5)
        dtMaquina.Columns.Add(Col6)
        dtMaquina.Columns.Add(Col7)
        dtMaquina.Columns.Add(Col8)
        dtMaquina.Columns.Add(Col9)
        dtMaquina.Columns.Add(Col10)
        dtMaquina.Columns.Add(Col11)
        dtMaquina.Columns.Add(Col12)
        dtMaquina.Columns.Add(Col13)
        dtMaquina.Columns.Add(Col14)
        dtMaquina.Columns.Add(Col15)
        dtMaquina.Columns.Add(Col16)
        dtMaquina.Columns.Add(Col17)
        dtMaquina.Columns.Add(Col18)
        dtMaquina.Columns.Add(Col19)
        dtMaquina.Columns.Add(Col20)
        dtMaquina.Columns.Add(Col21)
        dtMaquina.Columns.Add(Col22)
        dtMaquina.Columns.Add(Col23)
        dtMaquina.Columns.Add(Col24)
        dtMaquina.Columns.Add(Col25)
        dtMaquina.Columns.Add(Col26)
        dtMaquina.Columns.Add(Col27)
    End Function

    ''' <summary>
    ''' Copies one dgMaquina row into dtMaq. When a dtMaq row's Cod equals column 1 of a grid row,
    ''' that dtMaq row is overwritten; otherwise a row is appended to both dtMaquina and dtMaq.
    ''' EstadoDetalle2 (2 means found) and Linea_2 (1-based position) are form fields, and the
    ''' function returns Nothing.
    ''' </summary>
    Private Function MakeDataSetMaquina()
        'LLENAR TABLA DETALLE2 TEMPORAL DE NOTA CREDITO X VENTA CON LA GRILLA2

        Dim val2 As Integer = 0

        ' Compares each dtMaq row with each grid row. A match exits the inner loop, and the
        ' EstadoDetalle2 check at the top of the next outer pass then exits the outer loop. Grid
        ' rows whose column 1 is DBNull are skipped as non-matches.
        For Fila = 0 To dtMaq.Rows.Count - 1
            If EstadoDetalle2 = 2 Then Exit For
            For i = 0 To dgMaquina.Rows.Count - 1
                If Not IsDBNull(dgMaquina.Item(1, i).Value) AndAlso dtMaq.Rows(Fila).Item("Cod") = dgMaquina.Item(1, i).Value Then
                    EstadoDetalle2 = 2
                    ' Linea_2 is 1-based, so Fila 0 is stored as 1 and the writes below index with
                    ' Linea_2 - 1.
                    Linea_2 = Fila + 1
                    val2 = i
                    Exit For
                Else
                    ' Each non-matching grid row resets the flag to 0; the Exit For on a match is
                    ' what keeps a hit from being undone.
                    EstadoDetalle2 = 0
                End If
            Next i
        Next Fila

        If EstadoDetalle2 = 2 Then
            ' Grid columns 0 to 26 map to dtMaq columns by position: 0 Nro, 1 Cod, 2 to 4
            ' ACT/ANT/CAN, 5 Real. From column 6 on, each group of three repeats ACT/ANT/CAN with
            ' one more trailing Chr(160) per group. For example, grid column 20 falls in group (20
            ' - 3) \ 3 = 5, and 20 Mod 3 = 2 selects CAN, giving CAN plus five Chr(160).
            dtMaq.Rows(Linea_2 - 1).Item("Nro") = (dgMaquina.Item(0, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("Cod") = (dgMaquina.Item(1, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ACT") = (dgMaquina.Item(2, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ANT") = (dgMaquina.Item(3, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("CAN") = (dgMaquina.Item(4, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("Real") = (dgMaquina.Item(5, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & Chr(160)) = (dgMaquina.Item(6, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & Chr(160)) = (dgMaquina.Item(7, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & Chr(160)) = (dgMaquina.Item(8, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & Chr(160) & Chr(160)) = (dgMaquina.Item(9, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & Chr(160) & Chr(160)) = (dgMaquina.Item(10, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & Chr(160) & Chr(160)) = (dgMaquina.Item(11, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(12, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(13, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(14, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(15, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(16, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(17, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(18, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(19, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(20, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(21, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(22, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(23, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(24, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(25, val2).Value)
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(26, val2).Value)
            ' Both fields are cleared so the next call starts its search fresh; if the flag stayed
            ' at 2, the check at the top of the outer loop would exit on the first pass.
            Linea_2 = 0
            EstadoDetalle2 = 0

        Else
            'AGREGAR COLUMNAS EN LA ROW , ROW CONTENDRA TODAS LAS COLUMNAS
            'PRIMERO AGREGAR ESTA LINEA DE CODIGO PARA SU ULTERIOR ELIMINACION
            Dim val As Integer = dtMaquina.Rows.Count + 1
            Dim Lr As DataRow
            Lr = dtMaquina.NewRow
            ' val was taken from dtMaquina's row count before the add, so with 3 existing rows the
            ' new Lin is 4. No other column of this row is filled.
            Lr.Item("Lin") = val
            dtMaquina.Rows.Add(Lr)
            ' A blank row is appended to dtMaq and val is reset to dtMaq's new count, so val - 1
            ' addresses the row just added even when the two tables hold different row counts.
            dtMaq.Rows.Add(dtMaq.NewRow())
            val = dtMaq.Rows.Count
            'LUEGO AGREGAR DATOS
            dtMaq.Rows(val - 1).Item("Nro") = (dgMaquina.Item(0, val2).Value)
            dtMaq.Rows(val - 1).Item("Cod") = (dgMaquina.Item(1, val2).Value)
            dtMaq.Rows(val - 1).Item("ACT") = (dgMaquina.Item(2, val2).Value)
            dtMaq.Rows(val - 1).Item("ANT") = (dgMaquina.Item(3, val2).Value)
            dtMaq.Rows(val - 1).Item("CAN") = (dgMaquina.Item(4, val2).Value)
            dtMaq.Rows(val - 1).Item("Real") = (dgMaquina.Item(5, val2).Value)
            dtMaq.Rows(val - 1).Item("ACT" & Chr(160)) = (dgMaquina.Item(6, val2).Value)
            dtMaq.Rows(val - 1).Item("ANT" & Chr(160)) = (dgMaquina.Item(7, val2).Value)
            dtMaq.Rows(val - 1).Item("CAN" & Chr(160)) = (dgMaquina.Item(8, val2).Value)
            dtMaq.Rows(val - 1).Item("ACT" & Chr(160) & Chr(160)) = (dgMaquina.Item(9, val2).Value)
            dtMaq.Rows(val - 1).Item("ANT" & Chr(160) & Chr(160)) = (dgMaquina.Item(10, val2).Value)
            dtMaq.Rows(val - 1).Item("CAN" & Chr(160) & Chr(160)) = (dgMaquina.Item(11, val2).Value)
            dtMaq.Rows(val - 1).Item("ACT" & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(12, val2).Value)
            dtMaq.Rows(val - 1).Item("ANT" & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(13, val2).Value)
            dtMaq.Rows(val - 1).Item("CAN" & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(14, val2).Value)
            dtMaq.Rows(val - 1).Item("ACT" & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(15, val2).Value)
            dtMaq.Rows(val - 1).Item("ANT" & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(16, val2).Value)
            dtMaq.Rows(val - 1).Item("CAN" & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(17, val2).Value)
            dtMaq.Rows(val - 1).Item("ACT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(18, val2).Value)
            dtMaq.Rows(val - 1).Item("ANT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(19, val2).Value)
            dtMaq.Rows(val - 1).Item("CAN" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(20, val2).Value)
            dtMaq.Rows(val - 1).Item("ACT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(21, val2).Value)
            dtMaq.Rows(val - 1).Item("ANT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(22, val2).Value)
            dtMaq.Rows(val - 1).Item("CAN" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(23, val2).Value)
            dtMaq.Rows(val - 1).Item("ACT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(24, val2).Value)
            dtMaq.Rows(val - 1).Item("ANT" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(25, val2).Value)
            dtMaq.Rows(val - 1).Item("CAN" & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160) & Chr(160)) = (dgMaquina.Item(26, val2).Value)

        End If
    End Function

End Class
End Namespace
