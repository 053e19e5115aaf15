' Lets the user choose a source folder for scale data and stores it as the "DirBascula" entry in
' ElriVo.xml beside the executable, reading the form's two gradient colours from the same file's
' "Usuario" section. The constructor loads the colours, and OnPaintBackground paints them as a
' diagonal gradient. On load and after each successful save, LeerDirActual runs and Label2 then
' shows DirBascula. Keystrokes in the path box are filtered against StringCadena, with "*" opening
' the folder picker, and Esc closes the form from any control.
Imports BD
Imports WinPopup
Imports System.Xml
Imports System.ComponentModel
Imports System.IO

Namespace Stock
Partial Public Class ConfigurarBascula

    Private keyAscii As Integer
    Dim color1 As String
    Dim color2 As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Configuraciones()
        Limpiar()

    End Sub

    ''' <summary>
    ''' Refresh repaints the form so the gradient shows the newly chosen colour at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim BgBrush As Brush = Nothing
        Try
            ' An empty client rectangle, as when the form is minimised, makes the
            ' LinearGradientBrush constructor throw, which the empty Catch absorbs.
            BgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(BgBrush, Me.ClientRectangle)
        Catch
            'just in case we fail to create the brush.  Doing none is better than crashing.
        Finally
            ' The brush is released here even when FillRectangle throws.
            If Not BgBrush Is Nothing Then BgBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only "add" nodes are read, so comments and other elements in the section are skipped.
    ''' Color.FromName does not throw on an unknown name. There is no Try, so a missing file or
    ''' section surfaces as an exception from the constructor.
    ''' </summary>
    Public Sub Configuraciones()

        Dim Exe As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Path As String = Exe.Location
        Dim dir As String = Path
        dir = IO.Path.GetDirectoryName(Path)
        Dim xdoc As New XmlDocument
        Dim xfile As New IO.FileInfo(dir & "\ElriVo.xml")
        xdoc.Load(xfile.FullName)
        For Each eNode As XmlNode In xdoc("configuration")("Usuario")
            If eNode.Name = "add" Then
                If eNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(eNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If eNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(eNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    Private Sub Limpiar()
        Me.FlatTextBox1.ResetText()
    End Sub

    Private Sub TextoControles()
        Me.TopLeftColor.Text = "c"
        Me.BottomRightColor.Text = "c"
        Me.Label11.Text = "Carpeta Origen*"
        Me.GroupBox1.Text = "Opciones"
        Me.ToolTip1.SetToolTip(Me.cmdProcesar, "Procesar los datos")
        Me.ToolTip1.SetToolTip(Me.cmdSalir, "Cancelar la operación actual")
        ' With KeyPreview on, the form's KeyPress handler sees each key before the focused
        ' control, so Esc closes the form from anywhere.
        Me.KeyPreview = True
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub SeleccionarCarpetaOrigen()
        Me.Folder.Description = "Seleccione la carpeta de Origen"
        Me.Folder.RootFolder = Environment.SpecialFolder.MyComputer
        Me.Folder.ShowNewFolderButton = True
        If Me.Folder.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.FlatTextBox1.Text = Me.Folder.SelectedPath
        End If
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 27 is the ASCII code of the Escape key.
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then 'ESC
            Me.Close()
        End If
    End Sub

    Private Sub Procesar()
        If Me.FlatTextBox1.Text = "" Then
            Mensaje("Seleccione carpeta de Origen", Nothing)
            Me.FlatTextBox1.Focus()
            Exit Sub
        Else
            Dim MiMsg As String = "Datos Grabados Correctamente"
            ' The form stays disabled while the file is written, and both branches enable it
            ' again.
            Me.Enabled = False
            If GrabarConfiguracion(Me.FlatTextBox1.Text.Trim) = True Then
                ' The stored directory is read back before Label2 is updated, so the label shows
                ' what LeerDirActual loaded rather than the text box.
                LeerDirActual()
                Label2.Text = "Dirección de Origen(Importación) Actual: " & DirBascula
                Me.Enabled = True
                MsgBox(MiMsg, MsgBoxStyle.Information, "Configurar Datos para la Balanza")
            Else
                MsgBox("Ha ocurrido un error!", MsgBoxStyle.Critical)
                Me.Enabled = True
            End If
        End If
    End Sub

    Private Sub FlatTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatTextBox1.KeyPress
        Dim Tecla As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is not in StringCadena. Tecla is then set to 0, and
        ' the last line marks the key handled so it is not typed. Enter and "*" act only if
        ' StringCadena contains them.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then Me.cmdProcesar.Focus()
            If Tecla = Asc("*") Then
                SeleccionarCarpetaOrigen()
                ' The "*" is swallowed so it never enters the path text.
                e.Handled = True
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub FlatTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatTextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.FlatTextBox1.Focus()
            Case Keys.Down
                Me.cmdProcesar.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An empty box passes here and is caught later by Procesar. A path that does not exist is
    ''' cleared, and focus returns to the box.
    ''' </summary>
    Private Sub FlatTextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatTextBox1.Validated
        If Me.FlatTextBox1.Text = "" Then Exit Sub
        If Not Directory.Exists(Me.FlatTextBox1.Text) Then
            Mensaje("Directorio no válido", Nothing)
            Me.FlatTextBox1.Text = ""
            Me.FlatTextBox1.Focus()
        End If
    End Sub

#Region " Botones "

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        ' Procesar reads and writes the screen's controls, so it runs on the UI thread.
        Procesar()
    End Sub
#End Region

    Private Sub ConfigurarBalanza_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextoControles()
        LeerDirActual()
        Label2.Text = "Dirección de Origen(Importación) Actual: " & DirBascula
    End Sub

    ''' <summary>
    ''' Every "add" node keyed "DirBascula" gets the new value. If no such node exists, the file is
    ''' saved unchanged and True is still returned. Any exception, such as a missing file, a missing
    ''' key attribute, or a failed write, yields False.
    ''' </summary>
    Private Function GrabarConfiguracion(ByVal Direccion As String) As Boolean
        Try
            Dim Exe As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
            Dim Path As String = Exe.Location
            Dim dir As String = Path
            dir = IO.Path.GetDirectoryName(Path)
            Dim xdoc As New XmlDocument
            Dim xfile As New IO.FileInfo(dir & "\ElriVo.xml")
            xdoc.Load(xfile.FullName)

            For Each eNode As XmlNode In xdoc("configuration")("Usuario")
                If eNode.Name = "add" Then
                    If eNode.Attributes.GetNamedItem("key").Value = "DirBascula" Then eNode.Attributes.GetNamedItem("value").Value = Direccion
                End If

            Next
            xdoc.Save(xfile.FullName)
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class

End Namespace
