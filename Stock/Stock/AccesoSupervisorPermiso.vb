' Runs a modal supervisor-authorization dialog: the user types a password, the dialog fills in the
' matching user name, resolves that name to a user code, and on Aceptar grants access only for
' account level 1 or 2. The password box's Validated handler fills TextBox1 and then calls
' TextBox1_Validated, which stores the code in TextBox1.Tag; btnAceptar_Click reads that Tag. The
' outcome is left in NivelDevuelto and, once the form has closed, in Me.Tag as a Boolean. The
' gradient background colours are loaded from ElriVo.xml on Load and written back on Closing.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Xml
Namespace Stock
Partial Public Class AccesoSupervisorPermiso
    Inherits System.Windows.Forms.Form
    Dim veces As Integer = 1
    ''' <summary>
    ''' Result of the authorization; it becomes True only on the granted path in btnAceptar_Click
    ''' and is copied into Me.Tag when the form closes.
    ''' </summary>
    Dim Acceso As Boolean
    Dim Password As String
    Dim SentAuditoria As New SentAuditoria.Auditoria
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Account level of the authorizing user, read by the caller; it is forced to 0 when the level
    ''' is not 1 or 2.
    ''' </summary>
    Public NivelDevuelto As Int32

    Dim cmd As New SqlClient.SqlCommand

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

