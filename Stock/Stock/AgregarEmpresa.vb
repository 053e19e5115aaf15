' Form for entering a company record (code, description, RUC, link and a logo image) and sending
' it to a SerialApi250 service. Load creates the shared mode request and the cancellation source.
' The logo button stores the image bytes in mode, and the add button copies the text boxes into
' mode, checks that every field and the logo are filled, then posts a copy through
' InsertarEmpresaAsync. Key handlers filter typed characters and move focus through a fixed ring
' of controls, focus handlers highlight the active control, and a successful insert clears the
' form through limpiar.
Imports SerialApi250
Imports System.Drawing.Imaging
Imports System.Threading

Namespace Stock
Partial Public Class AgregarEmpresa
    ''' <summary>
    ''' The request being filled. The text fields are written only just before sending, while Logo
    ''' is kept here between picking the image and the insert. It is created in Load, so it is
    ''' Nothing before that.
    ''' </summary>
    Public mode As RequestAddEmpresa
    ''' <summary>
    ''' Its token is passed to the InsertarEmpresaAsync call made from this form.
    ''' </summary>
    Public cts As CancellationTokenSource
    ''' <summary>
    ''' Light green background for the focused control; losing focus restores SystemColors.Window.
    ''' </summary>
    Dim colorFocus As Color = Color.FromArgb(192, 255, 192)

    ''' <summary>
    ''' mode and cts must exist before the logo, clear or add buttons run, because all of them
    ''' dereference mode and the add path reads cts.Token. Focus starts on the code box.
    ''' </summary>
    Private Sub AgregarEmpresa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mode = New RequestAddEmpresa()
        cts = New CancellationTokenSource()
        txtcodigo.Focus()
        Dim numcombo As Integer = 0
    End Sub
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles txtruc.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles txtdescripcion.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles txtcodigo.TextChanged

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnagregarlogo.Click
        Dim openFileDialog As New OpenFileDialog()
        openFileDialog.Filter = "Archivos de Imagen|*.jpg;*.jpeg;*.png;*.bmp;*.gif"
        openFileDialog.Title = "Seleccione una imagen"

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            Dim selectedImagePath As String = openFileDialog.FileName
            Dim fileName As String = System.IO.Path.GetFileName(selectedImagePath)
            ' Image.FromFile keeps the file open until the image is disposed, so the bytes are
            ' taken first and the image is disposed right after, which releases the file.
            Dim imageSelected As Image = Image.FromFile(selectedImagePath)

            ' Logo is set only here. limpiar clears mode.Logo along with the text boxes.
            mode.Logo = ImageToByteArray(imageSelected)
            imageSelected.Dispose()

            txtnombrelogo.Text = fileName

        End If

    End Sub

    ''' <summary>
    ''' Saves the image back in its own file format (RawFormat), so a picked .png yields PNG bytes
    ''' and a .jpg yields JPEG bytes for the Logo field. It must run before the image is disposed.
    ''' </summary>
    Private Function ImageToByteArray(image As Image) As Byte()
        Using ms As New System.IO.MemoryStream()
            image.Save(ms, image.RawFormat)
            Return ms.ToArray()
        End Using
    End Function

    Private Sub txtcodIGOKEYDOWN(sender As Object, e As KeyEventArgs) Handles txtcodigo.KeyDown
        ' Up is swallowed without moving because the code box is the top of the ring; Down goes to
        ' the description.
        Select Case e.KeyCode()
            Case Keys.Up

                e.Handled = True
            Case Keys.Down
                txtdescripcion.Focus()

                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Keeps only characters found in Principal.StringCadena. InStr returns 0 for any other
    ''' character, so KeyAscii is zeroed and e.Handled drops the keystroke. Backspace and Enter pass
    ''' through the same test, so they work only if that string contains them. An accepted Enter
    ''' (13) moves to the description box. Each text box below repeats this pattern and forwards
    ''' Enter to its next control.
    ''' </summary>
    Private Sub txtcodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtcodigo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtdescripcion.Focus()

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow navigation follows the ring code, description, RUC, link, logo name, logo button, add
    ''' button, clear button, then back to code. Each KeyDown handler sets e.Handled so the arrow
    ''' does not also act inside the control.
    ''' </summary>
    Private Sub txtdescripcion_KeyDown(sender As Object, e As KeyEventArgs) Handles txtdescripcion.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                txtcodigo.Focus()

                e.Handled = True
            Case Keys.Down
                txtruc.Focus()

                e.Handled = True
        End Select

    End Sub
    Private Sub txtdescripcion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtdescripcion.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtruc.Focus()

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtruc_KeyDown(sender As Object, e As KeyEventArgs) Handles txtruc.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                txtdescripcion.Focus()

                e.Handled = True
            Case Keys.Down
                txtenlace.Focus()

                e.Handled = True
        End Select

    End Sub
    Private Sub txtruc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtruc.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtenlace.Focus()

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtenlace_KeyDown(sender As Object, e As KeyEventArgs) Handles txtenlace.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                txtruc.Focus()

                e.Handled = True
            Case Keys.Down
                txtnombrelogo.Focus()

                e.Handled = True
        End Select

    End Sub
    Private Sub txtenlace_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtenlace.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtnombrelogo.Focus()

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtnombrelogo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtnombrelogo.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                txtenlace.Focus()

                e.Handled = True
            Case Keys.Down
                btnagregarlogo.Focus()

                e.Handled = True
        End Select

    End Sub
    Private Sub txtnombrelogo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtnombrelogo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                btnagregarlogo.Focus()

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Each GotFocus handler paints colorFocus, and each LostFocus handler restores the window
    ''' color.
    ''' </summary>
    Sub txtcodigot() Handles txtcodigo.LostFocus
        txtcodigo.BackColor = System.Drawing.SystemColors.Window
    End Sub
    Sub txtcodigolost() Handles txtcodigo.GotFocus
        txtcodigo.BackColor = colorFocus
    End Sub

    Sub txtdescgot() Handles txtdescripcion.LostFocus
        txtdescripcion.BackColor = System.Drawing.SystemColors.Window
    End Sub
    Sub txtdesclost() Handles txtdescripcion.GotFocus
        txtdescripcion.BackColor = colorFocus
    End Sub
    Sub txtrucgot() Handles txtruc.LostFocus
        txtruc.BackColor = System.Drawing.SystemColors.Window
    End Sub
    Sub txtruclost() Handles txtruc.GotFocus
        txtruc.BackColor = colorFocus
    End Sub
    Sub txtenlacegot() Handles txtenlace.LostFocus
        txtenlace.BackColor = System.Drawing.SystemColors.Window
    End Sub
    Sub txtenlacelost() Handles txtenlace.GotFocus
        txtenlace.BackColor = colorFocus
    End Sub
    Sub txtnombregot() Handles txtnombrelogo.LostFocus

        txtnombrelogo.BackColor = System.Drawing.SystemColors.Window
    End Sub
    Sub txtnombrelost() Handles txtnombrelogo.GotFocus
        txtnombrelogo.BackColor = colorFocus
    End Sub
    Sub cmdagregarlogogot() Handles btnagregarlogo.GotFocus
        btnagregarlogo.BackColor = colorFocus
    End Sub
    Sub cmdagregarlogolost() Handles btnagregarlogo.LostFocus
        btnagregarlogo.BackColor = System.Drawing.SystemColors.Window
    End Sub
    Sub cmdagregarempresagot() Handles btnagregarempresa.GotFocus
        btnagregarempresa.BackColor = colorFocus
    End Sub
    Sub cmdagregarempresalost() Handles btnagregarempresa.LostFocus
        btnagregarempresa.BackColor = System.Drawing.SystemColors.Window
    End Sub
    Sub cmdlimpiargot() Handles btnlimpiar.GotFocus
        btnlimpiar.BackColor = colorFocus
    End Sub
    Sub cmdlimpiarlost() Handles btnlimpiar.LostFocus
        btnlimpiar.BackColor = System.Drawing.SystemColors.Window
    End Sub
    ''' <summary>
    ''' Resets every input the add checks, so the next add requires picking a logo again. mode's
    ''' text fields need no reset because the next add overwrites them.
    ''' </summary>
    Sub limpiar()
        txtcodigo.Text = ""
        txtdescripcion.Text = ""
        txtruc.Text = ""
        txtenlace.Text = ""
        txtnombrelogo.Text = ""
        mode.Logo = Nothing
    End Sub
    Private Sub cmdagregarempresagot(sender As Object, e As EventArgs) Handles btnagregarempresa.GotFocus
    End Sub
    Private Sub cmdagregarempresalost(sender As Object, e As EventArgs) Handles btnagregarempresa.LostFocus
    End Sub
    Private Sub btnlimpiar_Click(sender As Object, e As EventArgs) Handles btnlimpiar.Click
        limpiar()
    End Sub
    Private Sub btnagregarempresa_KeyDown(sender As Object, e As KeyEventArgs) Handles btnagregarempresa.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                btnagregarlogo.Focus()

                e.Handled = True
            Case Keys.Down
                btnlimpiar.Focus()

                e.Handled = True
        End Select

    End Sub
    ''' <summary>
    ''' Down wraps to the code box, which closes the navigation ring.
    ''' </summary>
    Private Sub btnlimpiar_KeyDown(sender As Object, e As KeyEventArgs) Handles btnlimpiar.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                btnagregarempresa.Focus()

                e.Handled = True
            Case Keys.Down
                txtcodigo.Focus()

                e.Handled = True
        End Select

    End Sub
    Private Sub btnagregarlogo_KeyDown(sender As Object, e As KeyEventArgs) Handles btnagregarlogo.KeyDown
        Select Case e.KeyCode()
            Case Keys.Up
                txtnombrelogo.Focus()

                e.Handled = True
            Case Keys.Down
                btnagregarempresa.Focus()

                e.Handled = True
        End Select

    End Sub
    Private Sub btnlimpiar_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles btnlimpiar.HelpRequested

    End Sub

    ''' <summary>
    ''' Fills mode from the text boxes, then sends only if all four texts are non-empty and a
    ''' non-empty logo is present; otherwise it only prompts. Any exception, including a failed or
    ''' timed-out request, is shown in a message box. In that case the fields are left as they are,
    ''' so the user can retry.
    ''' </summary>
    Async Function agregarEmpresaAsync() As Task
        Try

            mode.Desempresa = txtdescripcion.Text
            mode.Ruc = txtruc.Text
            mode.Enlace = txtenlace.Text
            mode.Numempresa = txtcodigo.Text
            If (mode.Desempresa <> "" AndAlso mode.Ruc <> "" AndAlso mode.Enlace <> "" AndAlso mode.Numempresa <> "" AndAlso mode.Logo IsNot Nothing AndAlso mode.Logo.Length <> 0) Then
                ' Each attempt builds its own HttpClient, disposed at End Using, with a 360-second
                ' timeout, so a stalled request fails after six minutes.
                Using httpClient As New System.Net.Http.HttpClient()
                httpClient.Timeout = TimeSpan.FromSeconds(360)
                Dim cancellationToken As CancellationToken = cts.Token
                ' client is typed As Object, so InsertarEmpresaAsync is bound at run time. A wrong
                ' name or argument therefore fails only when executed and lands in the Catch.
                Dim client As Object = New SerialApi250.SerialApi250("http://crm.example:3509", httpClient)
                ' The request sent is a separate object. When limpiar later sets mode.Logo to
                ' Nothing, modeTx still holds the bytes that were sent.
                Dim modeTx = New RequestAddEmpresa()
                modeTx.Numempresa = mode.Numempresa
                modeTx.Ruc = mode.Ruc
                modeTx.Desempresa = mode.Desempresa
                modeTx.Enlace = mode.Enlace
                modeTx.Logo = mode.Logo

                Dim awaiterAddEmpresaResult As Empresa = Await client.InsertarEmpresaAsync(modeTx, cancellationToken)
                ' Reached only when the awaited insert completes without an exception.
                MsgBox("Se insertó la empresa")
                ' Clearing the controls is queued onto the form's thread.
                Me.BeginInvoke(Sub() limpiar())
                End Using

            Else

                MsgBox("Debe completar todos los campos para agregar una empresa")

            End If
        Catch errorException As Exception

            MsgBox(errorException.Message)

        End Try
    End Function
    ''' <summary>
    ''' Async Sub matches the event handler signature. The Finally re-enables the button even if the
    ''' add throws.
    ''' </summary>
    Private Async Sub btnagregarempresa_Click(sender As Object, e As EventArgs) Handles btnagregarempresa.Click
        ' The button stays disabled until the insert started by this click finishes.
        btnagregarempresa.Enabled = False
        Try
            Await agregarEmpresaAsync()
        Finally
            btnagregarempresa.Enabled = True
        End Try
    End Sub

End Class
End Namespace
