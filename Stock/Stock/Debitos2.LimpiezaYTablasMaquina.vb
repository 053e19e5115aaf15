' Resets and prepares part of the Debitos2 form: it zeroes and locks entry boxes, removes data
' bindings from the direct children of Panel4, styles a group of labels, and handles keyboard
' entry and validation for two date fields. It also builds the dtMaquina table and keeps dtMaq in
' step with the dgMaquina grid. MakeDataSetMaquina either updates the dtMaq row whose Cod matches
' a grid row or appends a new row to both dtMaquina and dtMaq. That append needs dtMaquina to
' exist, so MakeTableMaquina must run first. The form fields _ban, EstadoDetalle2, Linea_2,
' dtMaquina and dtMaq carry state between these methods and the rest of the form.
Imports System.Data
Imports BD.Funciones

Imports vb = Microsoft.VisualBasic

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

#Region "Funciones LimpiarP5"
    ''' <summary>
    ''' Calls LimpiarNuevaMaq before resetting the amount boxes. Only TxtMoneda63–65 and
    ''' TxtMoneda78–128 are set to zero here; TxtMoneda66–77 keep whatever they held.
    ''' </summary>
    Public Sub limpiarP5()

        ' TextBox32 and TextBox33 are emptied and made read-only only when _ban is 0; for any
        ' other value they keep their text and editability.
        If _ban = 0 Then
            TextBox32.Text = ""
            TextBox32.ReadOnly = True

            TextBox33.Text = ""
            TextBox33.ReadOnly = True
        End If

        LimpiarNuevaMaq()

        ' Assigning the integer 0 to Text converts it to the string "0", so each box shows zero
        ' rather than being left empty.
        TxtMoneda63.Text = 0 'INEC 1 lineas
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
#End Region

#Region "LIMPIAR DATABINDS"
    ''' <summary>
    ''' Uses five separate passes over Panel4.Controls, one per control type. Panel4.Controls holds
    ''' only the panel's direct children, so controls nested inside a GroupBox on the panel keep
    ''' their bindings. Clearing first lets new bindings be added to the same properties later,
    ''' because DataBindings.Add rejects a second binding on a property that is already bound.
    ''' </summary>
    Public Sub LimpiarDatabinds_Debito()


        'LIMPIAR DATABINDS DE LOS TEXTBOX
        For Each c2 As Control In Panel4.Controls
            If TypeOf c2 Is TextBox Then
                c2.DataBindings.Clear()
            End If
        Next

        'LIMPIAR DATABINDS DE LOS LABEL
        For Each c2 As Control In Panel4.Controls
            If TypeOf c2 Is Label Then
                c2.DataBindings.Clear()
            End If
        Next

        'LIMPIAR DATABINDS DE LOS GroupBox
        For Each c2 As Control In Panel4.Controls
            If TypeOf c2 Is GroupBox Then
                c2.DataBindings.Clear()
            End If
        Next

        'LIMPIAR DATABINDS DE LOS RadioButton
        For Each c2 As Control In Panel4.Controls
            If TypeOf c2 Is RadioButton Then
                c2.DataBindings.Clear()
            End If
        Next

        'LIMPIAR DATABINDS DE LOS TxtMoneda
        For Each c2 As Control In Panel4.Controls
            ' A control that matches more than one of these type tests is simply cleared again;
            ' calling Clear on an empty bindings collection has no effect.
            If TypeOf c2 Is TxtMoneda.TxtMoneda Then
                c2.DataBindings.Clear()
            End If
        Next


    End Sub
#End Region

    ''' <summary>
    ''' Gives Label98 through Label106, nine labels, white bold 8-point Microsoft Sans Serif text.
    ''' Each assignment creates a new Font object.
    ''' </summary>
    Sub lbl()
        'colores letras labels
        Label98.ForeColor = Color.White
        Label98.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        Label99.ForeColor = Color.White
        Label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        Label100.ForeColor = Color.White
        Label100.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        Label101.ForeColor = Color.White
        Label101.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        Label102.ForeColor = Color.White
        Label102.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        Label103.ForeColor = Color.White
        Label103.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        Label104.ForeColor = Color.White
        Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        Label105.ForeColor = Color.White
        Label105.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        Label106.ForeColor = Color.White
        Label106.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
    End Sub