#Region "Color del formulario"

    ''' <summary>
    ''' Repaints so the gradient uses the new colours, and keeps their names for _Closing to write
    ''' back to the XML file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area;
    ''' the brush is disposed in Finally even when painting fails.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim backBrush As Brush = Nothing
        Try
            backBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
               Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
               System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
        Catch
            ' Error could occur if control is resized to 0,0, so ignore.
        Finally
            If backBrush IsNot Nothing Then backBrush.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Reads add entries under configuration/Usuario in ElriVo.xml beside the executing assembly;
    ''' keys are the form Name plus "Color1" or "Color2", so a form named AccesoSupervisorPermiso
    ''' reads key AccesoSupervisorPermisoColor1.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assemblyFolder As Assembly = Assembly.GetExecutingAssembly
        Dim assemblyPath As String = assemblyFolder.Location
        Dim strPath As String = assemblyPath
        strPath = System.IO.Path.GetDirectoryName(assemblyPath)
        Dim configFile As System.IO.FileInfo = New FileInfo(strPath & "\" & "ElriVo.xml")
        Dim docs As System.Xml.XmlDocument = New XmlDocument
        docs.Load(configFile.FullName)
        Dim node As XmlNode
        For Each node In docs("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next node
    End Sub

#End Region

    ''' <summary>
    ''' Writes color1 and color2 into the same keys Configuraciones reads, then saves the whole
    ''' document back over the file.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim assemblyFolder As Assembly = Assembly.GetExecutingAssembly
        Dim assemblyPath As String = assemblyFolder.Location
        Dim strPath As String = assemblyPath
        strPath = System.IO.Path.GetDirectoryName(assemblyPath)
        Dim configFile As System.IO.FileInfo = New FileInfo(strPath & "\" & "ElriVo.xml")
        Dim docs As System.Xml.XmlDocument = New XmlDocument
        docs.Load(configFile.FullName)
        Dim node As XmlNode
        For Each node In docs("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next node
        docs.Save(configFile.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Escape character.
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Callers read the result from Tag after the dialog closes, because Acceso is private.
    ''' </summary>
    Private Sub AccesoAdministrador_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Me.Tag = Me.Acceso
    End Sub

    Private Sub AccesoAdministrador_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles MyBase.BackColorChanged
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Refreshes so OnPaintBackground recomputes the gradient for the new client rectangle.
    ''' </summary>
    Private Sub AccesoAdministrador_Resize(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label5.Text = ""
        ' The name box is read-only, so its text only changes through the password lookup in
        ' TextBox2_Validated.
        TextBox1.ReadOnly = True
        TextBox2.Focus()
    End Sub

    Private Sub AccesoAdministrador_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Configuraciones()
        Call AsignarEventos(Me)
        Refresh()
        limpiar()


    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Acceso = False
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Compares the typed password with what Descripcion_Tabla returns for PASSUSUARIO, keyed
        ' by the user code that TextBox1_Validated stored in TextBox1.Tag.
        If TextBox2.Text = funcion.Descripcion_Tabla("PASSUSUARIO", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo) Then
            NivelDevuelto = funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo)
            If NivelDevuelto = 1 Or NivelDevuelto = 2 Then
                Acceso = True
                ' Both the granted and the refused paths write an audit entry; only this granted
                ' entry appends the authorizing user's name after "AUTORIZADO POR".
                Call Me.SentAuditoria.CancelarMovimiento("Ventas", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo), _
               "", "", "", "", "", "", "", Texto & " USUARIO = " & funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo) & " - AUTORIZADO POR = " & funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo) & "", "", "", 0, 0, 0, 1, CLng(TextBox1.Tag), EmpCodigo)
                Me.Close()
            Else
                ' Reset so a caller cannot mistake a lower level for permission.
                NivelDevuelto = 0
                Call Me.SentAuditoria.CancelarMovimiento("Ventas", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo), _
               "", "", "", "", "", "", "", Texto & " USUARIO = " & funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo) & "", "", "", 0, 0, 0, 1, CLng(TextBox1.Tag), EmpCodigo)
                MsgBox("El usuario no tiene permiso!!!")
            End If
        Else
            ' A wrong password leaves NivelDevuelto and Acceso unchanged and returns focus for
            ' another attempt.
            MsgBox("Password incorrecto!      ", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Exclamation)
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena is turned into 0 and swallowed; so if Enter (13)
        ' is absent from StringCadena, pressing Enter neither moves focus nor reaches the box.
        If InStr(CStr(StringCadena), Chr(keyascii)) = 0 Then keyascii = 0
        If keyascii = 13 Then
            TextBox2.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(CStr(StringCadena), Chr(keyascii)) = 0 Then keyascii = 0
        If keyascii = 13 Then
            btnAceptar.Focus()
        End If
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down both jump to the other box, since the dialog has only two fields.
        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
        End If
    End Sub


    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox1.Focus()

        End If


    End Sub


    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            ' The returned code is kept in Tag; 0 is treated as "no such user".
            TextBox1.Tag = funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", TextBox1.Text.ToUpper, CStr(EmpCodigo))

            If TextBox1.Tag = 0 Then
                Dim NomForm As String = "Usuario no existe..."

                ' Focus goes back to the password box, because the name cannot be typed here.
                Call Mensaje(NomForm, Nothing)
                TextBox2.Focus()
                Exit Sub
            End If

            Label5.Text = ""
        End If
    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        Call SeleccionaTexto(TextBox1)

    End Sub

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        Call SeleccionaTexto(TextBox2)

    End Sub

    ''' <summary>
    ''' Selects the whole text so the next keystroke replaces it.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub


    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub


    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        Dim Usupas As String = TextBox2.Text
        ' Looks up the user name by the trimmed password; "0" is treated as no match.
        Dim CodUsSol As String = funcion.Descripcion_Tabla("RTRIM(LTRIM(DESUSUARIO))", "USUARIO", "RTRIM(LTRIM(PASSUSUARIO))", Usupas.Trim, EmpCodigo)

        If CodUsSol = "0" Then
            TextBox1.Text = "Contraseña inválida"
        Else
            TextBox1.Text = CodUsSol
        End If
        ' Re-runs the name validation directly, with Nothing arguments, so that TextBox1.Tag
        ' follows the name just filled in; programmatic text changes do not raise Validated.
        TextBox1_Validated(Nothing, Nothing)
    End Sub

    Private Sub AccesoSupervisorPermiso_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles MyBase.Activated
        ' The password box is the entry point, so it takes focus whenever the dialog is activated.
        TextBox2.Focus()
    End Sub

End Class
End Namespace
