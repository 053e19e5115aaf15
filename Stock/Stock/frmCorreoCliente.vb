' A user-facing panel that shows and edits the three email columns (EMAIL, EMAIL2, EMAILSET) of
' one row in CLIENTES. SetCodCliente fixes the client code, creates the lookup helper and loads
' the current addresses through VerificarCorreos. Each text box saves its own column on Validated,
' after a format check and a host check that only warns. The panel toggles between a collapsed
' strip and an expanded box via the link, arrow picture, panel or F4. Load blanks all three boxes,
' so loaded values survive only if SetCodCliente runs after Load.
Imports Emailer
Namespace Stock
Partial Public Class frmCorreoCliente

    Private validador As New ValidadorDeCorreo
    Public Property WinPopUp1 As WinPopup.WinPopup
    ''' <summary>
    ''' Tracks which of the two sizes is showing. It is flipped only at the end of
    ''' LinkLabel1_LinkClicked, so it always matches the size just applied.
    ''' </summary>
    Public Agrandado As Boolean = False
    ''' <summary>
    ''' Expanded size: narrower but taller (488x197) than the collapsed strip (728x33), so the three
    ''' boxes become visible.
    ''' </summary>
    Private TamañoAgrandado As New Size(488, 197)
    Private TamañoAchicado As New Size(728, 33)
    Dim codCliente As Long
    ''' <summary>
    ''' Stays Nothing until SetCodCliente runs. The blank-field branches of the Validated handlers
    ''' use it, so SetCodCliente must be called first.
    ''' </summary>
    Private sentFuncion As Funcion.Funcion

    ''' <summary>
    ''' Any exception raised while building the designer controls is swallowed, so construction
    ''' never fails here.
    ''' </summary>
    Public Sub New()

        Try
            InitializeComponent()
        Catch es As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: the code is stored and the helper created before VerificarCorreos, which
    ''' reads both.
    ''' </summary>
    Public Sub SetCodCliente(codCliente As Long)
        Me.codCliente = codCliente
        sentFuncion = New Funcion.Funcion
        VerificarCorreos()
    End Sub

    ''' <summary>
    ''' Works as a toggle and is also called directly with Nothing arguments from F4, Enter on the
    ''' link and VerificarCorreos. Collapsing sends the panel behind its siblings. Expanding brings
    ''' it to the front and focuses the EMAILSET box.
    ''' </summary>
    Sub LinkLabel1_LinkClicked(sender As Object, e As EventArgs) _
Handles LinkLabel1.Click, PictureBox1.Click, Panel1.Click

        If Agrandado Then
            Me.Size = TamañoAchicado
            PictureBox1.Image = My.Resources.flecha_hacia_abajo
            LinkLabel1.Text = "Ver correos(F4)"
            BorderStyle = BorderStyle.None
            Me.SendToBack()
            Me.Focus()
        Else
            Me.Size = TamañoAgrandado
            PictureBox1.Image = My.Resources.chevron_arriba
            LinkLabel1.Text = "Ver menos(F4)"
            Me.BringToFront()
            BorderStyle = BorderStyle.FixedSingle
            txtEmailSet.Focus()
        End If
        Agrandado = Not Agrandado
    End Sub

    ''' <summary>
    ''' campoMail is joined into the SQL as a column name. In the value, single quotes are doubled
    ''' so that text such as o'neil stays inside the string literal.
    ''' </summary>
    Sub UpdateEmail(codCliente As Long, campoMail As String, value As String)
        Principal.funcion.ExecuteScalar("UPDATE CLIENTES SET " & campoMail & " = '" & Replace(value, "'", "''") & "' WHERE CODCLIENTE = " & codCliente)
    End Sub


    ''' <summary>
    ''' When no popup host has been assigned, the message is silently dropped.
    ''' </summary>
    Private Sub Mensaje(ByVal msg As String)
        If WinPopUp1 IsNot Nothing Then
            Principal.Mensaje(msg, WinPopUp1)
        End If
    End Sub

    ''' <summary>
    ''' Non-blank, well-formed text is saved even when the host check fails; that failure only shows
    ''' a warning. Malformed text is not saved and focus returns to the box. Blank text looks up the
    ''' stored value. If one exists and the user confirms, the blank is saved; otherwise the stored
    ''' value is restored. Checks use trimmed text, but the untrimmed text is what gets stored.
    ''' </summary>
    Private Sub txtEmail_Validated(sender As Object, e As EventArgs) Handles txtEmail.Validated
        If txtEmail.Text.Trim() <> "" Then
            If Principal.funcion.IsValidEmail(txtEmail.Text.Trim()) Then
                Dim __response = validador.IsValidHost(New ValidadorDeCorreo.Request(txtEmail.Text.Trim))
                If __response.IsValid = False Then
                    MessageBox.Show(__response.Message, "Validador de Correos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                UpdateEmail(codCliente, "EMAIL", txtEmail.Text)
            Else
                Mensaje("Email no válido, vuelva a intentarlo...")
                txtEmail.Focus()
            End If
        Else
            Dim __emailDB = sentFuncion.Descripcion_Tabla("ISNULL(EMAIL,'')", "CLIENTES", "CODCLIENTE", codCliente, Principal.EmpCodigo)
            If __emailDB <> "" Then
                If MsgBox("Esta seguro que desea borrar el campo de Email? ", vbQuestion + vbYesNo) = vbYes Then
                    UpdateEmail(codCliente, "EMAIL", txtEmail.Text)
                Else
                    txtEmail.Text = __emailDB
                End If
            Else
                txtEmail.Text = __emailDB
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same rules as txtEmail_Validated, applied to the EMAIL2 column.
    ''' </summary>
    Private Sub txtEmail2_Validated(sender As Object, e As EventArgs) Handles txtEmail2.Validated
        If txtEmail2.Text.Trim() <> "" Then
            If Principal.funcion.IsValidEmail(txtEmail2.Text.Trim()) Then
                Dim __response = validador.IsValidHost(New ValidadorDeCorreo.Request(txtEmail2.Text.Trim))
                If __response.IsValid = False Then
                    MessageBox.Show(__response.Message, "Validador de Correos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                UpdateEmail(codCliente, "EMAIL2", txtEmail2.Text)
            Else
                Mensaje("Email no válido, vuelva a intentarlo...")
                txtEmail2.Focus()
            End If
        Else
            Dim __emailDB = sentFuncion.Descripcion_Tabla("ISNULL(EMAIL2,'')", "CLIENTES", "CODCLIENTE", codCliente, Principal.EmpCodigo)
            If __emailDB <> "" Then
                If MsgBox("Esta seguro que desea borrar el campo de Email? ", vbQuestion + vbYesNo) = vbYes Then
                    UpdateEmail(codCliente, "EMAIL2", txtEmail2.Text)
                Else
                    txtEmail2.Text = __emailDB
                End If
            Else
                txtEmail2.Text = __emailDB
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as txtEmail_Validated, applied to the EMAILSET column.
    ''' </summary>
    Private Sub txtEmailSet_Validated(sender As Object, e As EventArgs) Handles txtEmailSet.Validated
        If txtEmailSet.Text.Trim() <> "" Then
            If Principal.funcion.IsValidEmail(txtEmailSet.Text.Trim()) Then
                Dim __response = validador.IsValidHost(New ValidadorDeCorreo.Request(txtEmailSet.Text.Trim))
                If __response.IsValid = False Then
                    MessageBox.Show(__response.Message, "Validador de Correos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                UpdateEmail(codCliente, "EMAILSET", txtEmailSet.Text)
            Else
                Mensaje("Email no válido, vuelva a intentarlo...")
                txtEmailSet.Focus()
            End If
        Else
            Dim __emailDB = sentFuncion.Descripcion_Tabla("ISNULL(EMAILSET,'')", "CLIENTES", "CODCLIENTE", codCliente, Principal.EmpCodigo)
            If __emailDB <> "" Then
                If MsgBox("Esta seguro que desea borrar el campo de Email? ", vbQuestion + vbYesNo) = vbYes Then
                    UpdateEmail(codCliente, "EMAILSET", txtEmailSet.Text)
                Else
                    txtEmailSet.Text = __emailDB
                End If
            Else
                txtEmailSet.Text = __emailDB
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus in the cycle EMAILSET → EMAIL2 → EMAIL → link. Enter on the link then
    ''' toggles the panel. Handled stops the carriage return from reaching the box.
    ''' </summary>
    Private Sub txtEmailSet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmailSet.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            txtEmail2.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub txtEmail_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmail.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            LinkLabel1.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub txtEmail2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmail2.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            txtEmail.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up/Down move around the cyclic order EMAIL, EMAILSET, EMAIL2. For example, Down from EMAIL2
    ''' wraps back to EMAIL.
    ''' </summary>
    Private Sub txtEmailSet_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEmailSet.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtEmail.Focus()
            Case Keys.Down
                txtEmail2.Focus()
        End Select
    End Sub

    Private Sub txtEmail_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEmail.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtEmail2.Focus()
            Case Keys.Down
                txtEmailSet.Focus()
        End Select
    End Sub

    Private Sub txtEmail2_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEmail2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtEmailSet.Focus()
            Case Keys.Down
                txtEmail.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Wires up the shared Principal event handling and clears the boxes. Any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub frmCorreoCliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Principal.AsignarEventos(Me)
            txtEmail.Text = ""
            txtEmail2.Text = ""
            txtEmailSet.Text = ""
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' If GetCorreos returns no rows, the user is offered the expanded panel to add an address. The
    ''' expand happens only when the panel is collapsed, so it is never toggled shut. A second
    ''' row-count test then either clears the boxes or loads all three columns. ISNULL turns NULLs
    ''' into empty strings, so CStr never sees DBNull. Rows(0) requires the client row to exist.
    ''' </summary>
    Sub VerificarCorreos()
        Dim dt = Principal.funcion.GetCorreos(codCliente)
        If dt.Rows.Count = 0 Then
            If MsgBox("Este cliente no posee correos registrados, desea registrar uno?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Not Agrandado Then LinkLabel1_LinkClicked(Nothing, Nothing)
                txtEmailSet.Focus()
            End If
        End If
        If dt.Rows.Count = 0 Then
            txtEmail.Text = ""
            txtEmail2.Text = ""
            txtEmailSet.Text = ""
        Else
            Dim dr As DataRow = sentFuncion.Generar_dt("SELECT ISNULL(EMAIL,'')EMAIL, ISNULL(EMAIL2,'')EMAIL2,
 ISNULL(EMAILSET,'')EMAILSET FROM CLIENTES WHERE CODCLIENTE = " & codCliente).Rows(0)
            txtEmail.Text = CStr(dr("EMAIL")).Trim()
            txtEmail2.Text = CStr(dr("EMAIL2")).Trim()
            txtEmailSet.Text = CStr(dr("EMAILSET")).Trim()
        End If
    End Sub


    ''' <summary>
    ''' Also attached to the text boxes and the link, so F4 toggles from any of them. For Enter,
    ''' this class's own Keypress event is raised about 100 ms later, carrying Chr(13) because
    ''' Keys.Enter is 13. The one-shot timer stops and disposes itself on its first tick.
    ''' </summary>
    Sub frmCorreoCliente_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
Handles Me.KeyDown, txtEmail.KeyDown, txtEmail2.KeyDown, LinkLabel1.KeyDown, txtEmailSet.KeyDown
        If e.KeyCode = Keys.F4 Then
            LinkLabel1_LinkClicked(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Enter Then
            Dim __timer As New Timer
            __timer.Interval = 100
            Dim keyArgs As New KeyPressEventArgs(Chr(e.KeyCode))
            AddHandler __timer.Tick, Sub()
                                         RaiseEvent Keypress(Nothing, keyArgs)
                                         __timer.Stop()
                                         __timer.Dispose()
                                     End Sub
            __timer.Start()


        End If
    End Sub



    Private Sub LinkLabel1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LinkLabel1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LinkLabel1_LinkClicked(Nothing, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Raised only by the delayed Enter handling above, with a Nothing sender.
    ''' </summary>
    Public Event Keypress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

End Class
End Namespace
