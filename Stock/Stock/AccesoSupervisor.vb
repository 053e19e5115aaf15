' Authorizes a sales cancellation by asking a supervisor for a password and closes with the
' verdict in Tag (Acceso) and NivelDevuelto. Typing the password and leaving TextBox2 looks up the
' matching user name and puts it in the read-only TextBox1. TextBox1_Validated then resolves that
' name to a user code kept in TextBox1.Tag. btnAceptar_Click uses that code to check the password,
' the account level and the "CANCELAR VENTAS" menu right, and writes an audit record for each
' outcome except a wrong password. The gradient colours are read from ElriVo.xml on load and
' written back on closing.
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Funcion.FuncionesSQL
Imports Funcion.Funciones
Imports Fecha.Fecha
Imports TxtMoneda.TxtMoneda
Imports TxtConta.TxtConta
Imports VisualBasic = Microsoft.VisualBasic

Namespace Stock
Partial Public Class AccesoSupervisor

	''' <summary>
	''' Attempt counter starting at 1; btnAceptar_Click closes the form when a failed attempt sees
	''' it at 3, so the third failure ends the dialog.
	''' </summary>
	Private veces As Integer = 1
	''' <summary>
	''' Outcome copied into Me.Tag when the form closes.
	''' </summary>
	Private Acceso As Boolean
	Private Password As String
	Private SentAuditoria As New SentAuditoria.Auditoria
	''' <summary>
	''' Colour names recorded only when a colour picker raises ColorChanged; _Closing saves these to
	''' the XML file.
	''' </summary>
	Private color1 As String
	Private color2 As String
	''' <summary>
	''' Account level of the authorizing user, left at 0 by every refusal path so callers can read
	''' it after the form closes.
	''' </summary>
	Public NivelDevuelto As Integer
	Private cmd As New SqlClient.SqlCommand

	Private Sub ColorChanged(sender As Object, e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
		Me.Refresh()
		color1 = TopLeftColor.Color.Name.ToString()
		color2 = BottomRightColor.Color.Name.ToString()
	End Sub

	Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
		Dim MyBrush As System.Drawing.Brush = Nothing
		Try
			' Fills the whole client area with a diagonal gradient from TopLeftColor to
			' BottomRightColor; any painting error is swallowed, and the brush is disposed in
			' Finally either way.
			MyBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
			e.Graphics.FillRectangle(MyBrush, Me.ClientRectangle)
		Catch
		Finally
			If Not MyBrush Is Nothing Then MyBrush.Dispose()
		End Try
	End Sub

	Private Sub Configuraciones()
		Dim ThisApplicationAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
		Dim myFile As String = ThisApplicationAssembly.Location
		Dim RutaFile As String
		RutaFile = myFile
		RutaFile = Path.GetDirectoryName(myFile)
		' The settings file is looked for next to the executing assembly, not in the working
		' directory.
		Dim fName As New FileInfo(RutaFile & "\ElriVo.xml")
		Dim doc As New XmlDocument()
		doc.Load(fName.FullName)
		Dim node As XmlNode
		For Each node In doc("configuration")("Usuario")
			If node.Name = "add" Then
				' Keys are the form's Name plus a suffix, so a form named X reads "XColor1" and
				' "XColor2" from the Usuario section.
				If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
					TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString())
				End If
				If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
					BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString())
				End If
			End If
		Next
	End Sub

	Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		Dim ThisApplicationAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
		Dim myFile As String = ThisApplicationAssembly.Location
		Dim RutaFile As String
		RutaFile = myFile
		RutaFile = Path.GetDirectoryName(myFile)
		Dim fName As New FileInfo(RutaFile & "\ElriVo.xml")
		Dim doc As New XmlDocument()
		doc.Load(fName.FullName)
		Dim node As XmlNode
		' Only existing "add" nodes with matching keys are updated; no new node is created when a
		' key is missing.
		For Each node In doc("configuration")("Usuario")
			If node.Name = "add" Then
				If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
					node.Attributes.GetNamedItem("value").Value = color1
				End If
				If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
					node.Attributes.GetNamedItem("value").Value = color2
				End If
			End If
		Next
		doc.Save(fName.FullName)
	End Sub

	Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		' Closes on Escape (ASCII 27); this method has no Handles clause.
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If KeyAscii = 27 Then
			Me.Close()
		End If
	End Sub

	Private Sub AccesoAdministrador_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
		' Callers read the authorization result from Tag once the form is closed.
		Me.Tag = Me.Acceso
	End Sub

	''' <summary>
	''' Refresh redraws the gradient, which depends on the client size.
	''' </summary>
	Private Sub AccesoAdministrador_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
		Me.Refresh()
	End Sub

	Private Sub AccesoAdministrador_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		Me.Refresh()
	End Sub

	Public Sub limpiar()
		TextBox1.Text = ""
		TextBox2.Text = ""

		Label1.Text = ""
		Label5.Text = ""

		' The user name is never typed; it is filled in by TextBox2_Validated.
		TextBox1.ReadOnly = True

		TextBox2.Focus()
	End Sub

	Private Sub AccesoAdministrador_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Configuraciones()

		AsignarEventos(Me)

		Me.Refresh()

		Call limpiar()

	End Sub

	Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
		Me.Acceso = False
		NivelDevuelto = 0
		Me.Close()
	End Sub

	Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
		' The typed password is compared, untrimmed, with the stored password of the user whose
		' code is in TextBox1.Tag.
		If TextBox2.Text = Principal.funcion.Descripcion_Tabla("PASSUSUARIO", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo) Then
			NivelDevuelto = Principal.funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo)
			' Only levels 0 and 1 pass; any higher level goes to the "no Administrador" branch.
			If NivelDevuelto < 2 Then
				ModuloCodigo = "CANCELAR VENTAS"
				Dim codigoUsuario As Integer = CInt(TextBox1.Tag)
				' A return of 0 means the user lacks the "CANCELAR VENTAS" option, so access is
				' refused even for a low level.
				If Principal.funcion.Entrar_OpciondeMenu(codigoUsuario, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
					Me.Acceso = False
					NivelDevuelto = 0

					' The audit text names the current session user (UsuCodigo), while the record
					' is keyed by the supervisor code in TextBox1.Tag.
					SentAuditoria.CancelarMovimiento("Ventas", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo), "", "", "", "", "", "", "", Texto & " USUARIO = " & funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo) & "", "", "", 0, 0, 0, 1, CLng(TextBox1.Tag), EmpCodigo)
					MsgBox("El usuario no tiene permiso para realizar este proceso!")
					If veces = 3 Then
						NivelDevuelto = 0
						Me.Acceso = False
						Me.Close()
						veces = 0
					End If

				Else
					Me.Acceso = True

					' The successful record adds "AUTORIZADO POR" with the supervisor's name.
					SentAuditoria.CancelarMovimiento("Ventas", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo), "", "", "", "", "", "", "", Texto & " USUARIO = " & funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo) & " - AUTORIZADO POR = " & funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo) & "", "", "", 0, 0, 0, 1, CLng(TextBox1.Tag), EmpCodigo)
					Me.Close()
				End If
			Else
				Me.Acceso = False
				NivelDevuelto = 0

				SentAuditoria.CancelarMovimiento("Ventas", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo), "", "", "", "", "", "", "", Texto & " USUARIO = " & funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo) & "", "", "", 0, 0, 0, 1, CLng(TextBox1.Tag), EmpCodigo)

				MsgBox("El usuario no cuenta con permiso Administrador!!")
				If veces = 3 Then
					NivelDevuelto = 0
					Me.Acceso = False
					Me.Close()
					veces = 0
				End If
			End If
		Else
			MsgBox("Password incorrecto!      ", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground)
			TextBox2.Focus()
			' Example: veces goes 1, 2, 3 over two failures; the third failure closes the form and
			' resets veces to 0, and the increment below makes it 1.
			If veces = 3 Then
				NivelDevuelto = 0
				Me.Acceso = False
				Me.Close()
				veces = 0
			End If
		End If
		veces = veces + 1
	End Sub

	Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

		Dim KeyAscii As Short = Asc(e.KeyChar)

		' Characters absent from StringCadena are swallowed; Enter only moves focus if chr 13 is
		' in StringCadena.
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		End If

		If KeyAscii = 13 Then
			TextBox2.Focus()
		End If

		If KeyAscii = 0 Then
			e.Handled = True
		End If


	End Sub

	Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)

		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		End If

		If KeyAscii = 13 Then
			btnAceptar.Focus()
		End If

		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
		' Up and Down both jump to the other box, because there are only two fields.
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
		If Trim(TextBox1.Text) <> "" Then
			' Validar_Tabla returns 0 when no user with that upper-cased name exists for the
			' company.
			TextBox1.Tag = funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", TextBox1.Text.ToUpper(), EmpCodigo)
			If TextBox1.Tag = 0 Then
				Call Mensaje("Usuario no existe...")


				TextBox2.Focus()
				Exit Sub
			Else
				Label1.Text = ""
				Label5.Text = ""
			End If
		End If
	End Sub

	Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
		Call SeleccionaTexto(TextBox1)
	End Sub

	Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
		Call SeleccionaTexto(TextBox2)
	End Sub

	Private Sub SeleccionaTexto(ByRef cajaTexto As TextBox)
		cajaTexto.SelectionStart = 0
		' Selects the whole text so that typing replaces it.
		cajaTexto.SelectionLength = Len(cajaTexto.Text)

		cajaTexto.Focus()
	End Sub

	Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
	End Sub

	Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
		Dim value As String = TextBox2.Text
		' Finds the user whose trimmed stored password equals the trimmed input; "0" means no
		' match.
		Dim identificador As String = funcion.Descripcion_Tabla("RTRIM(LTRIM(DESUSUARIO))", "USUARIO", "RTRIM(LTRIM(PASSUSUARIO))", value.Trim(), EmpCodigo)
		If identificador = "0" Then
			' This text is then looked up as a user name by the call below.
			TextBox1.Text = "Contraseña inválida"
		Else

			TextBox1.Text = identificador
		End If
		' Called directly so that TextBox1.Tag is recalculated from the name just written, because
		' the read-only TextBox1 is not edited by the user.
		TextBox1_Validated(Nothing, Nothing)
	End Sub

	Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

	End Sub
End Class
End Namespace
