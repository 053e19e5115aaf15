Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Xml

Namespace Stock
Partial Public Class AccesoCajeroFP
  Inherits System.Windows.Forms.Form
  Private veces As Integer = 1
  Private Acceso As Boolean
  Private Password As String
  Private Auditoria As New SentAuditoria.Auditoria
  Public bandera As Long = 0
  Private color1, color2 As String

#Region " Código generado por el Diseñador de Windows Forms "

#End Region
  Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
    Me.Refresh()
    color1 = TopLeftColor.Color.Name.ToString
    color2 = BottomRightColor.Color.Name.ToString
  End Sub
  Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
    Dim brush As Brush = Nothing
    Try
      brush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
      e.Graphics.FillRectangle(brush, Me.ClientRectangle)
    Catch
    Finally
      If brush IsNot Nothing Then brush.Dispose()
    End Try
  End Sub
  Private Sub Configuraciones()
    Dim Ensamblado As System.Reflection.Assembly
    Dim RutaUbicacionEnsamblado As String
    Dim Ruta2 As String
    Ensamblado = Reflection.Assembly.GetExecutingAssembly
    RutaUbicacionEnsamblado = Ensamblado.Location
    Ruta2 = RutaUbicacionEnsamblado
    Ruta2 = System.IO.Path.GetDirectoryName(RutaUbicacionEnsamblado)
    Dim infoReader As System.IO.FileInfo
    infoReader = _
        New System.IO.FileInfo(Ruta2 + "\ElriVo.xml")

    Dim objDOM As XmlDocument = New XmlDocument()
    objDOM.Load(infoReader.FullName)
    'Color Fondo
    Dim nodo As XmlNode
    For Each nodo In objDOM("configuration")("Usuario")
      If nodo.Name = "add" Then
        If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
          TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
        End If
        If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
          BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
        End If
      End If
    Next
  End Sub
  Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    Dim Ensamblado As System.Reflection.Assembly
    Dim RutaUbicacionEnsamblado As String
    Dim Ruta2 As String
    Ensamblado = Reflection.Assembly.GetExecutingAssembly
    RutaUbicacionEnsamblado = Ensamblado.Location
    Ruta2 = RutaUbicacionEnsamblado
    Ruta2 = System.IO.Path.GetDirectoryName(RutaUbicacionEnsamblado)
    Dim infoReader As System.IO.FileInfo
    infoReader = _
        New System.IO.FileInfo(Ruta2 + "\ElriVo.xml")

    Dim objDOM As XmlDocument = New XmlDocument()
    objDOM.Load(infoReader.FullName)
    'Color Fondo
    Dim nodo As XmlNode
    For Each nodo In objDOM("configuration")("Usuario")
      If nodo.Name = "add" Then
        If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
          nodo.Attributes.GetNamedItem("value").Value = color1
        End If
        If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
          nodo.Attributes.GetNamedItem("value").Value = color2
        End If
      End If
    Next
    objDOM.Save(infoReader.FullName)
  End Sub
  Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Dim Key As Short
    Key = Asc(e.KeyChar)
    If Key = System.Windows.Forms.Keys.Escape Then Me.Close()
  End Sub


  Private Sub AccesoCajero_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    Me.Tag = Acceso
  End Sub

  Private Sub AccesoCajero_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
    Me.Refresh()
  End Sub

  Private Sub AccesoCajero_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    Me.Refresh()
  End Sub
  Public Sub limpiar()
    TextBox1.Text = ""
    TextBox2.Text = ""
    Label1.Text = ""
    Label5.Text = ""
    NumCaja = 0
    NumeroCaja = 0
    TextBox2.Focus()
  End Sub
  Public Function getAcceso() As Boolean
    Return Acceso
  End Function

  Private Sub AccesoCajero_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    limpiar()
    Configuraciones()
    AsignarEventos(Me)
    Refresh()
  End Sub
  Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
    Acceso = False
    bandera = 1
    Me.Close()
  End Sub
  Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    If funcion.Validar_Tabla("ESTADOCONTROLADOR", "CONTROLADOR", "USUARIO", TextBox1.Tag, EmpCodigo, True) <> 1 Then
      Dim PassAcceso As String
      PassAcceso = funcion.Descripcion_Tabla("PASSUSUARIO", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo, True)
      If TextBox2.Text = PassAcceso Then
        UsuCodigo = TextBox1.Tag
        UsuDescripcion = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo, True)
        UsuNivel = funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo, True)
        UsuPassword = TextBox2.Text
        Acceso = True
        Me.Close()
        Exit Sub
      Else
        MsgBox("Password incorrecto!      ", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Exclamation)
      End If
    Else
      MsgBox("Controlador Inactivo!     ", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Exclamation)
    End If
    If TextBox1.Tag <> 0 Then
      TextBox2.SelectionStart = 0
      TextBox2.SelectionLength = Len(TextBox2.Text)
      TextBox2.Focus()
    Else
      TextBox1.SelectionStart = 0
      TextBox1.SelectionLength = Len(TextBox1.Text)
      TextBox1.Focus()
    End If
    If veces = 3 Then
      Acceso = False
      Me.Close()
    End If
    veces += 1
  End Sub
  Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
    Dim Key As Short
    Key = Asc(e.KeyChar)
    If InStr(StringCadena, Chr(Key)) = False Then Key = 0
    If Key = System.Windows.Forms.Keys.Enter Then TextBox2.Focus()
    If Key = 0 Then e.Handled = True
  End Sub
  Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
    Dim Key As Short
    Key = Asc(e.KeyChar)
    If InStr(StringCadena, Chr(Key)) = False Then Key = 0
    If Key = System.Windows.Forms.Keys.Enter Then
      btnAceptar.Focus()
    End If
    If Key = 0 Then e.Handled = True
  End Sub
  Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
    If e.KeyCode = System.Windows.Forms.Keys.Up Then
      TextBox2.Focus()
    ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
      TextBox2.Focus()
    End If
  End Sub
  Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
    If e.KeyCode = System.Windows.Forms.Keys.Up Then
      TextBox1.Focus()
    ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
      TextBox1.Focus()
    End If
  End Sub
  Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
    If TextBox1.Text.Trim <> "" Then
      If funcion.Validar_Tabla_cod_string("NUMCONTROLADOR", "CONTROLADOR", "NUMCONTROLADOR", TextBox1.Text.Trim, EmpCodigo) = True Then
        TextBox1.Tag = funcion.Validar_Tabla("USUARIO", "CONTROLADOR", "NUMCONTROLADOR", TextBox1.Text.Trim, EmpCodigo, True)
        Label1.Text = funcion.Descripcion_Tabla("DESCONTROLADOR", "CONTROLADOR", "NUMCONTROLADOR", TextBox1.Text.Trim, EmpCodigo, True)
        CodControlador = funcion.Validar_Tabla("CODCONTROLADOR", "CONTROLADOR", "NUMCONTROLADOR", TextBox1.Text.Trim, EmpCodigo, True)
        NumControlador = TextBox1.Text.Trim
        DesControlador = Label1.Text.Trim
        Label5.Text = "Controlador  " + DesControlador
      Else
        TextBox1.Tag = 0
        Label1.Text = Label2.Text + " no Existe"
        Label5.Text = ""
      End If
    Else
      TextBox1.Tag = 0
      Label1.Text = ""
      Label5.Text = ""
    End If
  End Sub
  Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
    SeleccionaTexto(TextBox1)
  End Sub
  Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
    SeleccionaTexto(TextBox2)
  End Sub
  Private Sub SeleccionaTexto(ByRef textbox As TextBox)
    textbox.SelectionStart = 0
    textbox.SelectionLength = Len(textbox.Text)
    textbox.Focus()
  End Sub

  Private Sub AccesoCajero_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    If e.Control And e.KeyCode = Keys.E Then
      Me.Tag = True
    End If
  End Sub

  Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

  End Sub
End Class
End Namespace
