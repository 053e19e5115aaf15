' A Windows Forms dialog that asks for an invoice number and paints its background as a diagonal
' gradient between two colour pickers. On load it clears the fields, reads the window state and
' both colours from ElriVo.xml beside the executing assembly, then restyles its direct child
' controls. On closing it writes the same three settings back to that file, so each run restores
' the last one. Keystrokes in the invoice box are filtered against StringCadena, and Enter or the
' arrow keys move focus to the accept button. Option Compare Text makes every string comparison
' here case-insensitive, including the XML keys and the type names.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports LaMarvin.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Xml

Namespace stock
Partial Public Class ConfirmarEntrega
    Dim sentFuncion As New Funcion.Funcion
    Dim veces As Integer = 1
    Dim Acceso As Boolean
    Dim Password As String

    Dim ImagenEncabezado As Object = New PictureBox
    Dim btnMaximizar1 As Object = New PictureBox
    Dim btnCerrar As Object = New PictureBox
    Dim btnMinimizar As Object = New PictureBox
    Dim btnMaximizar2 As Object = New PictureBox
    Dim PanBtn As Object = New Panel
    Dim lblNombre As Object = New Label
    Dim PictureBox6 As Object = New PictureBox
    Dim Linea1 As Object = New Label
    Dim Linea2 As Object = New Label
    Dim Linea3 As Object = New Label
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Colour names captured from the pickers and written into the XML on closing.
    ''' </summary>
    Dim color1, color2 As String

    ''' <summary>
    ''' Only the colour names are kept. Color.FromName restores a known colour such as SteelBlue; a
    ''' custom colour's name is its ARGB value in hexadecimal, which is read back as such.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so the gradient shows the newly picked colour.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a forward-diagonal gradient from TopLeftColor to
    ''' BottomRightColor. Any exception from creating the brush is swallowed, for example the one
    ''' LinearGradientBrush raises for a zero-size rectangle when the window is minimized. Painting
    ''' then simply skips the fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush
        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' brush stays Nothing when its constructor threw, so Dispose is only called on a brush
            ' that exists.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Scans every add element under configuration/Usuario and acts on three keys, the same keys
    ''' the Closing handler writes. A missing file, a missing configuration or Usuario element, or
    ''' an add element without key or value raises an exception that is not caught here.
    ''' </summary>
    Sub Configuraciones()
        '*****************************************************************************************
        'EN ESTE MODULO SE CARGAN LAS CONFIGURACIONES PARA TODOS LOS USUARIOS;
        'LOS DIFERENTES ESTADOS DE LA VENTANA, COLORES GUARDADOS DE FONDO, ETC
        '*****************************************************************************************

        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ss As String = ensamblado.Location
        'Recupera la ruta del directorio donde se encuentra el ensamblado. 
        ss = IO.Path.GetDirectoryName(ss)
        ' The path is the assembly's directory plus the fixed file name, so the settings travel
        ' with the executable.
        Dim fiXml As New IO.FileInfo(ss & "\ElriVo.xml")
        Dim xmlconf As New XmlDocument
        xmlconf.Load(fiXml.FullName)
        Dim nodos As XmlNode
        'SE RECORREN TODOS LOS NODOS DEL XML
        For Each nodos In xmlconf("configuration")("Usuario")
            'SI EL NODO ES IGUAL A ADD, LEE LOS DIFERENTES ESTADOS EN LAS VARIABLES
            If nodos.Name = "add" Then
                '******ESTADO DE LA VENTANA **************
                If nodos.Attributes.GetNamedItem("key").Value = "AccesoCobrador" Then
                    ' Only the exact text "1" maximizes; "0" or any other value gives a normal
                    ' window.
                    If nodos.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                '******CARGA DEL COLOR DEL FORMULARIO **************
                If nodos.Attributes.GetNamedItem("key").Value = "AccesoCobradorColor1" Then
                    ' The stored value is the colour name saved on closing, turned back into a
                    ' Color by Funcion.AColor. Assigning it may raise ColorChanged, which also
                    ' refreshes color1 and color2.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodos.Attributes.GetNamedItem("value").Value.ToString)
                End If
                '******CARGA DEL COLOR DEL FORMULARIO **************
                If nodos.Attributes.GetNamedItem("key").Value = "AccesoCobradorColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodos.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Visits only the direct children of elControl; controls nested inside a GroupBox or Panel are
    ''' not restyled. Each visited control also gets Salir as a KeyPress handler, so calling this
    ''' twice attaches it twice. Font sizes are the global TAMANO values plus a quarter point; if
    ''' TAMANO1 were 8, text boxes would get 8.25 pt.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim sentFuncion As New Funcion.Funcion
        Dim tam1 As Single = TAMANO1 + 0.25
        Dim tam2 As Single = TAMANO2 + 0.25
        Dim tam3 As Single = TAMANO3 + 0.25
        Dim tam4 As Single = TAMANO4 + 0.25
        For Each ctl As Control In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir

            ' Matching is on the simple type name, so a derived class is only styled if its own
            ' name is listed, as TxtConta is.
            If ctl.GetType().Name = "TextBox" Or ctl.GetType().Name = "RadioButton" Or ctl.GetType().Name = "TxtConta" _
            Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' CONCOLOR1 is split into red, green and blue by the Funcion helpers to build the
                ' fore colour; labels and buttons below use CONCOLOR2 and CONCOLOR3 the same way.
                ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If ctl.GetType().Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))

            End If
            If ctl.GetType().Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub AccesoAutorizado_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the value attributes of the three keys and then saves
    ''' the whole document.
    ''' </summary>
    Private Sub AccesoAutorizado_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '*****************************************************************************************
        'EN ESTE MODULO SE SALVAN LOS ESTADOS DE LA VENTANA
        '*****************************************************************************************
        color1 = TopLeftColor.Color.Name.ToString()
        ' The names are read again here because ColorChanged may never have fired if the colours
        ' came only from the file.
        color2 = BottomRightColor.Color.Name.ToString()

        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ss As String = ensamblado.Location
        'Recupera la ruta del directorio donde se encuentra el ensamblado. 
        ss = IO.Path.GetDirectoryName(ss)
        Dim fiXml As New IO.FileInfo(ss & "\ElriVo.xml")
        Dim xmlconf As New XmlDocument
        xmlconf.Load(fiXml.FullName)
        Dim nodos As XmlNode
        'SE RECORREN TODOS LOS NODOS DEL XML
        For Each nodos In xmlconf("configuration")("Usuario")
            'SI EL NODO ES IGUAL A ADD, GUARDA LOS DIFERENTES ESTADOS DE LAS VARIABLES
            If nodos.Name = "add" Then

                '******SALVA EL ESTADO DE LA VENTANA **************
                If nodos.Attributes.GetNamedItem("key").Value = "AccesoCobrador" Then
                    ' A minimized window is saved as "0", so it reopens in normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodos.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodos.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                '******GUARDA LA CONFIGURACION DE COLOR DE VENTANAS **************
                If nodos.Attributes.GetNamedItem("key").Value = "AccesoCobradorColor1" Then
                    nodos.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodos.Attributes.GetNamedItem("key").Value = "AccesoCobradorColor2" Then
                    nodos.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next
        ' Overwrites the file in place; every other node is kept exactly as it was loaded.
        xmlconf.Save(fiXml.FullName)

        '*****************************************************************************************
    End Sub

    Private Sub AccesoAutorizado_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        Me.Refresh()
    End Sub

    Private Sub AccesoAutorizado_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A full refresh makes the gradient be recomputed for the new client rectangle instead of
        ' repainting only the newly exposed strip.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Leaves only the invoice box in use: both boxes are emptied and TextBox1 is hidden.
    ''' </summary>
    Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox2.Focus()
        TextBox1.Visible = False
    End Sub
    ''' <summary>
    ''' Order matters: fields are cleared first, the saved state and colours are applied next, then
    ''' the controls are restyled, and the final Refresh paints the loaded gradient.
    ''' </summary>
    Private Sub AccesoAutorizado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        limpiar()
        'CARGA LAS CONFIGURACIONES AL ABRIR LA VENTANA
        Configuraciones()
        'Asignar Eventos
        AsignarEventos(Me)
        Me.Refresh()
    End Sub
    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Tag = False
        Acceso = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only an exactly empty box is rejected; text of only spaces passes. Closing the form here
    ''' triggers the Closing handler, which saves the settings.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        If TextBox2.Text = "" Then
            Mensaje("Debe ingresar la factura !!")
            TextBox2.Focus()
            Exit Sub
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Same character filter as TextBox2_KeyPress, but Enter moves focus to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ascii As Short = Asc(e.KeyChar)
        Dim cadena As Object = StringCadena
        'permite solo los caracteres que se encuentran en la string StringCadena
        If InStr(cadena, Chr(ascii), CompareMethod.Text) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then TextBox2.Focus()
        End If

        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Both Up and Down move forward to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
        End If

    End Sub
    ''' <summary>
    ''' A blank entry skips the lookup, so Tag keeps whatever value it held before. Otherwise the
    ''' trimmed text and EmpCodigo are passed to Validar_Tabla and its result is stored in Tag.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox1.Text.Trim <> "" Then
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", TextBox1.Text.Trim, EmpCodigo, True)
        End If
    End Sub
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        SeleccionaTexto(TextBox1)
    End Sub
    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        SeleccionaTexto(TextBox2)
    End Sub
    ''' <summary>
    ''' Selecting the whole text means the next keystroke replaces the previous entry instead of
    ''' appending to it.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the box; an empty box shows the popup and pulls focus back.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text = "" Then
            Mensaje("Debe ingresar un Número de factura !!")
            TextBox2.Focus()
        End If

    End Sub
    ''' <summary>
    ''' The text "0" suppresses the popup. Any other text is shown in WinPopup1 under the title
    ''' ElriVo, with auto-show and auto-hide switched on and a ghost speed of 25.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
    ''' <summary>
    ''' A key is kept only if its character appears in StringCadena, compared case-insensitively;
    ''' otherwise e.Handled discards it. Enter (13) must itself be in StringCadena to move focus to
    ''' btnAceptar. If StringCadena held only digits and Chr(13), typing "A" would be dropped and
    ''' "5" would pass.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        Dim cadena As Object = StringCadena
        'permite solo los caracteres que se encuentran en la string StringCadena
        If InStr(cadena, Chr(ascii), CompareMethod.Text) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then btnAceptar.Focus()
        End If

        If ascii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Both arrow keys move focus forward to btnAceptar, matching what Enter does in KeyPress.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            btnAceptar.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            btnAceptar.Focus()
        End If

    End Sub
    Private Sub TextBox2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyUp

    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
    Private Sub btnAceptar_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Validated


    End Sub

End Class
End Namespace