#Region "Fecha2"

    ''' <summary>
    ''' Arrow-key navigation: Up moves focus back to TxtMoneda51 and Down moves it forward to
    ''' TextBox31. Any other key is left to Fecha2_KeyPress and the control.
    ''' </summary>
    Private Sub Fecha2_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda51.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select

    End Sub

#End Region

#Region "Fecha3"

    ''' <summary>
    ''' Restricts the box to digits, carriage return and backspace. Any other character sets a to 0,
    ''' and that is the only case in which the key is swallowed.
    ''' </summary>
    Private Sub TextBox28_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox28.KeyPress

        Dim a As Short = Asc(e.KeyChar)

        'Si no presiono 1 2 3 4 5 6 7 8 9 0 Tab y Enter
        If InStr("0123456789" & vbCr & vbBack, Chr(a)) = 0 Then
            a = 0
        Else
            ' The slash is appended before the typed digit is inserted. AppendText moves the caret
            ' to the end, so the digit lands after the slash. For example, with "12" in the box,
            ' typing 0 gives "12/0", and at "12/03" the next digit gives "12/03/2". Backspace and
            ' Enter fall outside the 48–57 digit range and never add a slash.
            If a >= 48 And a <= 57 And (TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5) Then
                TextBox28.AppendText("/")
            End If
            'Sólo pasa el foco si se presiona Enter
            If a = 13 Then TextBox31.Focus()
        End If

        ' Setting Handled drops the keystroke so it never reaches the text box. Enter and
        ' backspace are not marked handled here, so the control still receives them.
        If a = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter (13) only moves focus to TextBox31, which in turn raises Fecha2's validation events.
    ''' The asterisk key is consumed and triggers the message call instead of being typed.
    ''' </summary>
    Private Sub Fecha2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim a As Short = Asc(e.KeyChar)
        'Sólo pasa el foco si se presiona Enter
        If a = 13 Then TextBox31.Focus()
        'Se llama al formulario para seleccionar la fecha
        If a = 42 Then
            ' 42 is the character code of the asterisk. Handled is set right after the call so the
            ' asterisk does not appear in the date field.
            Mensaje(Fecha2.Mensaje)
            e.Handled = True
        End If

        ' a is 0 only for a NUL character, so ordinary keys other than the asterisk reach Fecha2
        ' unchanged.
        If a = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs after focus has already left Fecha2. It first calls Mensaje with Fecha2.Mensaje, then
    ''' checks FechaCadena with IsDate.
    ''' </summary>
    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        'Se llama al formulario para seleccionar la fecha
        Mensaje(Fecha2.Mensaje)
        'Si no es una fecha válida se llama al formulario para seleccionar la fecha
        If Not IsDate(Fecha2.FechaCadena) Then
            ' When the text is not a date, the extra message is shown and focus is pulled back to
            ' Fecha2. The user therefore returns to the field until a value IsDate accepts is
            ' entered.
            Mensaje("La fecha introducida no es válida")
            Fecha2.Focus()
        End If

    End Sub

#End Region

