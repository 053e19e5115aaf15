' Lets the user choose a destination folder for scale export data and saves it as the DestinoTXT
' entry of ElriVo2.xml, which sits beside the executing assembly. The constructor loads the two
' gradient colours from ElriVo.xml and clears the path box. Load then sets control texts and shows
' the current destination via Principal. Procesar checks the path, saves it with
' GrabarConfiguracion, and on success re-reads the destination through Principal.LeerDirActual to
' refresh the label.
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.Threading
Imports vbWindowsUI

Namespace Stock
Partial Public Class ConfigurarDestinoBascula
    Dim keyAscii As Integer

    Dim color1 As String
    Dim color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        Configuraciones()
        Limpiar()
    End Sub

    ''' <summary>
    ''' Both colour controls share this handler. Refresh repaints the gradient, and each colour's
    ''' name is kept in color1 and color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor. Paint
    ''' errors are swallowed so drawing never raises, and the brush is disposed whether or not the
    ''' fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim myBrush As Brush = Nothing

        Try
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not myBrush Is Nothing Then myBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads VentasColor1 and VentasColor2 from ElriVo.xml, which sits beside the executing
    ''' assembly.
    ''' </summary>
    Public Sub Configuraciones()

        Dim asInfo As Assembly
        Dim asLocation As String

        asInfo = System.Reflection.Assembly.GetExecutingAssembly()
        asLocation = asInfo.Location
        Dim CurDir = asLocation
        CurDir = Path.GetDirectoryName(asLocation)
        Dim xmlConfig As New FileInfo(CurDir & "\ElriVo.xml")

        Dim appxml As XmlDocument
        appxml = New XmlDocument
        appxml.Load(xmlConfig.FullName)


        ' Only add nodes whose key matches one of the two colour names are applied; other nodes
        ' are ignored. Nothing here catches errors, so a missing file or section makes the
        ' constructor throw.
        Dim Nodo As XmlNode
        For Each Nodo In appxml("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub Limpiar()

        FlatTextBox1.ResetText()
    End Sub

    Private Sub TextoControles()
        TopLeftColor.Text = "c"
        BottomRightColor.Text = "c"

        Label11.Text = "Carpeta Destino*"
        GroupBox1.Text = "Opciones"

        ToolTip1.SetToolTip(Me.cmdProcesar, "Procesar los datos")
        ToolTip1.SetToolTip(Me.cmdSalir, "Cancelar la operación actual")

        ' KeyPreview makes the form receive KeyPress before the focused control, so Escape closes
        ' the form from any control.
        Me.KeyPreview = True
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub SeleccionarCarpetaOrigen()

        Folder.Description = "Seleccione la carpeta de Destino"
        Folder.RootFolder = Environment.SpecialFolder.MyComputer
        Folder.ShowNewFolderButton = True

        Dim result As DialogResult = Folder.ShowDialog()

        ' On Cancel the box keeps its previous text.
        If (result = DialogResult.OK) Then
            FlatTextBox1.Text = Folder.SelectedPath
        End If

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' si se presiona escape, salir del formulario
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then Me.Close()
    End Sub

    Private Sub Procesar()

        ' An empty path stops here with a message; a non-empty path has already passed the
        ' Directory.Exists check in FlatTextBox1_Validated.
        If FlatTextBox1.Text = "" Then
            Dim Mens As String = "Seleccione carpeta de Destino"
            Principal.Mensaje(Mens, Nothing)
            FlatTextBox1.Focus()
            Exit Sub
        End If

        Dim mensaje As String
        Dim subtitulo As String

        mensaje = "Datos Grabados Correctamente"

        ' The form stays disabled while saving and is re-enabled on both the success and the
        ' failure branch.
        Me.Enabled = False

        If GrabarConfiguracion(FlatTextBox1.Text.Trim) = True Then
            Call Principal.LeerDirActual()
            Label2.Text = "Dirección de Destino(Exportación) Actual: " + Principal.DestinoTXT

            Me.Enabled = True
            MsgBox(mensaje, MsgBoxStyle.Information, "Configurar Datos para sincronización de la Bascula")

        Else
            MsgBox("Ha ocurrido un error!", MsgBoxStyle.Critical)
            Me.Enabled = True
        End If
    End Sub


    Private Sub FlatTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatTextBox1.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' A character not found in Principal.StringCadena becomes 0 and is suppressed at the end.
        ' Typing '*' (42), if allowed, opens the folder dialog and is marked handled, so the
        ' asterisk never appears in the box. Enter (13) moves focus to cmdProcesar.
        If InStr(Principal.StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then cmdProcesar.Focus() 'Si se presiona Enter
            If keyAscii = 42 Then
                SeleccionarCarpetaOrigen()
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub FlatTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatTextBox1.KeyDown
        ' Up keeps focus in the box and Down moves it to cmdProcesar.
        Select Case e.KeyCode
            Case Keys.Up '  El usuario presiono la tecla hacia arriba 
                FlatTextBox1.Focus()
            Case Keys.Down ' El usuario presiono la tecla hacia abajo 
                cmdProcesar.Focus()
        End Select
    End Sub

    Private Sub FlatTextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatTextBox1.Validated
        ' A non-existent folder clears the box and returns focus, so Procesar then sees an empty
        ' path.
        If FlatTextBox1.Text = "" Then Exit Sub 'Se evalúa la dirección
        If Not Directory.Exists(FlatTextBox1.Text) Then 'Se evalúa la dirección
            Dim Mens As String = "Directorio no válido"
            Principal.Mensaje(Mens, Nothing)
            FlatTextBox1.Text = ""
            FlatTextBox1.Focus()
        End If
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        ' Procesar runs on the UI thread, so this handler returns after the save finishes.
        Procesar()
    End Sub

    Private Sub ConfigurarBalanza_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call TextoControles()
        ' On load the label is filled through LeerDirExportacion, whereas after saving Procesar
        ' uses LeerDirActual.
        Call Principal.LeerDirExportacion()
        Label2.Text = "Dirección de Destino(Exportación) Actual: " + Principal.DestinoTXT
    End Sub

    ''' <summary>
    ''' Returns True after rewriting the value of an existing add node keyed DestinoTXT. If no such
    ''' node exists, the file is saved unchanged and the result is still True. Any exception, such
    ''' as a missing file, a missing configuration/Usuario section, or a node without key or value,
    ''' returns False.
    ''' </summary>
    Private Function GrabarConfiguracion(ByVal Direccion As String) As Boolean

        Try

            Dim asInfo As Assembly
            Dim asLocation As String

            asInfo = System.Reflection.Assembly.GetExecutingAssembly()
            asLocation = asInfo.Location
            Dim CurDir = asLocation
            CurDir = Path.GetDirectoryName(asLocation)
            Dim xmlConfig As New FileInfo(CurDir & "\ElriVo2.xml")


            Dim appxml As XmlDocument
            appxml = New XmlDocument
            appxml.Load(xmlConfig.FullName)


            Dim Nodo As XmlNode
            For Each Nodo In appxml("configuration")("Usuario")
                If Nodo.Name = "add" Then
                    If Nodo.Attributes.GetNamedItem("key").Value = "DestinoTXT" Then
                        Nodo.Attributes.GetNamedItem("value").Value = Direccion
                    End If
                End If
            Next


            ' The document is written back to the same ElriVo2.xml path. ElriVo.xml, which holds
            ' the colours, is never touched here.
            appxml.Save(xmlConfig.FullName)
            Return True

        Catch ex As Exception

            Return False

        End Try
    End Function

End Class
End Namespace
