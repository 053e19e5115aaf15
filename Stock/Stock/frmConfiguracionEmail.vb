' Edits the mail server settings (port, host, credential, password, sender address, CC and BCC)
' kept in the CONFIGURACION_EMAIL table. On load the form attaches shared events, clears every
' field, then fills them from the first stored row if one exists. Saving checks the required
' fields, counts the table's rows to choose between an update and an insert through the
' Configuracion object, reports the result and closes. The key handlers only move focus between
' the text boxes. Enter walks forward to the save button, and the arrow keys cycle among the
' fields.
Imports WinPopup
Imports Funcion
Imports SentConfiguracion

Namespace Stock
Partial Public Class frmConfiguracionEmail


#Region "Variables Globales"

    ''' <summary>
    ''' Used only for the row-count query that makes Grabar choose between updating and inserting.
    ''' </summary>
    Dim funcion As New Funcion.Funcion

    ''' <summary>
    ''' Shared by loading and saving: it reads the stored settings and performs the insert or the
    ''' update.
    ''' </summary>
    Dim sentConfiguracion As New Configuracion
#End Region

    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' Credential, password, host and port are required and are checked in that order, with focus
    ''' sent to the first blank one. Whitespace-only counts as blank, but the untrimmed texts are
    ''' what get saved. Sender, CC and BCC may be left empty.
    ''' </summary>
    Private Sub Grabar()
        If txtCredencial.Text.Trim() = "" Then
            Mensaje("Debe cargar Credencial", Nothing)
            txtCredencial.Focus()
        ElseIf txtCredencialPassw.Text.Trim() = "" Then
            Mensaje("Debe cargar la contraseña", Nothing)
            txtCredencialPassw.Focus()
        ElseIf txtHost.Text.Trim() = "" Then
            Mensaje("Debe cargar Host", Nothing)
            txtHost.Focus()
        ElseIf txtPuerto.Text.Trim() = "" Then
            Mensaje("Debe cargar Puerto", Nothing)
            txtPuerto.Focus()
        Else
            Try
                ' For example, with an empty CONFIGURACION_EMAIL the count is 0 and a row is
                ' inserted. On a later save the count is 1, so the existing data is modified
                ' instead.
                If CDbl(funcion.ExecuteScalar("SELECT COUNT(*) FROM CONFIGURACION_EMAIL")) > 0 Then
                    If sentConfiguracion.ModificarConfiguracionMail(txtPuerto.Text, txtHost.Text, txtCredencial.Text, txtCredencialPassw.Text, txtCorreoDeEnvio.Text, txtCC.Text, txtBCC.Text) Then
                        Mensaje("Registro guardado", Nothing)
                    Else
                        Mensaje("Registro no se ha guardado", Nothing)
                    End If
                Else
                    If sentConfiguracion.InsertarConfiguracionMail(txtPuerto.Text, txtHost.Text, txtCredencial.Text, txtCredencialPassw.Text, txtCorreoDeEnvio.Text, txtCC.Text, txtBCC.Text) Then
                        Mensaje("Registro guardado", Nothing)
                    Else
                        Mensaje("Registro no se ha guardado", Nothing)
                    End If
                End If
                ' Reached after either result message, so the form also closes when the
                ' Configuracion call returns False. Only an exception keeps it open.
                Close()
            Catch ex As Exception
                ' Any exception from the count query, its CDbl conversion or the save calls ends
                ' here with the same failure message, and Close is skipped.
                Mensaje("Registro no se ha guardado", Nothing)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Up and Down move through a ring of port, host, credential, password and sender, then back to
    ''' port. CC and BCC have their own arrow handlers further down.
    ''' </summary>
    Private Sub txtPuerto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPuerto.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCorreoDeEnvio.Focus()
            Case Keys.Down
                txtHost.Focus()
        End Select
    End Sub

    Private Sub txtPuerto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPuerto.KeyPress
        ' Enter (character 13) moves focus to the next field, which here is the same target as the
        ' Down arrow.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtHost.Focus()
        End If

        ' A zero character is marked as handled, so the text box never receives it.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txthost_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHost.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtPuerto.Focus()
            Case Keys.Down
                txtCredencial.Focus()
        End Select
    End Sub

    Private Sub txtHost_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHost.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtCredencial.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCredencial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCredencial.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtHost.Focus()
            Case Keys.Down
                txtCredencialPassw.Focus()
        End Select
    End Sub

    Private Sub txtCredencial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCredencial.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtCredencialPassw.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCredencialPassw_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCredencialPassw.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCredencial.Focus()
            Case Keys.Down
                txtCorreoDeEnvio.Focus()
        End Select
    End Sub

    Private Sub txtCredencialPassw_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCredencialPassw.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtCorreoDeEnvio.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCorreoDeEnvio_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCorreoDeEnvio.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCredencialPassw.Focus()
            Case Keys.Down
                txtPuerto.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter from the sender field goes on to CC, while its Down arrow returns to the port field.
    ''' </summary>
    Private Sub txtCorreoDeEnvio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCorreoDeEnvio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtCC.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' From CC, Up goes back to the sender field and Down goes to BCC.
    ''' </summary>
    Private Sub txtCc_keyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCC.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCorreoDeEnvio.Focus()
            Case Keys.Down
                txtBCC.Focus()
        End Select
    End Sub

    Private Sub txtCC_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCC.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtBCC.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' From BCC, Down wraps around to the port field.
    ''' </summary>
    Private Sub txtbCc_Keydown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBCC.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCC.Focus()
            Case Keys.Down
                txtPuerto.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter on the last field only moves focus to the save button. It does not start the save
    ''' itself.
    ''' </summary>
    Private Sub txtBCC_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBCC.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            btnGrabar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Disposal and the forced collection are wrapped so that any exception they raise is ignored
    ''' and Close is still called.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Try
            Me.Dispose()
            GC.Collect()
        Catch ex As Exception

        End Try

        Me.Close()
    End Sub

    Private Sub Limpiar()
        txtCredencial.Text = ""
        txtCredencialPassw.Text = ""
        txtHost.Text = ""
        txtPuerto.Text = ""
        txtBCC.Text = ""
        txtCC.Text = ""
        txtCorreoDeEnvio.Text = ""
    End Sub

    ''' <summary>
    ''' The order matters: events are attached, the fields are cleared, then they are filled from
    ''' storage. With no stored row, the form therefore opens blank.
    ''' </summary>
    Private Sub frmConfiguracionEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)
        Limpiar()
        AsignarDataBindings()
    End Sub

    ''' <summary>
    ''' Only the first row is read, and its column names must match those returned by
    ''' DsRecuperarConfiguracionMail. With no rows the method exits early and the fields stay as
    ''' Limpiar left them.
    ''' </summary>
    Private Sub AsignarDataBindings()
        Dim tabla = sentConfiguracion.DsRecuperarConfiguracionMail()
        If tabla.Rows.Count = 0 Then
            Exit Sub
        End If
        With tabla.Rows(0)
            txtPuerto.Text = .Item("PUERTO")
            txtCredencial.Text = .Item("CREDENCIALMAIL")
            txtHost.Text = .Item("HOST")
            txtCredencialPassw.Text = .Item("CREDENCIALPASSW")
            txtCorreoDeEnvio.Text = .Item("CorreoDeEnvio")
            txtCC.Text = .Item("CC")
            txtBCC.Text = .Item("BCC")
        End With
    End Sub
End Class
End Namespace
