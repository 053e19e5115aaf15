' Provides a form where the user picks a destination folder and two dates and then runs a
' product-code export to text files through sentProductos.ExportarCodigotxt. The constructor reads
' the two background gradient colours from an XML file that sits next to the running assembly.
' Keyboard handling moves focus between the three inputs. Enter steps forward, Up and Down cycle
' through the inputs, an asterisk opens the folder browser or shows a date field's message, and
' Escape closes the form. Procesar passes the folder and EmpCodigo to the export, with empty
' strings for the last two arguments.
Imports System, System.IO, System.Data, System.Text
Imports System.Xml
Imports System.ComponentModel
Imports System.Reflection
Imports System.Drawing.Drawing2D
Namespace Stock
Partial Public Class Generartxtbalansa
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must run before Configuraciones and Limpiar, because both of them touch
    ''' controls that it creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        ' XmlDocument.Load throws if the config file is missing, and a missing configuration or
        ' Usuario element gives a null reference, so any of these makes the constructor itself
        ' fail.
        Configuraciones()
        Limpiar()
    End Sub
    ''' <summary>
    ''' The export object is created once for each form instance and reused by every Procesar run.
    ''' </summary>
    Dim sentProductos As New SentProducto.Producto
    Dim keyAscii As Integer
    Dim condiciones As String
    Dim color1 As String
    Dim color2 As String

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives the known colour name for named colours and a hex ARGB string for the
        ' others, so color1 and color2 hold that text.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' The base method is not called. The gradient fills the whole client area diagonally from
    ''' TopLeftColor to BottomRightColor.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim backgroundBrush As Brush = Nothing
        Try
            'Catch argument exceptions for controls with a size of 0.
            Try
                backgroundBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                    TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(backgroundBrush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            ' The Finally releases the brush even when FillRectangle fails and the inner Catch
            ' swallows the error.
            If backgroundBrush IsNot Nothing Then backgroundBrush.Dispose()
        End Try
    End Sub
#End Region
    ''Configuracion de xml
    Sub Configuraciones()
        Dim thisAssembly As [Assembly] = _
        [Assembly].GetExecutingAssembly()
        Dim thisPath As String = _
        thisAssembly.Location
        Const appConfigFile As String = "ElriVo.xml"
        Dim path As String = thisPath
        path = System.IO.Path.GetDirectoryName(thisPath)
        ' The path is built from the assembly's own directory, not the current working directory,
        ' so the file is found wherever the program is started from.
        Dim fileInfo As New FileInfo(path + "\" + appConfigFile)
        Dim xmlDocument As New XmlDocument
        xmlDocument.Load(fileInfo.FullName)

        Dim seccion As XmlNode
        ' Only add elements under configuration/Usuario are checked. Each one must have key and
        ' value attributes, because GetNamedItem returns Nothing for a missing attribute and
        ' reading .Value would then throw.
        For Each seccion In xmlDocument.Item("configuration").Item("Usuario")
            If seccion.Name = "add" Then
                If seccion.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(seccion.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If seccion.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(seccion.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next seccion
    End Sub


    Private Sub Limpiar()
        Fecha1.ResetText()
        Fecha2.ResetText()
        FlatTextBox1.ResetText()
    End Sub
    Private Sub TextoControles()
        TopLeftColor.Text = "c"
        BottomRightColor.Text = "c"
        Label9.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label11.Text = "Carpeta Destino*"
        GroupBox1.Text = "Opciones"

        ToolTip1.SetToolTip(cmdProcesar, "Procesar los datos")
        ToolTip1.SetToolTip(cmdSalir, "Cancelar la operación actual")

        ' The handler is attached at load time rather than with Handles, and it closes the form on
        ' Escape (character code 27).
        AddHandler KeyPress, AddressOf Me.Salir
    End Sub
    Private Sub SeleccionarCarpetaDestino()
        Folder.Description = "Seleccione la carpeta de Destino"
        Folder.RootFolder = Environment.SpecialFolder.MyComputer
        Folder.ShowNewFolderButton = True
        If Folder.ShowDialog() = DialogResult.OK Then
            FlatTextBox1.Text = Folder.SelectedPath
        End If
    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub
    Private Sub Generartxtbalansa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TextoControles()
    End Sub
    Private Sub Procesar()
        Dim strMensaje As String
        ' An invalid folder is already cleared by FlatTextBox1_Validated, so this empty check also
        ' catches a path that failed the existence test.
        If FlatTextBox1.Text = "" Then
            Mensaje("Seleccione carpeta de Destino")
            FlatTextBox1.Focus()
            Exit Sub
        End If
        strMensaje = "Proceso Realizado Correctamente"
        condiciones = ""
        ' Disabling the form blocks further clicks and key presses while the synchronous export
        ' runs.
        Me.Enabled = False
        ' The form is re-enabled on both outcomes; the message is shown only when the export
        ' returns True, as on False the export has already reported its error.
        If sentProductos.ExportarCodigotxt(FlatTextBox1.Text, EmpCodigo, "", "") Then
            Me.Enabled = True

            MsgBox(strMensaje, MsgBoxStyle.Information, "Exportar Datos para la Balanza")

        Else
            Me.Enabled = True
        End If
    End Sub
    Private Sub FlatTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatTextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then

                SeleccionarCarpetaDestino()
                ' Marking the asterisk handled stops it from being typed into the folder path.
                e.Handled = True

            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' In the date fields the asterisk shows the control's Mensaje text but is not marked
            ' handled.
            If KeyAscii = 42 Then
                mensaje(Fecha1.Mensaje)
            End If
            If KeyAscii = 13 Then
                Fecha2.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 42 Then
                mensaje(Fecha2.Mensaje)
            End If
            If KeyAscii = 13 Then
                cmdProcesar.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub FlatTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatTextBox1.KeyDown
        ' Up and Down form a ring of focus moves: FlatTextBox1 to Fecha1 to Fecha2 and back to
        ' FlatTextBox1, so pressing Down on Fecha2 wraps to the folder box.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                FlatTextBox1.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                FlatTextBox1.Focus()
        End Select
    End Sub


    Private Sub FlatTextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatTextBox1.Validated
        If FlatTextBox1.Text = "" Then Exit Sub
        ' Validated fires after focus has left the box. A path that does not exist is cleared and
        ' focus is pulled back, so the user must enter a real directory or leave the box empty.
        If Not Directory.Exists(FlatTextBox1.Text) Then
            Mensaje("Directorio no válido")
            FlatTextBox1.Text = ""
            FlatTextBox1.Focus()
            Exit Sub

        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date control's Mensaje is shown every time focus leaves Fecha1, whatever was typed.
        mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        ' Fecha2 is handled the same way: its Mensaje is shown whenever it loses focus.
        mensaje(Fecha2.Mensaje)
    End Sub
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        ' Closing goes through the form's normal close path, the same one the Escape handler uses.
        Me.Close()
    End Sub


    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        ' Procesar runs on the UI thread, so the click returns when the run has finished; the form
        ' is only disabled once Procesar passes the folder check.
        Procesar()

    End Sub

End Class
End Namespace
