' Handles the filter and sort controls of a customer-credit form: a from/to customer range, two
' date boxes, and four ranked sort criteria. Each customer box takes a typed number, or opens a
' lookup dialog on '*'. Its Validated handler turns the number into the customer's key, kept in
' Tag, and the surname, shown in the label. ArmarOrden turns the four criteria combos and their
' checkboxes into an ORDER BY clause appended to the shared condiciones string, so the filter text
' must already be there when it runs. KeyDown handlers chain the arrow keys between fields, and
' the date handlers move the selection from segment to segment while typing.
Namespace Stock
Partial Public Class ControlCreditosClientes
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtClienteDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtClienteHasta As System.Windows.Forms.TextBox
    Friend WithEvents lblSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents lblSucursalDesde As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents Fecha2 As Fecha.Fecha

    ''' <summary>
    ''' Query text shared with the rest of the class. ArmarOrden only appends to it and never clears
    ''' it, so whatever it holds beforehand stays in front of the ORDER BY.
    ''' </summary>
    Dim condiciones As String

    ''' <summary>
    ''' Criterio 4 may only be chosen once criterio 3 is set; otherwise its list is rebuilt through
    ''' cargarcombobox4 and focus goes back to ComboBox3. A field already used by criteria 1 to 3 is
    ''' rejected by clearing the selection.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If ComboBox3.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar por el Criterio 1, 2,...", Nothing)
            ComboBox4.Items.Clear()
            cargarcombobox4()
            ComboBox3.Focus()
        ElseIf ComboBox4.Text = ComboBox1.Text Or ComboBox4.Text = ComboBox2.Text Or ComboBox4.Text = ComboBox3.Text Then
            ComboBox4.SelectedIndex = -1
        End If
    End Sub

    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Criteria are removed from the back: criterio 2 can only be cleared while criterio 3 is
    ''' empty.
    ''' </summary>
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        If ComboBox3.Text.Trim.Length = 0 Then
            ComboBox2.SelectedIndex = -1
            ComboBox2.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 3", Nothing)
            If ComboBox3.Enabled Then ComboBox3.Focus()
        End If
    End Sub

    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub

    Private Sub cmdLimpiar4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar4.Click
        ComboBox4.SelectedIndex = -1
        ComboBox4.Focus()
    End Sub
    ''' <summary>
    ''' Maps each combo's caption to a column: FECHA to FECHACOMPRA, PROVEEDOR to APELLIDO,
    ''' COMPROBANTE to NUMTIPOCOMPRO, PRODUCTO to DESPRODUCTO. An unselected or unknown item leaves
    ''' its string Nothing, which the concatenation and Trim below treat as empty.
    ''' </summary>
    Sub ArmarOrden()
        'para armar el order by
        Dim cadena1, cadena2, cadena3, cadena4 As String
        Select Case ComboBox1.SelectedItem
            Case "FECHA"
                cadena1 = "FECHACOMPRA"

            Case "PROVEEDOR"
                cadena1 = "APELLIDO"

            Case "COMPROBANTE"
                cadena1 = "NUMTIPOCOMPRO"

            Case "PRODUCTO"
                cadena1 = "DESPRODUCTO"

        End Select
        Select Case ComboBox2.SelectedItem
            Case "FECHA"
                cadena2 = "FECHACOMPRA"

            Case "PROVEEDOR"
                cadena2 = "APELLIDO"

            Case "COMPROBANTE"
                cadena2 = "NUMTIPOCOMPRO"

            Case "PRODUCTO"
                cadena2 = "DESPRODUCTO"

        End Select
        Select Case ComboBox3.SelectedItem
            Case "FECHA"
                cadena3 = "FECHACOMPRA"

            Case "PROVEEDOR"
                cadena3 = "APELLIDO"

            Case "COMPROBANTE"
                cadena3 = "NUMTIPOCOMPRO"

            Case "PRODUCTO"
                cadena3 = "DESPRODUCTO"

        End Select
        Select Case ComboBox4.SelectedItem
            Case "FECHA"
                cadena4 = "FECHACOMPRA"

            Case "PROVEEDOR"
                cadena4 = "APELLIDO"

            Case "COMPROBANTE"
                cadena4 = "NUMTIPOCOMPRO"

            Case "PRODUCTO"
                cadena4 = "DESPRODUCTO"

        End Select
        ' Blanks a later criterion that repeats an earlier one, so each column is listed once;
        ' blank criteria are skipped when the clause is built.
        Select Case cadena2
            Case cadena1
                cadena2 = ""
        End Select
        Select Case cadena3
            Case cadena1
                cadena3 = ""
            Case cadena2
                cadena3 = ""
        End Select
        Select Case cadena4
            Case cadena1
                cadena4 = ""
            Case cadena2
                cadena4 = ""
            Case cadena3
                cadena4 = ""
        End Select
        Dim yahay As Boolean
        yahay = False
        'ahora en el string tengo hasta 4 campos del order by y armo la sentencia
        If (Trim(cadena1 & cadena2 & cadena3 & cadena4).Length <> 0) Then 'si hay campos en cadena1 a cadena4 entonces armo el order by
            condiciones = condiciones & " ORDER BY NUMSUCURSAL"
            If (Trim(cadena1).Length <> 0) Then
                condiciones = condiciones & ", " & cadena1 & ""
                If (CheckBox4.Checked = False) Then
                    condiciones = condiciones & " DESC"
                End If
            End If
            If (Trim(cadena2).Length <> 0) Then
                condiciones = condiciones & ", " & cadena2 & " "
                If (CheckBox5.Checked = False) Then
                    condiciones = condiciones & " DESC"
                End If
            End If
            If (Trim(cadena3).Length <> 0) Then
                condiciones = condiciones & ", " & cadena3 & " "
                If (CheckBox6.Checked = False) Then
                    condiciones = condiciones & " DESC"
                End If
            End If
            If (Trim(cadena4).Length <> 0) Then
                condiciones = condiciones & ", " & cadena4 & " "
                If (CheckBox7.Checked = False) Then
                    condiciones = condiciones & " DESC"
                End If
            End If
        End If
    End Sub
    Private Sub txtSucursalDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucursalDesde.KeyPress
        ' '*' (42) opens the Buscar_Tabla lookup on CLIENTES. A nonzero Campo_clave_tablas means a
        ' row was picked; its Campo_numero_tablas is copied into the box and resolved through the
        ' Validated handler. Handled keeps the '*' out of the text.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtClienteDesde.Text = Campo_numero_tablas
                txtSucursalDesde_Validated(Nothing, Nothing)
            End If
            e.Handled = True
        End If
        ' Enter moves on to the 'to' customer box.
        If KeyAscii = 13 Then txtClienteHasta.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Resolves the typed customer number to CODCLIENTE, stored in Tag, and to the trimmed surname
    ''' for the label. Single quotes are doubled so the number stays inside its SQL literal. An
    ''' empty box leaves Tag and label as they were.
    ''' </summary>
    Private Sub txtSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucursalDesde.Validated
        If txtClienteDesde.Text.Trim <> "" Then
            txtClienteDesde.Tag = funcion.ConsultarDatoRapido("select CODCLIENTE from CLIENTES where NUMCLIENTE = '" & Replace(txtClienteDesde.Text, "'", "''") & "' ")
            lblSucursalDesde.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(APELLIDO), '') from CLIENTES where NUMCLIENTE = '" & Replace(txtClienteDesde.Text, "'", "''") & "' ")
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as the 'from' handler, filling the 'to' customer; Enter jumps to cmdMostrar
    ''' instead.
    ''' </summary>
    Private Sub txtSucursalHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtClienteHasta.Text = Campo_numero_tablas
                txtSucursalHasta_Validated(Nothing, Nothing)
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same resolution as the 'from' box, filling Tag and lblSucursalHasta for the 'to' customer.
    ''' </summary>
    Private Sub txtSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If txtClienteHasta.Text.Trim <> "" Then
            txtClienteHasta.Tag = funcion.ConsultarDatoRapido("select CODCLIENTE from CLIENTES where NUMCLIENTE = '" & Replace(txtClienteHasta.Text, "'", "''") & "' ")
            lblSucursalHasta.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(APELLIDO), '') from CLIENTES where NUMCLIENTE = '" & Replace(txtClienteHasta.Text, "'", "''") & "' ")
        End If
    End Sub
    ''' <summary>
    ''' Up from the button returns to the 'to' customer box.
    ''' </summary>
    Private Sub cmdMostrar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdMostrar.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtClienteHasta.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub cmdLimpiar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdLimpiar.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Fecha1.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Arrow keys walk the field order Fecha2, 'from' customer, 'to' customer, cmdMostrar; Handled
    ''' stops the key from also moving the caret.
    ''' </summary>
    Private Sub txtSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSucursalDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus() : e.Handled = True
            Case Keys.Down
                txtClienteHasta.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub txtSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtClienteDesde.Focus() : e.Handled = True
            Case Keys.Down
                cmdMostrar.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Shared focus handler for text boxes: selecting the existing text lets a new entry overwrite
    ''' it. The cast throws if the sender is not a TextBox.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txt As TextBox
        txt = CType(sender, TextBox)
        If txt.Text.Length > 0 Then
            txt.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Late-bound on sender. When the caret reaches position 2 or 5, just past a two-character
    ''' segment, the next segment (characters 3-4, then 6-9) is selected so typing replaces it. For
    ''' example, after two characters are typed the caret sits at 2 and characters 3 and 4 become
    ''' selected.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        Dim itr As String = sender.SelectionStart
        Select Case itr
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub
    ''' <summary>
    ''' Entering a date box selects its first two characters, starting the segment-by-segment entry
    ''' above.
    ''' </summary>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        sender.Select(0, 2)
    End Sub
End Class
End Namespace