#Region "Tabla Maquina"

    ''' <summary>
    ''' Replaces the dtMaquina field with a new, empty table of 27 columns: Lin as Int64 and 26
    ''' string columns, starting with Cod and Real and followed mostly by Ac/An/Can triples per
    ''' item. Any rows the previous table held are discarded, so calling it again resets dtMaquina.
    ''' The function sets no return value; its effect is the new field value.
    ''' </summary>
    Private Function MakeTableMaquina()
        dtMaquina = New DataTable("dtMaquina")
        Dim Lin As New DataColumn("Lin", GetType(Int64))
        Dim Codigo As New DataColumn("Cod", GetType(String))
        Dim CortoAc As New DataColumn("CortoAc", GetType(String))
        Dim CortoAn As New DataColumn("CortoAn", GetType(String))
        Dim CortoCan As New DataColumn("CortoCan", GetType(String))
        Dim Real As New DataColumn("Real", GetType(String))
        Dim LargoAc As New DataColumn("LargoAc", GetType(String))
        Dim LargoAn As New DataColumn("LargoAn", GetType(String))
        Dim LargoCan As New DataColumn("LargoCan", GetType(String))
        Dim CortadoAc As New DataColumn("CortadoAc", GetType(String))
        Dim CortadoAn As New DataColumn("CortadoAn", GetType(String))
        Dim Cortado As New DataColumn("Cortado", GetType(String))
        Dim CLecheAc As New DataColumn("CLecheAc", GetType(String))
        Dim CLecheAn As New DataColumn("CLecheAn", GetType(String))
        Dim CLecheCan As New DataColumn("CLecheCan", GetType(String))
        Dim CapuAc As New DataColumn("CapuAc", GetType(String))
        Dim CapuAn As New DataColumn("CapuAn", GetType(String))
        Dim CapuCan As New DataColumn("CapuCan", GetType(String))
        Dim ChocoAc As New DataColumn("ChocoAc", GetType(String))
        Dim ChocoAn As New DataColumn("ChocoAn", GetType(String))
        Dim ChocoCan As New DataColumn("ChocoCan", GetType(String))
        Dim LecheAc As New DataColumn("LecheAc", GetType(String))
        Dim LecheAn As New DataColumn("LecheAn", GetType(String))
        Dim LecheCan As New DataColumn("LecheCan", GetType(String))
        Dim CocidoAc As New DataColumn("CocidoAc", GetType(String))
        Dim CocidoAn As New DataColumn("CocidoAn", GetType(String))
        Dim CocidoCan As New DataColumn("CocidoCan", GetType(String))

        dtMaquina.Columns.Add(Lin)
        dtMaquina.Columns.Add(Codigo)
        dtMaquina.Columns.Add(CortoAc)
        dtMaquina.Columns.Add(CortoAn)
        dtMaquina.Columns.Add(CortoCan)
        dtMaquina.Columns.Add(Real)
        dtMaquina.Columns.Add(LargoAc)
        dtMaquina.Columns.Add(LargoAn)
        dtMaquina.Columns.Add(LargoCan)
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
    ''' Copies one dgMaquina grid row into dtMaq. If some grid row's column 1 equals a dtMaq row's
    ''' Cod, that dtMaq row is overwritten. Otherwise a numbered row is added to dtMaquina and a new
    ''' row is appended to dtMaq. dtMaq must already contain the columns Nro, Cod, ACT, ANT, CAN,
    ''' Real and the space-suffixed ACT/ANT/CAN names used below.
    ''' </summary>
    Private Function MakeDataSetMaquina()

        ' Fil is assigned only when a match is found. In the append branch it is still 0, so the
        ' values are copied from the first grid row, and the grid must then have at least one row.
        Dim Fil As Integer = 0

        ' The outer loop reads EstadoDetalle2 before this method sets it, so it relies on the
        ' field being 0 on entry. The update branch resets the field to 0 at its end.
        For i As Integer = 0 To dtMaq.Rows.Count - 1
            If EstadoDetalle2 = 2 Then Exit For
            For l As Integer = 0 To dgMaquina.Rows.Count - 1
                ' The DBNull guard keeps empty grid cells out of the comparison. On the first
                ' match the inner loop ends, and the outer loop ends at its next check because
                ' EstadoDetalle2 is 2.
                If Not IsDBNull(dgMaquina.Item(1, l).Value) AndAlso dtMaq.Rows(i).Item("Cod") = dgMaquina.Item(1, l).Value Then
                    EstadoDetalle2 = 2 'True
                    Linea_2 = i + 1
                    Fil = l
                    Exit For
                Else
                    ' Each non-matching grid row resets the flag to 0, so after a full inner pass
                    ' without a match the flag reads 0. If dgMaquina has no rows, the inner loop
                    ' never runs and the flag stays as it was.
                    EstadoDetalle2 = 0 'False
                End If

            Next
        Next

        ' Linea_2 holds the matched dtMaq index plus one, so Linea_2 - 1 addresses the matched
        ' row. For example, a match at i = 3 gives Linea_2 = 4 and updates dtMaq.Rows(3).
        If EstadoDetalle2 = 2 Then ' Actualiza linea


            ' Grid columns 0–5 map directly to Nro, Cod, ACT, ANT, CAN and Real.
            dtMaq.Rows(Linea_2 - 1).Item("Nro") = dgMaquina.Item(0, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("Cod") = dgMaquina.Item(1, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT") = dgMaquina.Item(2, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT") = dgMaquina.Item(3, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN") = dgMaquina.Item(4, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("Real") = dgMaquina.Item(5, Fil).Value

            ' Grid columns 6–26 come in seven ACT/ANT/CAN groups. Each group's names are suffixed
            ' with one more non-breaking space (ChrW(160)), which keeps every column name distinct
            ' within dtMaq. For grid column c, the suffix length is (c - 6) \ 3 + 1 and (c - 6)
            ' Mod 3 picks ACT, ANT or CAN. For example, column 20 gives 14 \ 3 + 1 = 5 spaces and
            ' 14 Mod 3 = 2, so it maps to "CAN" plus five spaces.
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160)) = dgMaquina.Item(6, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160)) = dgMaquina.Item(7, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160)) = dgMaquina.Item(8, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(9, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(10, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160)) = dgMaquina.Item(11, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(12, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(13, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(14, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(15, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(16, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(17, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(18, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(19, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(20, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(21, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(22, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(23, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(24, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(25, Fil).Value
            dtMaq.Rows(Linea_2 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(26, Fil).Value

            ' Both shared fields are cleared so the next call starts its search with
            ' EstadoDetalle2 = 0.
            Linea_2 = 0
            EstadoDetalle2 = 0

        Else ' Agrega Linea
            ' In the append branch only Lin is set on the new dtMaquina row; its other columns
            ' stay empty. The readings themselves go into dtMaq.
            Dim Renglon_2 As DataRow

            ' The new line number is one past the current row count of dtMaquina. For example, 4
            ' existing rows give Lin = 5.
            Dim Linea_22 As Integer = dtMaquina.Rows.Count + 1

            Renglon_2 = dtMaquina.NewRow()
            Renglon_2.Item("Lin") = Linea_22
            dtMaquina.Rows.Add(Renglon_2)
            ' An empty row is appended to dtMaq first. Linea_22 is then reassigned to the new row
            ' count, so Linea_22 - 1 is the index of that last row and no longer the dtMaquina
            ' line number.
            dtMaq.Rows.Add(dtMaq.NewRow())
            Linea_22 = dtMaq.Rows.Count

            ' The values are written to the row just added at the end of dtMaq.
            dtMaq.Rows(Linea_22 - 1).Item("Nro") = dgMaquina.Item(0, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("Cod") = dgMaquina.Item(1, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ACT") = dgMaquina.Item(2, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ANT") = dgMaquina.Item(3, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("CAN") = dgMaquina.Item(4, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("Real") = dgMaquina.Item(5, Fil).Value

            dtMaq.Rows(Linea_22 - 1).Item("ACT" & ChrW(160)) = dgMaquina.Item(6, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ANT" & ChrW(160)) = dgMaquina.Item(7, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("CAN" & ChrW(160)) = dgMaquina.Item(8, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ACT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(9, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ANT" & ChrW(160) & ChrW(160)) = dgMaquina.Item(10, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("CAN" & ChrW(160) & ChrW(160)) = dgMaquina.Item(11, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(12, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(13, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(14, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(15, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(16, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(17, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(18, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(19, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(20, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(21, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(22, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(23, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ACT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(24, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("ANT" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(25, Fil).Value
            dtMaq.Rows(Linea_22 - 1).Item("CAN" & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160) & ChrW(160)) = dgMaquina.Item(26, Fil).Value




        End If


    End Function
#End Region
End Class
End Namespace
