' Handles the keyboard for a data-entry form: KeyPress handlers filter typed characters, move
' focus on Enter, and open a lookup on '*', while KeyDown handlers give arrow-key movement between
' fields. With Enter, focus runs TextBox3 → TextBox4 → TextBox6 → TextBox29 → TextBox30 →
' TextBox31 → TextBox32 → TextBox33 → TextBox37 → TextBox38, then to TextBox9 or CheckBox1, and
' finally toward cmdGrabar. Lookups return their result through the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas, which each handler copies into its box: the
' key goes to Tag and the visible number to Text. Every KeyPress handler uses the same rule:
' setting the local KeyAscii to 0 means "swallow this key" and ends in e.Handled = True. The order
' lookup in TextBox38 only works after TextBox4.Tag holds a sale key. Option Compare Text makes
' the InStr filters and the string comparisons here case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class EntregaMercaderiaRemision
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are declared WithEvents so that Handles clauses in this class can attach to
    ''' their events.
    ''' </summary>
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Up/Down keys walk the vertical chain TextBox31 ↔ TextBox32 ↔ TextBox33 ↔ TextBox37 ↔
    ''' TextBox38 ↔ CheckBox1, matching the order that Enter follows in the KeyPress handlers.
    ''' </summary>
    Private Sub TextBox32_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox31.Focus()
            Case Keys.Down : TextBox33.Focus()
        End Select
    End Sub

    Private Sub TextBox33_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox32.Focus()
            Case Keys.Down : TextBox37.Focus()
        End Select
    End Sub

    Private Sub TextBox37_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox33.Focus()
            Case Keys.Down
                ' Marking Down as handled keeps the text box from also processing the arrow after
                ' focus has moved.
                TextBox38.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox38_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox38.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox37.Focus() : e.Handled = True
            Case Keys.Down : CheckBox1.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' TextBox9 and TxtMoneda13 form a two-field loop: both Up and Down in either box jump to the
    ''' other one.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TxtMoneda13.Focus() : e.Handled = True
            Case Keys.Up : TxtMoneda13.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown

    End Sub

    Private Sub TxtMoneda13_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda13.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox9.Focus() : e.Handled = True
            Case Keys.Up : TextBox9.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Delete on the detail grid asks for confirmation first; only a Yes answer reaches Mensaje.
    ''' e.Handled is never set here.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(sender As Object, e As KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are swallowed. Enter moves on to TextBox4, and '*'
    ''' opens the comprobante-type lookup.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' KeyAscii is cleared before the '*' test below, so the lookup only runs if StringCadena
        ' itself contains '*'.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else : If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key means the lookup returned no selection, so Tag and Text keep their
            ' previous values.
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            ' Clearing KeyAscii stops the '*' itself from being typed into the box after the
            ' lookup closes.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to TextBox6 with no character filter. '*' searches sales, showing the date in
    ''' CONVERT style 103 and the sale number joined with CONTADO for MODALIDADPAGO 0 or CREDITO for
    ''' 1.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then
            Dim dtsconsultas As New DataSet
            Buscar_Tabla_Ultimo("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Ventas", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Here the key is compared with the string "0", unlike the numeric 0 used in the other
            ' lookups. Either way, a zero key leaves the box as it was.
            If Not Campo_clave_tablas = "0" Then
                TextBox4.Tag = Campo_clave_tablas
                ' The text is fetched again by key rather than taken from Campo_numero_tablas,
                ' because the lookup's number column holds the combined "number - mode" label and
                ' only the trimmed NUMVENTA should show.
                TextBox4.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMVENTA)", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo, True)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Builds a slash-separated mask while digits are typed. KeyPress runs before the character is
    ''' inserted, so typing 1 2 3 4 5 6 finds lengths 2 and 5 and produces 12/34/56.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii >= 48 And KeyAscii <= 57 Then
            ' Only the text length is checked, so a backspace or a mid-text edit can leave slashes
            ' in other positions.
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If

        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only characters in StringCadena are accepted. Enter skips ahead to TextBox29.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If Not (InStr(StringCadena, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox29.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim cadena2
        ' The allowed set is letters (including ñ and accented vowels), / & # @, digits, backspace
        ' (8), Enter (13), space and '*'.
        cadena2 = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" & "0123456789" & Chr(8) + Chr(13) & " *"
        If Not (InStr(cadena2, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda13.Focus()
            End If
            ' '*' is cleared before the lookup so it is not typed. Text and Tag are then read from
            ' SUCURSAL by matching NUMSUCURSAL against the returned Campo_clave_tablas.
            If KeyAscii = 42 Then
                KeyAscii = 0
                Me.buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                TextBox8.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on an empty TextBox9 asks whether to save, with No as the default button. Yes moves
    ''' focus to cmdGrabar and No keeps focus here. A non-empty box moves on to TxtMoneda4 instead.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                If MessageBox.Show("Desea grabar la Entrega con Remisión?", "ATENCIÓN", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    cmdGrabar.Focus()
                Else
                    TextBox9.Focus()
                End If
            Else
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' opens a LINEA lookup and then binds Text to the NUMCODIGO column of the dataset returned
    ''' for the chosen key.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox15.Focus()
        If KeyAscii = 42 Then
            Dim dtsconsultas As New DataSet
            Me.buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            ' Existing bindings are cleared first because WinForms throws if a second binding is
            ' added for the same Text property.
            TextBox14.DataBindings.Clear()
            ' The freshly created dataset is empty, so disposing and clearing it has no data
            ' effect; the variable is replaced on the next line.
            dtsconsultas.Dispose()
            dtsconsultas.Clear()
            dtsconsultas = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsconsultas, "Table.NUMCODIGO"))
            ' Trimming assigns Text directly. This only affects the value currently shown and is
            ' not written back through the binding.
            TextBox14.Text = TextBox14.Text.Trim
            TextBox14.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Works the same way as TextBox14_KeyPress: a LINEA lookup bound to NUMCODIGO, then Enter
    ''' moves to TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox16.Focus()
        If KeyAscii = 42 Then
            Dim dtsconsultas As New DataSet
            Me.buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            TextBox15.DataBindings.Clear()
            dtsconsultas.Dispose()
            dtsconsultas.Clear()
            dtsconsultas = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsconsultas, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim
            TextBox15.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the same character set as TextBox8. On '*' a SUCURSAL lookup fills Tag, Text and
    ''' Label31 (the description) only when a non-zero key comes back. Enter moves to TextBox2.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim cadena2
        cadena2 = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" & "0123456789" & Chr(8) + Chr(13) & " *"
        If Not (InStr(cadena2, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If

        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Works like the LINEA handlers but searches RUBRO; Enter moves to TextBox19.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox19.Focus()
        If KeyAscii = 42 Then
            Dim dtsconsultas As New DataSet
            Me.buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox18.DataBindings.Clear()
            dtsconsultas.Dispose()
            dtsconsultas.Clear()
            dtsconsultas = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)
            TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsconsultas, "Table.NUMCODIGO"))
            TextBox18.Text = TextBox18.Text.Trim
            TextBox18.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A RUBRO lookup like TextBox18_KeyPress; Enter moves to TextBox18.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox18.Focus()
        If KeyAscii = 42 Then
            Dim dtsconsultas As New DataSet
            Me.buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox16.DataBindings.Clear()
            dtsconsultas.Dispose()
            dtsconsultas.Clear()
            dtsconsultas = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsconsultas, "Table.NUMCODIGO"))
            TextBox16.Text = TextBox16.Text.Trim
            TextBox16.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' '*' is tested after the filter, so it only triggers the TIPOCOMPROBANTE lookup if
    ''' StringCadena allows it. Unlike its neighbours, this handler never sets Tag.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If Not (InStr(StringCadena, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox20.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dtsconsultas As New DataSet
            Me.buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox19.DataBindings.Clear()
            dtsconsultas.Dispose()
            dtsconsultas.Clear()
            ' Val turns the shared key into a number before the query; a non-numeric key gives 0.
            dtsconsultas = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsconsultas, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A TIPOCOMPROBANTE lookup like TextBox19_KeyPress; Enter moves to TextBox22, and Tag is not
    ''' set.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If Not (InStr(StringCadena, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox22.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dtsconsultas As New DataSet
            Me.buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox21.DataBindings.Clear()
            dtsconsultas.Dispose()
            dtsconsultas.Clear()
            dtsconsultas = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsconsultas, "Table.NUMCODIGO"))
            TextBox21.Text = TextBox21.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Searches VENTAS by NUMVENTA, binds the number into Text and keeps the raw key in Tag. Enter
    ''' moves to TextBox21.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox21.Focus()
        If KeyAscii = 42 Then
            Dim dtsconsultas As New DataSet
            Me.buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox20.DataBindings.Clear()
            dtsconsultas.Dispose()
            dtsconsultas.Clear()
            dtsconsultas = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsconsultas, "Table.NUMCODIGO"))
            TextBox20.Text = TextBox20.Text.Trim
            TextBox20.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The same VENTAS lookup as TextBox20_KeyPress; Enter moves focus to Button2.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Button2.Focus()
        If KeyAscii = 42 Then
            Dim dtsconsultas As New DataSet
            Me.buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox22.DataBindings.Clear()
            dtsconsultas.Dispose()
            dtsconsultas.Clear()
            dtsconsultas = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsconsultas, "Table.NUMCODIGO"))
            TextBox22.Text = TextBox22.Text.Trim
            TextBox22.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' After the detail fields, the checkbox decides where Enter goes: unchecked goes back to
    ''' TextBox9 and checked jumps to cmdGrabar.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If CheckBox1.Checked = False Then
                TextBox9.Focus()
            Else
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub

    ''' <summary>
    ''' Enter runs Calculos before focus moves, so the computed values are ready. Focus then goes to
    ''' txtFocus with its text set to "linea", and the Enter is swallowed.
    ''' </summary>
    Private Sub TxtMoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Calculos()
            txtFocus.Text = "linea"
            txtFocus.Focus()
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Cadena As String

        ' Accepts only digits, backspace, Enter and space.
        Cadena = "0123456789" & Chr(8) + Chr(13) & " "
        If Not (InStr(Cadena, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox30.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The same two-slash digit mask as TextBox5; Enter moves to TextBox31.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox30.Text.Length = 2 Or TextBox30.Text.Length = 5 Then
                TextBox30.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox31.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The same mask again; Enter moves to TextBox32.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox31.Text.Length = 2 Or TextBox31.Text.Length = 5 Then
                TextBox31.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox32.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filtered by StringCadena. Enter goes to TextBox33, and '*' searches VEHICULOS, copying the
    ''' key to Tag and the number to Text when the key is non-zero.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If Not (InStr(StringCadena, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox33.Focus()

            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Vehiculo", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox32.Tag = Campo_clave_tablas
                TextBox32.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The same pattern as TextBox32_KeyPress, but the lookup searches CHOFERES. Enter moves to
    ''' TextBox37.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If Not (InStr(StringCadena, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox37.Focus()

            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Chofer", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox33.Tag = Campo_clave_tablas
                TextBox33.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A TIPOCOMPROBANTE lookup like TextBox3_KeyPress, except that Enter goes to TextBox29.
    ''' </summary>
    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If Not (InStr(StringCadena, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox29.Focus()

            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox35.Tag = Campo_clave_tablas
                TextBox35.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts the same character set as TextBox8. Enter moves to TextBox38, and '*' runs the
    ''' SUCURSAL lookup, filling Tag, Text and Label59.
    ''' </summary>
    Private Sub TextBox37_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim cadena2
        cadena2 = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" & "0123456789" & Chr(8) + Chr(13) & " *"
        If Not (InStr(cadena2, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox38.Focus()
            If KeyAscii = 42 Then
                KeyAscii = 0
                Me.buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                ' Tag, Text and Label59 are read from the row matched on NUMSUCURSAL.
                TextBox37.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                TextBox37.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                Label59.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only characters in StringNumero. Enter is always swallowed here: a filled box
    ''' continues to TextBox9, and an empty one goes to CheckBox1.
    ''' </summary>
    Private Sub TextBox38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox38.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If Not (InStr(StringNumero, Chr(KeyAscii)) > 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If Not TextBox38.Text.Trim = "" Then TextBox9.Focus() Else CheckBox1.Focus()
                KeyAscii = 0
            End If
            If KeyAscii = 42 Then
                ' The order search needs a sale already chosen in TextBox4; with Tag at 0 or
                ' below, '*' is simply swallowed.
                If TextBox4.Tag > 0 Then
                    ' Joins ORDENTRANSFERENCIA with TIPOCOMPROBANTE and filters on OT.CODVENTA
                    ' equal to the sale in TextBox4.Tag. It lists the date (style 103) and order
                    ' number, plus the comprobante type as an extra column.
                    Buscar_Tabla_Ultimo("ORDENTRANSFERENCIA OT inner join TIPOCOMPROBANTE TC on OT.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "convert(varchar(10), OT.FECHA, 103)", "OT.CODORDENTRANSFER", "OT.NUMORDEN", "Buscar Orden de Transferencia", "OT.CODVENTA = " & TextBox4.Tag & " and OT.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "")
                    If Not Campo_clave_tablas = 0 Then
                        TextBox38.Text = Campo_numero_tablas
                        TextBox38.Tag = Campo_clave_tablas
                        ' Label61 receives the lookup's description column, which here is the
                        ' formatted order date.
                        Label61.Text = Campo_descripcion_tablas
                    End If
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to TxtMoneda13 without filtering or swallowing any key.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up returns to TextBox4. Down reaches cmdGrabar only when the box is checked; otherwise focus
    ''' stays on CheckBox1.
    ''' </summary>
    Private Sub CheckBox1_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                If CheckBox1.Checked Then cmdGrabar.Focus() Else CheckBox1.Focus()
        End Select
    End Sub
End Class
End Namespace
