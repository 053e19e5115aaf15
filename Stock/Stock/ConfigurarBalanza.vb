' Lets the user pick the source and destination folders and saves them, together with a form
' backdrop whose two gradient colours come from the same XML settings file. The constructor loads
' the colours from ElriVo.xml and clears both boxes. Load wires Escape-to-close and shows the
' folders currently held by Principal. Each text box filters keystrokes, opens a folder dialog on
' '*', and rejects folders that do not exist. Procesar checks both boxes, writes them back into
' the XML, then asks Principal to reread them so the labels show what was saved.
Imports Funcion
Imports System.IO
Namespace Stock
Partial Public Class ConfigurarBalanza
    Private keyAscii As Integer
    Private color1 As String
    Private color2 As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it assigns to the colour controls, and it needs
        ' ElriVo.xml beside the assembly, since XmlDocument.Load throws if the file is missing.
        Configuraciones()
        Limpiar()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Metodos"
    ''' <summary>
    ''' Both colour pickers share this handler, so a change to either one repaints the gradient and
    ''' stores the names of both current colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Send a Paint-event to refresh
        Me.Refresh()

        'Guardo el color en una variable.
        color1 = CType(TopLeftColor.Color.Name.ToString, String)

        'Guardo el color en una variable.
        color2 = CType(BottomRightColor.Color.Name.ToString, String)

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal blend from the top-left colour to the
    ''' bottom-right colour. The empty Catch swallows any exception from building or using the
    ''' brush, so painting never raises, and Finally disposes the brush whether or not the fill
    ''' succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Gradient brush
        Dim gb As Brush = Nothing

        Try
            gb = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Fill the rectangle
            e.Graphics.FillRectangle(gb, Me.ClientRectangle)
        Catch
        Finally
            If gb IsNot Nothing Then
                gb.Dispose()
            End If
        End Try
    End Sub

    Public Sub Configuraciones()

        Dim Asm As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Location As String = Asm.Location()
        Dim dir As String = Location
        dir = Path.GetDirectoryName(Location)

        ' The settings file is found next to the running assembly, not in the working directory.
        Dim sr As New System.IO.FileInfo(dir & "\ElriVo.xml")

        Dim xmDoct As New Xml.XmlDocument

        xmDoct.Load(sr.FullName)
        Dim nodosPadre As Xml.XmlNode
        ' Walks the children of configuration/Usuario. Only "add" elements are read, and each must
        ' carry key and value attributes, or GetNamedItem returns Nothing and the read fails.
        For Each nodosPadre In xmDoct("configuration")("Usuario")
            If nodosPadre.Name = "add" Then
                If nodosPadre.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' Color.FromName takes a colour name such as "Red", which is the same form
                    ' ColorChanged keeps from Color.Name.
                    Me.TopLeftColor.Color = Color.FromName(nodosPadre.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodosPadre.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodosPadre.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next nodosPadre
    End Sub
    Private Sub Limpiar()
        Me.FlatTextBox1.ResetText()
        Me.FlatTextBox2.ResetText()
    End Sub

    ''' <summary>
    ''' Called from Load, not from the constructor. KeyPreview lets the form receive key presses
    ''' before the focused control does, so Escape reaches Salir from either text box.
    ''' </summary>
    Private Sub TextoControles()

        Me.TopLeftColor.Text = "c"
        Me.BottomRightColor.Text = "c"
        Me.Label11.Text = "Carpeta Destino*"
        Me.Label1.Text = "Carpeta Origen*"
        Me.GroupBox1.Text = "Opciones"
        'Tool Tip
        Me.ToolTip1.SetToolTip(Me.cmdProcesar, "Procesar los datos")
        Me.ToolTip1.SetToolTip(Me.cmdSalir, "Cancelar la operación actual")

        Me.KeyPreview = True
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' The dialog result is applied only on OK. Cancelling leaves the box unchanged.
    ''' </summary>
    Private Sub SeleccionarCarpetaDestino()
        Me.Folder.Description = "Seleccione la carpeta de Destino"
        Me.Folder.RootFolder = Environment.SpecialFolder.MyComputer
        Me.Folder.ShowNewFolderButton = True
        If (Folder.ShowDialog() = DialogResult.OK) Then
            Me.FlatTextBox1.Text = Me.Folder.SelectedPath
        End If
    End Sub

    Private Sub SeleccionarCarpetaOrigen()
        Me.Folder.Description = "Seleccione la carpeta de Origen"
        Me.Folder.RootFolder = Environment.SpecialFolder.MyComputer
        Me.Folder.ShowNewFolderButton = True
        If (Folder.ShowDialog() = DialogResult.OK) Then
            Me.FlatTextBox2.Text = Me.Folder.SelectedPath
        End If
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape.
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case keyAscii
            Case 27
                Me.Close()
        End Select
    End Sub
    Private Sub Procesar()

        ' Each empty box stops the save and gets the focus, checking the destination first and
        ' then the source.
        If Me.FlatTextBox1.Text = "" Then
            Principal.Mensaje("Seleccione carpeta de Destino", Nothing)
            Me.FlatTextBox1.Focus()
            Exit Sub

        End If
        If Me.FlatTextBox2.Text = "" Then
            Principal.Mensaje("Seleccione carpeta de Origen", Nothing)
            Me.FlatTextBox2.Focus()
            Exit Sub

        End If
        Dim Mensaje As String
        Mensaje = "Datos Grabados Correctamente"

        ' Disabling the form blocks input while the file is written. Both branches turn it back
        ' on, so a failed save does not leave the screen locked.
        Me.Enabled = False
        ' The argument order matters: the source box (FlatTextBox2) goes in as Direccion1, which
        ' is written to DirOrigen, and the destination box goes in as Direccion2, written to
        ' DirDestino.
        If GrabarConfiguracion(Me.FlatTextBox2.Text.Trim, Me.FlatTextBox1.Text.Trim) = True Then
            ' The labels are refreshed from Principal after it rereads the values, not from the
            ' text boxes, so they show what Principal now holds.
            Principal.LeerDirActual()
            Me.Label3.Text = "Dirección de Origen(Importación) Actual: " & Principal.DirOrigen
            Me.Label2.Text = "Dirección de Destino(Exportación) Actual: " & Principal.DirDestino
            Me.Enabled = True

            MsgBox(Mensaje, MsgBoxStyle.Information, "Configurar Datos para la Balanza")

        Else
            MsgBox("Ha ocurrido un error!", MsgBoxStyle.Critical)
            Me.Enabled = True


        End If


    End Sub
#End Region

#Region "Eventos"
    Private Sub FlatTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatTextBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim PosicionCarácter As Integer
        ' A key whose character is not in Principal.StringCadena becomes 0 and is swallowed. So
        ' Enter (13) moves focus and '*' (42) opens the folder dialog only if StringCadena
        ' contains them; otherwise they are discarded like any other unlisted key.
        PosicionCarácter = InStr(Principal.StringCadena, Chr(keyAscii))
        If PosicionCarácter = 0 Then keyAscii = 0

        If keyAscii = 13 Then
            Me.FlatTextBox2.Focus()
        End If

        If keyAscii = 42 Then
            SeleccionarCarpetaDestino()
            ' Marking '*' handled keeps the asterisk out of the path text.
            e.Handled = True
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FlatTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatTextBox1.KeyDown
        Select Case e.KeyCode
            ' Up keeps the focus on the first box and Down moves it to the source box.
            Case Windows.Forms.Keys.Up
                Me.FlatTextBox1.Focus()
            Case Windows.Forms.Keys.Down
                Me.FlatTextBox2.Focus()
        End Select
    End Sub

    Private Sub FlatTextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatTextBox1.Validated
        If Me.FlatTextBox1.Text = "" Then
            Exit Sub
        End If

        ' A non-empty path that is not an existing directory is cleared and the focus is sent
        ' back. An empty box is left alone here, because Procesar reports it.
        If IO.Directory.Exists(Me.FlatTextBox1.Text) = False Then
            Principal.Mensaje("Directorio no válido", Nothing)
            Me.FlatTextBox1.Text = ""
            Me.FlatTextBox1.Focus()
        End If
    End Sub
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()

    End Sub
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        ' Procesar reads and writes the screen's controls, so it runs on the UI thread.
        Procesar()

    End Sub
    Private Sub ConfigurarBalanza_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TextoControles()

        Principal.LeerDirActual()
        Me.Label3.Text = "Dirección de Origen(Importación) Actual: " & Principal.DirOrigen
        Me.Label2.Text = "Dirección de Destino(Exportación) Actual: " & Principal.DirDestino
    End Sub

    ''' <summary>
    ''' Same check as for the destination box, applied to the source folder.
    ''' </summary>
    Private Sub FlatTextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatTextBox2.Validated
        If Me.FlatTextBox2.Text = "" Then
            Exit Sub
        End If

        If IO.Directory.Exists(Me.FlatTextBox2.Text) = False Then
            Principal.Mensaje("Directorio no válido", Nothing)
            Me.FlatTextBox2.Text = ""
            Me.FlatTextBox2.Focus()
        End If
    End Sub

    Private Sub FlatTextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatTextBox2.KeyDown
        Select Case e.KeyCode
            ' In this box Up keeps the focus here and Down goes back to the destination box.
            Case Windows.Forms.Keys.Up
                Me.FlatTextBox2.Focus()
            Case Windows.Forms.Keys.Down
                Me.FlatTextBox1.Focus()

        End Select
    End Sub

    Private Sub FlatTextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatTextBox2.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim PosicionCarácter As Integer
        PosicionCarácter = InStr(Principal.StringCadena, Chr(keyAscii))
        If PosicionCarácter = 0 Then keyAscii = 0
        ' Enter in the last box moves to the process button instead of the next field.
        If keyAscii = 13 Then
            Me.cmdProcesar.Focus()
        End If
        If keyAscii = 42 Then
            SeleccionarCarpetaOrigen()
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the value attribute of the existing DirOrigen and DirDestino entries under
    ''' configuration/Usuario, then saves the file in place. No entries are added, so if neither key
    ''' is present the file is saved unchanged and True is still returned.
    ''' </summary>
    Private Function GrabarConfiguracion(ByVal Direccion1 As String, ByVal Direccion2 As String) As Boolean
        Try
            Dim Asm As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
            Dim Location As String = Asm.Location()
            Dim dir As String = Location
            dir = Path.GetDirectoryName(Location)

            Dim sr As New System.IO.FileInfo(dir & "\ElriVo.xml")
            Dim xmDoct As New Xml.XmlDocument
            xmDoct.Load(sr.FullName)

            Dim nodosPadre As Xml.XmlNode
            For Each nodosPadre In xmDoct("configuration")("Usuario")
                If nodosPadre.Name = "add" Then

                    If nodosPadre.Attributes.GetNamedItem("key").Value = "DirOrigen" Then
                        nodosPadre.Attributes.GetNamedItem("value").Value = Direccion1
                    End If

                    If nodosPadre.Attributes.GetNamedItem("key").Value = "DirDestino" Then
                        nodosPadre.Attributes.GetNamedItem("value").Value = Direccion2
                    End If

                End If
            Next
            xmDoct.Save(sr.FullName)

            Return True
        Catch ex As Exception

            ' Any failure in loading, editing or saving becomes False, which Procesar shows as a
            ' generic error.
            Return False

        End Try
    End Function
#End Region

End Class
End Namespace
