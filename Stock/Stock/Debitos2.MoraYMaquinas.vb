' Adds the mora charge entry, the machine entry rows, keyboard navigation and the stamp-number
' lookups to the Debitos2 form. A mora detail is built from the entry text boxes into one row of
' dgdetallemora, and its rounded amounts are copied into three summary boxes. Key stays in a
' control's Tag while the visible code or number stays in its Text. The same pattern holds for the
' machine and machine-state fields, which are filled through a lookup opened with '*'. Pressing
' Enter in the amount boxes recalculates through Cargar_DetVentasCopia and moves focus along a
' fixed chain. Validating the stamp number loads its validity date and numbering range into
' form-level fields.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb

Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms

Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the single mora detail row from the entry boxes. It accepts the row only when every
    ''' field is non-blank, then mirrors its rounded amounts into TextBox50-52.
    ''' </summary>
    Sub agregarDetalleMora()

        ' Only one mora row is allowed. If the grid already holds a row, the user is warned, the
        ' entry boxes go through limpiarcargamora and focus returns to the code box without adding
        ' anything.
        If dgdetallemora IsNot Nothing Then
            If dgdetallemora.Rows.Count > 0 Then
                Mensaje("Sólo se puede agregar un detalle de este tipo...")
                limpiarcargamora()
                txtcodigomora.Focus()
                Exit Sub
            End If
        End If

        ' All five values are trimmed first, so a field holding only spaces counts as blank in the
        ' check below.
        Dim codigo As String = txtcodigomora.Text.Trim()
        Dim descripcion As String = txtdescripcionmora.Text.Trim()
        Dim cantidad As String = TxtMoneda205.Text.Trim()
        Dim excento As String = TxtMoneda206.Text.Trim()
        Dim total As String = TxtMoneda207.Text.Trim()


        ' A single blank field rejects the whole entry with a message, and no partial row is ever
        ' added.
        If Not String.IsNullOrWhiteSpace(codigo) AndAlso
       Not String.IsNullOrWhiteSpace(descripcion) AndAlso
       Not String.IsNullOrWhiteSpace(cantidad) AndAlso
       Not String.IsNullOrWhiteSpace(excento) AndAlso
       Not String.IsNullOrWhiteSpace(total) Then

            ' Todos los campos contienen valores
            Dim wDato(7) As String

            ' The Tag of txtcodigomora must already hold the item key at this point, because
            ' ToString is called on it directly. The key goes into column 0, ahead of the visible
            ' code.
            wDato(0) = txtcodigomora.Tag.ToString
            wDato(1) = codigo
            wDato(2) = descripcion
            wDato(3) = cantidad
            ' Columns 4 and 7 always get the fixed literals "1" and "10" rather than user input.
            ' The eight-slot order must match the column order of dgdetallemora.
            wDato(4) = "1"
            wDato(5) = excento
            wDato(6) = total
            wDato(7) = "10"


            ' Double.Parse follows the current culture, so the text must parse in that format.
            ' Math.Round(x, 0) uses banker's rounding: 2.5 gives 2 and 3.5 gives 4, so a total of
            ' 12500.5 shows as 12500.
            TextBox50.Text = Math.Round(Double.Parse(total), 0)
            TextBox51.Text = Math.Round(Double.Parse(excento), 0)
            TextBox52.Text = Math.Round(Double.Parse(cantidad), 0)

            ' The row is added only after the three summary boxes have been filled from the same
            ' strings.
            Me.dgdetallemora.Rows.Add(wDato)
            limpiarcargamora()
            ' Clearing CurrentCell leaves the new row unselected, so no cell appears highlighted
            ' after the add.
            Me.dgdetallemora.CurrentCell = Nothing
            txtcodigomora.Focus()

        Else
            ' The rejection path also clears the entry boxes, so the user starts the entry again
            ' from empty fields.
            Mensaje("Ingrese un producto válido para este proceso..")
            limpiarcargamora()

        End If

    End Sub

    Private Sub panelmora_Paint(sender As Object, e As PaintEventArgs) Handles panelmora.Paint

    End Sub

    ''' <summary>
    ''' Asks for confirmation before abandoning the mora charge. Answering No keeps the panel open
    ''' with cleared entry boxes.
    ''' </summary>
    Private Sub btncancelarmora_Click(sender As Object, e As EventArgs) Handles btncancelarmora.Click

        Dim result2 As DialogResult = MessageBox.Show(Me, "Estas seguro de cancelar el cobro de mora?", "Cobro de Mora",
                                   MessageBoxButtons.YesNo)

        If result2 = DialogResult.Yes Then
            ' On Yes, other handlers are called directly with Nothing for sender and e, so
            ' btncargarmora_Click and TxtMoneda51_Validated must not depend on those arguments.
            formateargrid()
            btncargarmora_Click(Nothing, Nothing)
            TxtMoneda51_Validated(Nothing, Nothing)
            ' The panel is hidden before the button colour is chosen. The colour reflects whatever
            ' rows dgdetallemora still holds after the calls above.
            Me.panelmora.Visible = False

            If dgdetallemora IsNot Nothing Then
                If dgdetallemora.Rows.Count > 0 Then
                    ' OrangeRed marks that a mora detail is still loaded, and ActiveCaption marks
                    ' an empty grid.
                    Me.btncargarmora.BackColor = Color.OrangeRed
                Else
                    Me.btncargarmora.BackColor = System.Drawing.SystemColors.ActiveCaption

                End If
            End If


        Else

            limpiarcargamora()
            txtcodigomora.Focus()

        End If


    End Sub

    ''' <summary>
    ''' Enter recalculates through Cargar_DetVentasCopia and then moves focus to TxtMoneda50. The
    ''' handlers below repeat this for the chain 171 → 170 → 169 → 168 → 167 → 165 → 166 → 154.
    ''' </summary>
    Private Sub TxtMoneda159_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda159.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda50.Focus()
        End If
        ' KeyAscii is never changed in this handler, so Handled is set only when the typed
        ' character itself is code 0.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda50_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda50.TextChanged

    End Sub

    Private Sub Panel4_Paint(sender As Object, e As PaintEventArgs) Handles Panel4.Paint

    End Sub

    Private Sub Label171_Click(sender As Object, e As EventArgs) Handles Label171.Click

    End Sub

    ''' <summary>
    ''' Same Enter behaviour as TxtMoneda159: recalculate first, then advance focus to TxtMoneda170.
    ''' </summary>
    Private Sub TxtMoneda171_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda171.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda170.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda170_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda170.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda169.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda169_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda169.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda168.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda168_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda168.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda167.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The chain skips from 167 to 165 and then returns to 166, so the focus order differs from the
    ''' numeric order.
    ''' </summary>
    Private Sub TxtMoneda167_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda167.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda165.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda165_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda165.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda166.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Last link of this chain: Enter recalculates and hands focus to TxtMoneda154.
    ''' </summary>
    Private Sub TxtMoneda166_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda166.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda154.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Six amount boxes share one handler. Down arrow always jumps to TxtMoneda51 and Up arrow
    ''' always jumps to TxtMoneda17, whichever box fired it.
    ''' </summary>
    Private Sub TxtMon_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda62.KeyDown, TxtMoneda69.KeyDown, TxtMoneda68.KeyDown, TxtMoneda67.KeyDown, TxtMoneda66.KeyDown, TxtMoneda151.KeyDown
        If e.KeyCode = Keys.Down Then
            Me.TxtMoneda51.Focus()
        ElseIf e.KeyCode = Keys.Up Then
            Me.TxtMoneda17.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any character missing from Principal.StringCadena gets KeyAscii set to 0, and the check at
    ''' the end then discards the keystroke. Enter and '*' only work if they are in that set.
    ''' </summary>
    Private Sub TextBox40_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox40.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox41.Focus()
            End If

            ' '*' (code 42) opens the MAQUINA lookup instead of being typed, and e.Handled keeps
            ' the asterisk out of the box.
            If KeyAscii = 42 Then
                Call MdBuscador.Buscar_Tabla_Ultimo("MAQUINA", "DESMAQUINA", "CODMAQUINA", "NUMMAQUINA", "Buscar Máquina", "", "", "", "", "", "", "", "", "", "", "")
                ' A returned key of 0 is taken as no selection. Tag, Text and Label139 are reset
                ' together so they never disagree.
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox40.Tag = 0
                    TextBox40.Text = ""
                    Label139.Text = ""
                Else
                    ' The lookup key goes into Tag. The machine number and the trimmed description
                    ' are then read for that key and company Principal.EmpCodigo.
                    TextBox40.Tag = MdBuscador.Campo_clave_tablas
                    TextBox40.Text = sentFuncion.Descripcion_Tabla("NUMMAQUINA", "MAQUINA", "CODMAQUINA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                    Label139.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESMAQUINA)", "MAQUINA", "CODMAQUINA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                e.Handled = True
            End If
        End If


        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Applies the same character filter as TextBox40; Enter moves focus to TextBox42 and there is
    ''' no lookup here.
    ''' </summary>
    Private Sub TextBox41_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox41.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox42.Focus()
            End If

        End If


        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Machine state field with the same filter and '*' lookup pattern as TextBox40. It reads from
    ''' ESTADOMAQUINA and writes the description to Label137.
    ''' </summary>
    Private Sub TextBox42_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox42.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox43.Focus()
            End If


            If KeyAscii = 42 Then
                Call MdBuscador.Buscar_Tabla_Ultimo("ESTADOMAQUINA", "DESCRIPCION", "CODESTADO", "NUMESTADO", "Buscar Estado de Máquina", "", "", "", "", "", "", "", "", "", "", "")
                ' Key 0 clears the state's Tag, Text and Label137, which makes Val(TextBox42.Text)
                ' zero and blocks agregarMaq until a state is chosen.
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox42.Tag = 0
                    TextBox42.Text = ""
                    Label137.Text = ""
                Else
                    TextBox42.Tag = MdBuscador.Campo_clave_tablas
                    TextBox42.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOMAQUINA", "CODESTADO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                    Label137.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCRIPCION)", "ESTADOMAQUINA", "CODESTADO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                e.Handled = True
            End If
        End If


        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter in the last machine field submits the entry through agregarMaq, provided Enter passes
    ''' the StringCadena filter.
    ''' </summary>
    Private Sub TextBox43_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox43.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                Call agregarMaq()

            End If
        End If


        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Checks the three machine fields in screen order and stops at the first failure, putting
    ''' focus back on that box.
    ''' </summary>
    Sub agregarMaq()

        If TextBox40.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox40.Focus()
            Exit Sub
        End If
        If TextBox41.Text = "" Then
            Mensaje("El Numero ingresado no existe")
            TextBox41.Focus()
            Exit Sub
        End If
        ' Val reads leading digits only, so "", "abc" and "0" all count as no state, while "3x"
        ' counts as 3.
        If Val(TextBox42.Text) = 0 Then
            Mensaje("Ingrese el Estado")
            TextBox42.Focus()
            Exit Sub
        End If

        ' MakeDataSetMaquina runs before the binding because the grid reads myDataSet's dtMaquina
        ' table, and MakeDataStyleMaquina runs between them.
        Call MakeDataSetMaquina()
        Call MakeDataStyleMaquina()

        dgMaquina.DataSource = myDataSet.tables("dtMaquina")

        ' When dtMaquina has no rows the grid is unbound and shows nothing rather than an empty
        ' bound table.
        If dtMaquina.Rows.Count > 0 Then
        Else
            dgMaquina.DataSource = Nothing
        End If

        ' The inputs are cleared only after the table has been rebuilt and bound.
        Call LimpiarNuevaMaq()

    End Sub

    ''' <summary>
    ''' Clears only the Text of the four machine boxes; their Tag values and Label137/Label139 keep
    ''' their contents.
    ''' </summary>
    Sub LimpiarNuevaMaq()

        TextBox40.Text = ""
        TextBox41.Text = ""
        TextBox42.Text = ""
        TextBox43.Text = ""

    End Sub

    ''' <summary>
    ''' The stamp number must be exactly 8 characters long, so "1234567" triggers the message. Even
    ''' then the lookups below still run with the current text.
    ''' </summary>
    Private Sub TextBox45_Validated(sender As Object, e As EventArgs) Handles TextBox45.Validated
        If Me.TextBox45.TextLength <> 8 Then
            Mensaje("El Número de Timbrado debe tener 8 dígitos")
            TextBox45.Focus()
        End If



        ' Every query here uses the same filter. TextBox44 is left-padded with zeros to 3
        ' characters ("7" becomes "007"), single quotes are doubled, and TextBox45 is the
        ' NROTIMBRADO value. SQL Server style 103 returns the date as dd/mm/yyyy.
        FechitaHastaValidezTimbrado = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", "IP = '" & TextBox44.Text.Trim.PadLeft(3, "0").Replace("'", "''") & "' AND NROTIMBRADO ", TextBox45.Text.Trim, Principal.EmpCodigo)
        ' RANGO1 and RANGO2 are read into DesdeRango and HastaRango. Together with the validity
        ' date they hold the data for the current stamp number.
        DesdeRango = Principal.funcion.Descripcion_Tabla("RANGO1", "DETPC", "IP = '" & TextBox44.Text.Trim.PadLeft(3, "0").Replace("'", "''") & "' AND NROTIMBRADO ", TextBox45.Text.Trim, Principal.EmpCodigo)
        HastaRango = Principal.funcion.Descripcion_Tabla("RANGO2", "DETPC", "IP = '" & TextBox44.Text.Trim.PadLeft(3, "0").Replace("'", "''") & "' AND NROTIMBRADO ", TextBox45.Text.Trim, Principal.EmpCodigo)

    End Sub

    ''' <summary>
    ''' Sending TAB on focus moves focus straight on to the next control in tab order, so this box
    ''' is never left focused.
    ''' </summary>
    Private Sub TextBox46_GotFocus(sender As Object, e As EventArgs) Handles TextBox46.GotFocus
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Focused radio buttons turn yellow and revert to Transparent on Leave. Only RadioButton1 and
    ''' RadioButton2 also start Timer1.
    ''' </summary>
    Private Sub RadioButton1_Enter(sender As Object, e As EventArgs) Handles RadioButton1.Enter
        RadioButton1.BackColor = Color.Yellow
        Timer1.Start()
    End Sub

    Private Sub RadioButton2_Enter(sender As Object, e As EventArgs) Handles RadioButton2.Enter
        RadioButton2.BackColor = Color.Yellow
        Timer1.Start()
    End Sub

    Private Sub RadioButton5_Enter(sender As Object, e As EventArgs) Handles RadioButton5.Enter
        RadioButton5.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Shared with rbDeposito, so the colour is applied through sender rather than a named control.
    ''' </summary>
    Private Sub RadioButton6_Enter(sender As Object, e As EventArgs) Handles RadioButton6.Enter, rbDeposito.Enter
        CType(sender, RadioButton).BackColor = Color.Yellow
    End Sub

    Private Sub RadioButton7_Enter(sender As Object, e As EventArgs) Handles RadioButton7.Enter
        RadioButton7.BackColor = Color.Yellow
    End Sub

    Private Sub RadioButton8_Enter(sender As Object, e As EventArgs) Handles RadioButton8.Enter
        RadioButton8.BackColor = Color.Yellow
    End Sub

    Private Sub RadioButton1_Leave(sender As Object, e As EventArgs) Handles RadioButton1.Leave
        RadioButton1.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton2_Leave(sender As Object, e As EventArgs) Handles RadioButton2.Leave
        RadioButton2.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton5_Leave(sender As Object, e As EventArgs) Handles RadioButton5.Leave
        RadioButton5.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Shared Leave handler that mirrors the shared Enter handler above for RadioButton6 and
    ''' rbDeposito.
    ''' </summary>
    Private Sub RadioButton6_Leave(sender As Object, e As EventArgs) Handles RadioButton6.Leave, rbDeposito.Leave
        CType(sender, RadioButton).BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton7_Leave(sender As Object, e As EventArgs) Handles RadioButton7.Leave
        RadioButton7.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton8_Leave(sender As Object, e As EventArgs) Handles RadioButton8.Leave
        RadioButton8.BackColor = Color.Transparent
    End Sub


    ''' <summary>
    ''' Applies two fixed font settings. The first group becomes Microsoft Sans Serif 10.25 bold and
    ''' the group from TxtMoneda83 onward becomes 8.25 regular. Each assignment creates a new Font
    ''' object for that box.
    ''' </summary>
    Sub CantidadesNeg()
        TxtMoneda17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda178.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda177.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda176.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda175.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda174.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda173.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda172.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda32.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda33.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda34.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda36.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda37.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda38.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda39.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda40.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda41.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda164.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda163.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda162.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda161.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda160.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda159.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda158.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda42.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda43.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda44.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda45.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda46.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda47.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda48.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda49.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda50.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda171.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda170.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda169.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda168.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda167.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda166.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda165.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda53.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda54.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda55.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda56.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda57.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda58.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda59.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda60.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda66.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda151.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda68.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda62.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda67.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda69.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda154.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda61.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda156.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda179.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda181.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda51.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        TxtMoneda52.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold)
        ' The regular 8.25 group runs from here to the end of the method; any box added to either
        ' group must use the matching size and style.
        TxtMoneda83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda90.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda92.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda101.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda102.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda103.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda104.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda105.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda106.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda107.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda108.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda119.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda120.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda121.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda122.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda123.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda124.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda125.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda126.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        TxtMoneda128.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
    End Sub
End Class
End Namespace
