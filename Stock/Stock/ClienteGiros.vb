' Dialog form that asks for a name or surname, a DNI/RUC, a mobile number and an address, and
' closes with OK only when none of them is empty. On load it clears the fields, then reads its
' window state and two gradient colours from the Usuario section of ElriVo.xml, which sits beside
' the executing assembly. On closing it writes the current values back into those same entries and
' saves the file. The background is painted as a diagonal gradient between the two colour controls
' and is repainted whenever a colour or the size changes. Key handlers filter typed characters and
' move focus, with Enter and the arrow keys, through a fixed order that ends at cmdGrabar.
Imports System.Xml
Imports System.IO

Namespace Stock
Partial Public Class ClienteGiros
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Color1 and Color2 hold the colour names last reported through ColorChanged, and _Closing
    ''' writes them to the Color1 and Color2 keys.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the form so that OnPaintBackground draws with the new gradient end.
        Me.Refresh()
        ' Colours are stored by name so that Configuraciones can read them back.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a gradient that runs along the forward diagonal from the
    ''' top-left colour to the bottom-right colour, in place of the default solid background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim pincel As Brush
        ' Any exception while building or filling the brush is swallowed and the background stays
        ' unpainted. LinearGradientBrush rejects a rectangle of zero width or height, as when the
        ' form is minimised. The Finally block still disposes the brush.
        Try
            pincel = New System.Drawing.Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, _
            Me.TopLeftColor.Color, _
            Me.BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(pincel, Me.ClientRectangle)
        Catch

        Finally
            If Not (pincel Is Nothing) Then
                pincel.Dispose()
            End If

        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient depends on the size of the rectangle, so the whole form is repainted on
        ' resize, not just the newly exposed strip.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Entries are matched by key against the form's Name. For a Name of ClienteGiros, the key
    ''' ClienteGiros with value 1 maximises the form and any other value gives Normal. The keys
    ''' ClienteGirosColor1 and ClienteGirosColor2 set the two gradient colours through AColor.
    ''' </summary>
    Private Sub Configuraciones()

        Dim MiDireccion As System.Reflection.Assembly
        MiDireccion = System.Reflection.Assembly.GetExecutingAssembly()

        Dim RutaAplicacion As String
        RutaAplicacion = MiDireccion.Location

        Dim RutaCarpeta As String
        RutaCarpeta = System.IO.Path.GetDirectoryName(RutaAplicacion)

        ' The settings file is looked up in the folder of the executing assembly, not in the
        ' current directory.
        Dim ManejadorRutaDLL As New FileInfo(RutaCarpeta & "\ElriVo.xml")

        Dim SeccionUsuario As System.Xml.XmlNode
        'Nodo raíz de la sección
        Dim nodos As System.Xml.XmlNode
        '<add>

        Dim DocumentoXML As XmlDocument
        DocumentoXML = New XmlDocument
        ' With no resolver set, external DTDs or entities that the file references are not fetched
        ' while it loads.
        DocumentoXML.XmlResolver = Nothing
        DocumentoXML.Load(ManejadorRutaDLL.FullName)
        ' Item returns Nothing when configuration or Usuario is absent, and the loop below then
        ' throws.
        SeccionUsuario = DocumentoXML.Item("configuration").Item("Usuario")

        For Each nodos In SeccionUsuario
            If nodos.Name = "add" Then

                ' An add element without a key or value attribute makes GetNamedItem return
                ' Nothing, so the Value access throws.
                If nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodos.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodos.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodos.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    #Region " Eventos que responden ante el Cierre"

    ''' <summary>
    ''' Runs on every close, whether it comes from Grabar, Cancelar or Escape, so the settings are
    ''' saved whichever way the form is closed. The file is reloaded here rather than reused from
    ''' load, so only this form's three entries change and the rest of the file is kept as it is at
    ''' closing time.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim MiDireccion As System.Reflection.Assembly
        MiDireccion = System.Reflection.Assembly.GetExecutingAssembly()

        Dim RutaAplicacion As String
        RutaAplicacion = MiDireccion.Location

        Dim RutaCarpeta As String
        RutaCarpeta = System.IO.Path.GetDirectoryName(RutaAplicacion)

        Dim ManejadorRutaDLL As New FileInfo(RutaCarpeta & "\ElriVo.xml")

        Dim SeccionUsuario As System.Xml.XmlNode
        'Nodo raíz de la sección
        Dim nodos As System.Xml.XmlNode
        '<add>

        Dim DocumentoXML As XmlDocument
        DocumentoXML = New XmlDocument
        DocumentoXML.XmlResolver = Nothing
        DocumentoXML.Load(ManejadorRutaDLL.FullName)
        SeccionUsuario = DocumentoXML.Item("configuration").Item("Usuario")

        ' Only add entries that already exist are updated. A key missing from the file is not
        ' created, so that setting is simply not persisted.
        For Each nodos In SeccionUsuario
            If nodos.Name = "add" Then

                If nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodos.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodos.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodos.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodos.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Save rewrites the whole file in place.
        DocumentoXML.Save(ManejadorRutaDLL.FullName)
    End Sub
    #End Region

    ''' <summary>
    ''' Closes the form on Escape by comparing the Asc code of the typed character with Keys.Escape,
    ''' which is 27.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Esc As Short = Asc(e.KeyChar)

        If Esc = System.Windows.Forms.Keys.Escape Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties the four input boxes; it is used at load and by NUEVO.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox2.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox5.Text = ""
    End Sub

    ''' <summary>
    ''' AsignarEventos runs first. Configuraciones restores size and colours after the fields are
    ''' cleared, and NUEVO leaves the focus in TextBox2.
    ''' </summary>
    Private Sub ClienteGiros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        NUEVO()
    End Sub

    Private Sub NUEVO()
        Limpiar()
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Checks the four fields in screen order and stops at the first empty one, showing a message
    ''' through WinPopup1 and focusing that box. Trim makes a box holding only spaces count as
    ''' empty. Only when all four have text does the form close with DialogResult OK for the caller
    ''' to read.
    ''' </summary>
    Private Sub Grabar()
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Nombre o un Apellido", Me.WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese un DNI/RUC", Me.WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        If TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese Nº de Celular", Me.WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese Direccion", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If


        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing with DialogResult Cancel lets the caller tell this apart from a successful Grabar.
    ''' </summary>
    Private Sub Cancelar()

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are rejected by marking the key as handled. Enter moves
    ''' to the next box only if Chr(13) is itself in StringCadena; otherwise it is swallowed like
    ''' any other rejected key.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then
            Ascii = 0
        Else
            If Ascii = 13 Then Me.TextBox4.Focus()
        End If

        If Ascii = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Same filter as TextBox2_KeyPress; here Enter moves on to TextBox6.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then
            Ascii = 0
        Else
            If Ascii = 13 Then Me.TextBox6.Focus()
        End If

        If Ascii = 0 Then e.Handled = True


    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then
            Ascii = 0
        Else
            If Ascii = 13 Then Me.TextBox5.Focus()
        End If

        If Ascii = 0 Then e.Handled = True


    End Sub


    ''' <summary>
    ''' Enter here moves to cmdGrabar, which ends the chain TextBox2, TextBox4, TextBox6, TextBox5.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Ascii)) = 0 Then
            Ascii = 0
        Else
            If Ascii = 13 Then Me.cmdGrabar.Focus()
        End If

        If Ascii = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Up and Down step through the same order as Enter, and Up from this first box wraps round to
    ''' TextBox5. Assigning 1 to e.Handled converts to True.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = 1
            Case Keys.Down
                Me.TextBox4.Focus()
                e.Handled = 1
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = 1
            Case Keys.Down
                Me.TextBox6.Focus()
                e.Handled = 1
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
                e.Handled = 1
            Case Keys.Down
                Me.TextBox5.Focus()
                e.Handled = 1
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the text boxes for cmdGrabar instead of wrapping round to TextBox2.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
                e.Handled = 1
            Case Keys.Down
                Me.cmdGrabar.Focus()
                e.Handled = 1
        End Select
    End Sub


    ''' <summary>
    ''' The buttons pass straight to Grabar and Cancelar, which hold the validation and the
    ''' DialogResult logic.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
End Class
End Namespace
