' A quick-entry form that registers a hospital from a code and a name and paints its background
' with a diagonal two-colour gradient. The constructor wires events, sets captions, reads the
' gradient colours from ElriVo.xml beside the assembly, and clears the fields. Grabar checks that
' both boxes are filled, inserts through SentHospital and closes with DialogResult.OK, while
' Cancelar closes with Cancel. On every close, _Closing writes the current colour names back into
' the same XML file. Key handlers filter typed characters against StringCadena and move focus
' along TextBox1 → TextBox2 → cmdGrabar with Enter and the arrow keys.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Reflection
Imports System.IO
Imports System.Xml

Namespace Stock
Partial Public Class HospitalRapido
    Private sentCliente As New SentClientes.Clientes
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names captured in ColorChanged; _Closing writes them into the XML file.
    ''' </summary>
    Dim Color1, Color2 As String
    Public SentHospital As New SentHospital
    Dim codCobrador, codVendedor, codTipoCliente, codcomision, codZona As Long
    Dim actualiza As Boolean
    Dim mail, web, telefono, celular, fax, limitecredito, diasvencimiento, porcentaje, condicionvta As String
    Public codSucursal As Long
    Public win As WinPopup.WinPopup
    ''' <summary>
    ''' Always sent as 0 in the es_tecnico argument of SentHospital.Insertar.
    ''' </summary>
    Dim es_tecnico As Integer = 0
    Public ruc As String
    Public nombre As String
    Public apellido As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Configuraciones must run after InitializeComponent because it assigns to the
        ' TopLeftColor and BottomRightColor components; Nuevo runs last so the form opens with
        ' empty fields.
        Call Principal.AsignarEventos(Me)
        Call Texto()
        Call Configuraciones()
        Call Nuevo()
    End Sub

    ''' <summary>
    ''' Refresh forces OnPaintBackground to redraw with the new colours. Color.Name gives the known
    ''' colour name, such as "Red", for named colours and an ARGB hex string otherwise.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'Redraw the form when the colors change
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area, top-left to bottom-right. LinearGradientBrush throws when the
    ''' rectangle has zero width or height, for example while minimized, and the empty Catch just
    ''' skips painting then. Finally disposes the brush on both paths.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gradientBrush As Brush = Nothing
        Try
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If gradientBrush IsNot Nothing Then gradientBrush.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is built from ClientRectangle, so a resize needs a full repaint to stretch it
    ''' to the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's own folder. Load throws if the file is missing. Keys
    ''' are the form name plus "Color1" or "Color2", e.g. "HospitalRapidoColor1", under
    ''' configuration/Usuario/add. The value must be a colour name that Color.FromName understands.
    ''' </summary>
    Private Sub Configuraciones()
        ' Location is the full path of the assembly file, and GetDirectoryName strips the file
        ' name, so ElriVo.xml is looked up in the folder that holds the assembly.
        Dim archivodb As FileInfo
        Dim documentoxml As New XmlDocument
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim ruta As String = ensamblado.Location
        Dim rutacompleta As String = ruta
        rutacompleta = Path.GetDirectoryName(ruta)
        archivodb = New FileInfo(rutacompleta + "\ElriVo.xml")
        documentoxml.Load(archivodb.FullName)
        'Colores::
        For Each nodo As XmlNode In documentoxml.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads the file and changes only the value attributes of keys that already exist; no add
    ''' node is created for a missing key. The whole document is then saved again. Grabar and
    ''' Cancelar both end in Me.Close, so this runs after them too.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim archivodb As FileInfo
        Dim documentoxml As New XmlDocument

        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim ruta As String = ensamblado.Location
        Dim rutacompleta As String = ruta
        rutacompleta = Path.GetDirectoryName(ruta)

        archivodb = New FileInfo(rutacompleta + "\ElriVo.xml")
        documentoxml.Load(archivodb.FullName)

        'Colores::
        For Each Nodo As XmlNode In documentoxml.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then Nodo.Attributes.GetNamedItem("value").Value = Color1
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then Nodo.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        documentoxml.Save(archivodb.FullName)
    End Sub

    ''' <summary>
    ''' 27 is the Escape code. Texto attaches this to the form's KeyPress event.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub Texto()
        Label1.Text = "Código*"
        Label2.Text = "Nombre"
        cmdGrabar.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdGrabar.ForeColor = Color.SteelBlue
        cmdCancelar.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdCancelar.ForeColor = Color.SteelBlue
        cmdlimpiar.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdlimpiar.ForeColor = Color.SteelBlue
        ' The & marks Alt+G and Alt+C as access keys. Grabar compares this exact caption to decide
        ' whether to insert.
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"

        ToolTip1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        ToolTip1.SetToolTip(cmdCancelar, "Cancela la acción actual")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub Nuevo()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Both empty checks use Trim, so whitespace-only input counts as empty and focus returns to
    ''' the offending box.
    ''' </summary>
    Private Sub Grabar()

        Dim codigo, ua As Integer

        If TextBox1.Text.Trim = "" Then

            Call Principal.Mensaje("Ingrese un código", win)

            TextBox1.Focus()
            Exit Sub
        End If

        If TextBox2.Text.Trim = "" Then


            Call Principal.Mensaje("Ingrese un Nombre o un Apellido", win)
            TextBox2.Focus()
            Exit Sub

        End If

        ' With any other caption the insert is skipped, but the form still closes with OK.
        If cmdGrabar.Text = "&Grabar" Then

            If SentHospital.Insertar(TextBox1.Text, TextBox2.Text, "NULL", "NULL", "NULL", codigo, es_tecnico, UsuCodigo, EmpCodigo) Then
                Call Mensaje("Registro guardado correctamente", Nothing)
            Else
                Call Mensaje("El registro no se ha guardado", Nothing)
                ' On a failed insert the form stays open with its data, so the user can retry.
                Exit Sub
            End If

        End If

        ' The caller tells a saved record from a cancel by this DialogResult.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancelar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the typed character is not in StringCadena; such keys get Keyascii
        ' 0 and are swallowed by e.Handled. Enter moves focus only when Chr(13) passes this
        ' filter.
        If (InStr(StringCadena, Chr(Keyascii)) = 0) Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then : TextBox2.Focus()
            End If
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If (InStr(StringCadena, Chr(Keyascii)) = 0) Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then : cmdGrabar.Focus()
            End If
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            ' Up stays on the first field and Down goes to TextBox2. Handled keeps the arrow from
            ' also acting inside the text box.
            Case Keys.Up : TextBox1.Focus() : e.Handled = True
            Case Keys.Down : TextBox2.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus() : e.Handled = True
            Case Keys.Down : cmdGrabar.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs when focus leaves TextBox1 after validation. Load and cmdlimpiar set actualiza to
    ''' False, which turns this check on; the text it returns is shown through Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Validated
        Dim Mensaje As String

        If actualiza = False Then
            Mensaje = Principal.funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODHOSPITAL", "HOSPITAL", "NUMHOSPITAL", EmpCodigo)
            Call Principal.Mensaje(Mensaje, win)
        End If
    End Sub

    ''' <summary>
    ''' Light yellow marks the text box that has focus; _LostFocus restores white.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.GotFocus, TextBox2.GotFocus
        CType(sender, TextBox).BackColor = Color.LightYellow
    End Sub

    Private Sub _LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.LostFocus, TextBox2.LostFocus
        CType(sender, TextBox).BackColor = Color.White
    End Sub

    Private Sub TextBox17_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub CheckBox1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up : e.Handled = True

            Case Keys.Down : cmdGrabar.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub CheckBox1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If (InStr(StringCadena, Chr(Keyascii)) = 0) Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then : cmdGrabar.Focus()
            End If
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub ClienteRapido_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        actualiza = False
    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Unlike Limpiar, this leaves TextBox1.Tag unchanged. It resets actualiza so the code check in
    ''' TextBox1_Validated runs again.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles cmdlimpiar.Click
        TextBox1.Text = ""
        TextBox2.Text = ""
        actualiza = False
        TextBox1.Focus()
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ClienteNuevo(codigo As String, NOMBRES As String, apellidoCliente As String, rucCliente As String)
    End Sub


End Class
End Namespace
