' Drives the sort and branch-filter panel of a report form. Up to four combo-box criteria, each
' with an ascending check box, are turned by ArmarOrden into an ORDER BY tail that is appended to
' the shared condiciones text. Two branch text boxes take a number or, with the asterisk key, call
' Buscar_Tabla over SUCURSAL_COB, then resolve code and description into their Tag and label.
' Enter and arrow keys move focus through the date fields, branch fields and show button. Criteria
' are expected to be filled in order, and the fourth combo and the second clear button enforce
' part of that order.
Imports Stock.MdBuscador

Namespace Stock
Partial Public Class ControlContadores
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtSucursalDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtSucursalHasta As System.Windows.Forms.TextBox
    Friend WithEvents lblSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents lblSucursalDesde As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents Fecha2 As Fecha.Fecha

    ''' <summary>
    ''' Query text shared across the form; ArmarOrden only appends to it, so whatever filter text it
    ''' holds must be built before sorting is added.
    ''' </summary>
    Private condiciones As String

    ''' <summary>
    ''' Refuses a fourth criterion while the third is empty, and drops a choice that repeats
    ''' criterion 1, 2 or 3 by clearing the selection.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        If ComboBox3.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe empezar por el Criterio 1, 2,...", Nothing)
            ' Clearing the items also drops the rejected selection; cargarcombobox4 then refills
            ' the list so the combo can be used again.
            ComboBox4.Items.Clear()
            cargarcombobox4()
            ComboBox3.Focus()
            Exit Sub
        End If

        If Me.ComboBox4.Text = Me.ComboBox1.Text Or Me.ComboBox4.Text = Me.ComboBox2.Text Or Me.ComboBox4.Text = Me.ComboBox3.Text Then
            Me.ComboBox4.SelectedIndex = -1
        End If

    End Sub

    Private Sub cmdLimpiar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Keeps criteria contiguous: criterion 2 cannot be cleared while criterion 3 still has text,
    ''' which would leave a gap in the sort chain.
    ''' </summary>
    Private Sub cmdLimpiar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        If ComboBox3.Text.Trim.Length > 0 Then
            Principal.Mensaje("Debe eliminar primero el Criterio 3", Nothing)
            If ComboBox3.Enabled = True Then ComboBox3.Focus()
        Else
            ComboBox2.SelectedIndex = -1
            ComboBox2.Focus()
        End If
    End Sub

    Private Sub cmdLimpiar3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub

    Private Sub cmdLimpiar4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar4.Click
        ComboBox4.SelectedIndex = -1
        ComboBox4.Focus()
    End Sub

    ''' <summary>
    ''' Maps each combo label to its column name, removes repeats, then appends the ORDER BY text to
    ''' condiciones. A combo with no selection, or a label outside the four cases, leaves its
    ''' criterio Nothing, which Trim treats as empty.
    ''' </summary>
    Sub ArmarOrden()

        Dim criterio1 As String
        Dim criterio2 As String
        Dim criterio3 As String
        Dim criterio4 As String

        Select Case ComboBox1.SelectedItem
            Case "FECHA"
                criterio1 = "FECHACOMPRA"
            Case "PROVEEDOR"
                criterio1 = "APELLIDO"
            Case "COMPROBANTE"
                criterio1 = "NUMTIPOCOMPRO"
            Case "PRODUCTO"
                criterio1 = "DESPRODUCTO"
        End Select

        Select Case ComboBox2.SelectedItem
            Case "FECHA"
                criterio2 = "FECHACOMPRA"
            Case "PROVEEDOR"
                criterio2 = "APELLIDO"
            Case "COMPROBANTE"
                criterio2 = "NUMTIPOCOMPRO"
            Case "PRODUCTO"
                criterio2 = "DESPRODUCTO"
        End Select

        Select Case ComboBox3.SelectedItem
            Case "FECHA"
                criterio3 = "FECHACOMPRA"
            Case "PROVEEDOR"
                criterio3 = "APELLIDO"
            Case "COMPROBANTE"
                criterio3 = "NUMTIPOCOMPRO"
            Case "PRODUCTO"
                criterio3 = "DESPRODUCTO"
        End Select

        Select Case ComboBox4.SelectedItem
            Case "FECHA"
                criterio4 = "FECHACOMPRA"
            Case "PROVEEDOR"
                criterio4 = "APELLIDO"
            Case "COMPROBANTE"
                criterio4 = "NUMTIPOCOMPRO"
            Case "PRODUCTO"
                criterio4 = "DESPRODUCTO"
        End Select

        ' A later criterion equal to an earlier one is blanked so no column appears twice.
        ' Example: FECHA in combos 1 and 3 makes criterio3 empty, so FECHACOMPRA is listed once.
        Select Case criterio2
            Case criterio1
                criterio2 = ""
        End Select
        Select Case criterio3
            Case criterio1
                criterio3 = ""
            Case criterio2
                criterio3 = ""
        End Select

        Select Case criterio4
            Case criterio1

                criterio4 = ""
            Case criterio2
                criterio4 = ""
            Case criterio3
                criterio4 = ""
        End Select

        Dim Listo As Boolean = False

        ' Nothing is appended when no criterion is set, so the query keeps its default order.
        ' Otherwise the text is added to whatever condiciones already holds, so it must run after
        ' any filter text. Branch number always sorts first. Example: FECHA ascending, then
        ' PROVEEDOR descending, gives " ORDER BY NUMSUCURSAL, FECHACOMPRA, APELLIDO  DESC".
        If Trim(criterio1 & criterio2 & criterio3 & criterio4).Length <> 0 Then
            condiciones &= " ORDER BY NUMSUCURSAL"

            ' CheckBox4 to CheckBox7 belong to criteria 1 to 4. An unchecked box adds DESC to that
            ' column only.
            If Trim(criterio1).Length <> 0 Then
                condiciones &= ", " & criterio1 & ""
                If CheckBox4.Checked = False Then
                    condiciones &= " DESC"
                End If
            End If

            If Trim(criterio2).Length <> 0 Then
                condiciones &= ", " & criterio2 & " "
                If CheckBox5.Checked = False Then
                    condiciones &= " DESC"
                End If
            End If

            If Trim(criterio3).Length <> 0 Then
                condiciones &= ", " & criterio3 & " "
                If CheckBox6.Checked = False Then
                    condiciones &= " DESC"
                End If
            End If

            If Trim(criterio4).Length <> 0 Then
                condiciones &= ", " & criterio4 & " "
                If CheckBox7.Checked = False Then
                    condiciones &= " DESC"
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' An asterisk (42) runs the branch search instead of being typed. Enter (13) moves on to the
    ''' second branch box. A null character (0) is swallowed.
    ''' </summary>
    Private Sub txtSucursalDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 42 Then

            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key is read as no branch chosen, so the box keeps its previous text.
            If Campo_clave_tablas <> 0 Then
                txtSucursalDesde.Text = Campo_numero_tablas
                ' Called directly so Tag and label fill at once, without waiting for the box to
                ' lose focus.
                txtSucursalDesde_Validated(Nothing, Nothing)
            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            txtSucursalHasta.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Resolves the typed branch number with two queries. Tag gets the branch code and the label
    ''' gets the trimmed description. Quotes are doubled so the text fits inside a SQL string
    ''' literal. Blank text leaves the earlier Tag and label untouched.
    ''' </summary>
    Private Sub txtSucursalDesde_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If txtSucursalDesde.Text.Trim <> "" Then
            txtSucursalDesde.Tag = Principal.funcion.ConsultarDatoRapido("select CODSUCURSALCOB from SUCURSAL_COB where NUMSUCURSALCOB = '" & txtSucursalDesde.Text.Replace("'", "''") & "' ")
            lblSucursalDesde.Text = Principal.funcion.ConsultarDatoRapido("select isnull(rtrim(DESSUCURSALCOB), '') from SUCURSAL_COB where NUMSUCURSALCOB = '" & txtSucursalDesde.Text.Replace("'", "''") & "' ")
        End If

    End Sub

    ''' <summary>
    ''' Same key handling as the first branch box, except that Enter moves focus to the show button.
    ''' </summary>
    Private Sub txtSucursalHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtSucursalHasta.Text = Campo_numero_tablas
                txtSucursalHasta_Validated(Nothing, Nothing)
            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the first branch box's resolution, writing to the second box's Tag and label.
    ''' </summary>
    Private Sub txtSucursalHasta_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If txtSucursalHasta.Text.Trim <> "" Then
            txtSucursalHasta.Tag = Principal.funcion.ConsultarDatoRapido("select CODSUCURSALCOB from SUCURSAL_COB where NUMSUCURSALCOB = '" & txtSucursalHasta.Text.Replace("'", "''") & "' ")
            lblSucursalHasta.Text = Principal.funcion.ConsultarDatoRapido("select isnull(rtrim(DESSUCURSALCOB), '') from SUCURSAL_COB where NUMSUCURSALCOB = '" & txtSucursalHasta.Text.Replace("'", "''") & "' ")
        End If

    End Sub

    ''' <summary>
    ''' Up arrow from the show button returns to the second branch box, ending the arrow-key chain
    ''' Fecha2, first branch box, second branch box, show button.
    ''' </summary>
    Private Sub cmdMostrar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up
                txtSucursalHasta.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Down arrow from the clear button enters the chain at the first date field.
    ''' </summary>
    Private Sub cmdLimpiar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Up goes back to the second date field and Down goes forward to the second branch box.
    ''' Marking the key handled stops further default handling of the arrow.
    ''' </summary>
    Private Sub txtSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                txtSucursalHasta.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Up returns to the first branch box and Down advances to the show button.
    ''' </summary>
    Private Sub txtSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up
                txtSucursalDesde.Focus()
                e.Handled = True
            Case Keys.Down
                cmdMostrar.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Selects existing text on focus so typing replaces the whole number. An empty box is skipped.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.GotFocus, txtNumSucursalHasta.GotFocus

        Dim rtn As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)

        If rtn.Text.Length > 0 Then
            rtn.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Steps through a date laid out as two digits, a separator, two digits, a separator and four
    ''' digits. When the caret reaches position 2 the next two characters are selected. At 5 the
    ''' last four are selected. The position is held as a String and converted back for the Case
    ''' comparison.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim SelStart As String = sender.SelectionStart

        Select Case SelStart
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select

    End Sub
    ''' <summary>
    ''' Selects the first two-character segment when a date field gains focus, so typing starts by
    ''' overwriting it.
    ''' </summary>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.Select(0, 2)
    End Sub

End Class
End Namespace
