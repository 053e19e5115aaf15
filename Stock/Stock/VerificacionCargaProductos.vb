' A form that collects an optional "from" and "to" entry date, checks them, and turns them into a
' SQL filter on P.FECHAINGRESO before calling the report routine. On load, the events and fonts
' are set up first, then today's date is filled in, then the labels are set, and finally the
' window state and gradient colours are read from ElriVo.xml. On close, the window state and the
' colour names held in Color1 and Color2 are written back to that file. The key handlers on the
' two date boxes filter input, insert the slashes as you type, and move focus between the boxes
' and the show button.
Option Strict Off
Option Explicit On
Namespace stock
	Partial Public Class VerificacionCargaProductos
		Inherits System.Windows.Forms.Form
		
		'objeto de la clase que imprimem los informes
		Private SentInformes As New SentInformes.Informes
		
		''' <summary>
		''' Kept at form level for MonedaPredeterminada; AsignarEventos uses its own local instance.
		''' </summary>
		Private sentFuncion As New Funcion.Funcion
		''' <summary>
		''' Colour names saved to ElriVo.xml on close; they are assigned only in ColorChanged.
		''' </summary>
		Private Color1 As String
		Private Color2 As String
		''' <summary>
		''' SQL fragment built by ArmarCondicion; it is empty when both date boxes are blank.
		''' </summary>
		Private condiciones As String = ""
		Private condicionVenta As String = ""
		Dim tipoFecha As String
		Dim canDecimales As Integer
		Dim CodigoSucursal As Long
		
		''' <summary>
		''' Refresh repaints the gradient with the new colours, and the colour names are stored as
		''' text so the Closing handler can save them.
		''' </summary>
		Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
			Me.Refresh()
			Color1 = TopLeftColor.Color.Name.ToString
			Color2 = BottomRightColor.Color.Name.ToString
		End Sub
		
		''' <summary>
		''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client
		''' area instead of a flat background; any drawing exception is swallowed, and the brush is
		''' still released in Finally.
		''' </summary>
		Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
			Dim myBrush As System.Drawing.Brush
			Try
				myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
				e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
			Catch ex As Exception
				
			Finally
				If Not myBrush Is Nothing Then
					myBrush.Dispose()
				End If
			End Try
		End Sub
		
		''' <summary>
		''' Repainting on resize stretches the gradient over the new client rectangle; otherwise
		''' only the newly exposed area would be redrawn.
		''' </summary>
		Private Sub RangoDiarioCaja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
			Me.Refresh()
			
		End Sub
		
		''' <summary>
		''' Reads the ElriVo.xml file next to the executing assembly. If the file or its
		''' configuration/Usuario section is missing, this throws.
		''' </summary>
		Public Sub Configuraciones()
			Dim CurrentAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
			Dim CurrentFullName As String = CurrentAssembly.Location
			Dim CurrentBaseName As String = CurrentFullName
			CurrentBaseName = System.IO.Path.GetDirectoryName(CurrentFullName)
			Dim xConfig As System.IO.FileInfo = New System.IO.FileInfo(CurrentBaseName & "\ElriVo.xml")
			Dim xDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument
			Dim Nodo As System.Xml.XmlNode
			
			xDoc.Load(xConfig.FullName)
			' Walks the child nodes of configuration/Usuario; only "add" elements are read, and
			' each is compared against the three keys this form uses.
			For	Each Nodo In	xDoc.Item("configuration").Item("Usuario")
				If Nodo.Name = "add" Then
					If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursal" Then
						' Only the exact text "1" maximizes the window; any other value, including
						' "0", leaves it in the normal state.
						If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
							
							Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
						Else
							Me.WindowState = System.Windows.Forms.FormWindowState.Normal
						End If
					End If
					If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursalColor1" Then
						' Color.FromName turns the stored name, such as the Color.Name text saved
						' on close, back into a Color.
						TopLeftColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
					End If
					If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursalColor2" Then
						BottomRightColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
					End If
				End If
				
			Next 
			
		End Sub
		
		''' <summary>
		''' Order matters: Limpiar fills both boxes with today's date before Configuraciones, and
		''' Configuraciones can throw if ElriVo.xml is missing, which would stop the rest of the
		''' load.
		''' </summary>
		Private Sub RangoDiarioCaja_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
			AsignarEventos(Me)
			Limpiar()
			Texto()
			Configuraciones()
			cmdMostrar.Focus()
		End Sub
		
		''' <summary>
		''' Only existing "add" nodes with these keys are updated; a key that is missing from the
		''' file is not added, so nothing is saved for it.
		''' </summary>
		Private Sub RangoDiarioCaja_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
			Dim CurrentAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
			Dim CurrentFullName As String = CurrentAssembly.Location
			Dim CurrentBaseName As String = CurrentFullName
			CurrentBaseName = System.IO.Path.GetDirectoryName(CurrentFullName)
			Dim xConfig As System.IO.FileInfo = New System.IO.FileInfo(CurrentBaseName & "\ElriVo.xml")
			Dim xDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument
			Dim Nodo As System.Xml.XmlNode
			xDoc.Load(xConfig.FullName)
			For Each Nodo In xDoc.Item("configuration").Item("Usuario")
				If Nodo.Name = "add" Then
					If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursal" Then
						If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
							Nodo.Attributes.GetNamedItem("value").Value = "1"
						Else
							Nodo.Attributes.GetNamedItem("value").Value = "0"
						End If
					End If
					If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursalColor1" Then
						Nodo.Attributes.GetNamedItem("value").Value = Color1
					End If
					If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursalColor2" Then
						Nodo.Attributes.GetNamedItem("value").Value = Color2
					End If
				End If
				
			Next 
			' The whole document is saved back over the file it was read from.
			xDoc.Save(xConfig.FullName)
		End Sub
		
		''' <summary>
		''' Styles each direct child control by its runtime type name and hooks Esc to close the
		''' form; the loop does not recurse, so controls nested inside a GroupBox or panel are not
		''' reached.
		''' </summary>
		Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
			Dim sentFuncion As New Funcion.Funcion
			Dim Des1, Des2, Des3, Des4 As Single
			' Each font size is its TAMANO constant plus a quarter point.
			Des1 = TAMANO1 + 0.25
			Des2 = TAMANO2 + 0.25
			Des3 = TAMANO3 + 0.25
			Des4 = TAMANO4 + 0.25
			
			Dim elementos As System.Windows.Forms.Control
			For Each elementos In elControl.Controls
				AddHandler elementos.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
				' Matching is by exact type name, so a subclass with a different name gets no
				' styling even if it derives from TextBox.
				If elementos.GetType.Name = "TextBox" Or elementos.GetType.Name = "RadioButton" Or elementos.GetType.Name = "TxtConta" Or elementos.GetType.Name = "FlatComboBox" Or elementos.GetType.Name = "CheckedListBox" Or elementos.GetType.Name = "TxtMoneda" Then
					elementos.Font = New System.Drawing.Font("Microsoft Sans Serif", Des1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
					' Each RGB part comes from sentFuncion applied to the CONCOLOR value and is
					' narrowed with CByte, so each part must fall between 0 and 255.
					elementos.ForeColor = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR1)), CByte(sentFuncion.ColorGreen(CONCOLOR1)), CByte(sentFuncion.ColorBlue(CONCOLOR1)))
				End If
				If elementos.GetType.Name = "Label" Or elementos.GetType.Name = "GroupBox" Then
					elementos.Font = New System.Drawing.Font("Microsoft Sans Serif", Des2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
					elementos.ForeColor = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR2)), CByte(sentFuncion.ColorGreen(CONCOLOR2)), CByte(sentFuncion.ColorBlue(CONCOLOR2)))
				End If
				If elementos.GetType.Name = "CheckBox" Then
					elementos.Font = New System.Drawing.Font("Microsoft Sans Serif", Des1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
					elementos.ForeColor = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR4)), CByte(sentFuncion.ColorGreen(CONCOLOR4)), CByte(sentFuncion.ColorBlue(CONCOLOR4)))
				End If
				If elementos.GetType.Name = "Button" Then
					elementos.Font = New System.Drawing.Font("Microsoft Sans Serif", Des3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
					elementos.ForeColor = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR3)), CByte(sentFuncion.ColorGreen(CONCOLOR3)), CByte(sentFuncion.ColorBlue(CONCOLOR3)))
				End If
			Next 
		End Sub
		
		''' <summary>
		''' Attached to every control's KeyPress in AsignarEventos; ASCII 27 (Esc) closes the form
		''' from any of them.
		''' </summary>
		Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
			Dim codigoASCII As Short = Asc(e.KeyChar)
			
			If codigoASCII = 27 Then
				Me.Close()
			End If
		End Sub
		
		''' <summary>
		''' Sets the popup's title, text and auto-hide and auto-show flags on WinPopup2; each call
		''' replaces the previous message.
		''' </summary>
		Sub Mensaje(ByVal mensaje_desplegar As String)
			WinPopup2.WinPopupTitulo = "ElriVo"
			WinPopup2.WinPopupMensaje = mensaje_desplegar
			WinPopup2.WinPopupAutoHide = True
			WinPopup2.WinPopupGosthSpeed = 25
			WinPopup2.WinPopupAutoShow = True
			WinPopup2.WinPopupGosth = True
			
		End Sub
		
		Private Sub Texto()
			Label1.Text = "Desde Fecha Ingreso"
			Label3.Text = "Hasta Fecha Ingreso"
			ToolTip1.SetToolTip(cmdMostrar, "Muestra el Informe")
			ToolTip1.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
		End Sub
		
		Private Sub Limpiar()
			TextBox1.Text = funFecha
			TextBox3.Text = funFecha
		End Sub
		
		''' <summary>
		''' Looks up the default currency for EmpCodigo through sentFuncion.Predeterminado; any
		''' exception is swallowed.
		''' </summary>
		Private Sub MonedaPredeterminada()
			Try
				Dim DSmoneda As New DataSet
				
				DSmoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
				
				
				Call DecimalMoneda()
			Catch e As Exception
				
			Finally
				
			End Try
		End Sub
		
		Private Sub DecimalMoneda()
			
		End Sub
		
		''' <summary>
		''' Builds today's date as dd/MM/yyyy with zero padding, so the 7th of month 3 becomes
		''' "07/03/" followed by the four-digit year.
		''' </summary>
		Private Function funFecha() As String
			funFecha = Format(Now, "dd")
			funFecha = funFecha & "/" & Format(Now, "MM")
			funFecha = funFecha & "/" & Format(Now, "yyyy")
		End Function
		
		Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
			Dim KeyAscii As Short = Asc(e.KeyChar)
			' Allowed keys are digits, slash, backspace, Enter, space and "*"; for anything else
			' KeyAscii is set to 0 so the check at the end marks the key as handled and it is
			' dropped.
			If InStr("0123456789/" & vbBack & vbCr & " *", Chr(KeyAscii)) = 0 Then
				KeyAscii = 0
			Else
				' KeyPress runs before the character is inserted, so the slash goes in first: with
				' "12" in the box, typing "0" gives "12/0", and with "12/03", typing a digit gives
				' "12/03/" plus that digit.
				If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox1.Text.Length = 2 Or TextBox1.Text.Length = 5) Then
					TextBox1.AppendText("/")
				End If
				If KeyAscii = 13 Then 'Enter
					TextBox3.Focus()
				End If
				' "*" loads today's date, and Handled stops the asterisk itself from being typed
				' after it.
				If KeyAscii = 42 Then
					TextBox1.Text = funFecha
					Mensaje("Fecha de hoy cargada como fecha Desde")
					e.Handled = True
				End If
			End If
			If KeyAscii = 0 Then
				e.Handled = True
			End If
		End Sub
		
		Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
			Dim KeyAscii As Short = Asc(e.KeyChar)
			' Same filter and slash insertion as TextBox1, but Enter moves on to the show button,
			' so the keyboard path is from-date, to-date, show.
			If InStr("0123456789/" & vbBack & vbCr & " *", Chr(KeyAscii)) = 0 Then
				KeyAscii = 0
			Else
				If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox3.Text.Length = 2 Or TextBox3.Text.Length = 5) Then
					TextBox3.AppendText("/")
				End If
				If KeyAscii = 13 Then 'Enter
                    cmdMostrar.Focus()
				End If
				If KeyAscii = 42 Then
					TextBox3.Text = funFecha
					Mensaje("Fecha de hoy cargada como fecha Hasta")
					e.Handled = True
				End If
			End If
			If KeyAscii = 0 Then
				e.Handled = True
			End If
		End Sub
		
		Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
			Dim KeyAscii As Short = Asc(e.KeyChar)
			If KeyAscii = 13 Then 'Enter
				cmdMostrar.Focus()
			End If
			If KeyAscii = 0 Then
				e.Handled = True
			End If
		End Sub
		
		Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
			' Both arrow keys go to the other date box, so Up and Down just switch between the two
			' fields.
			Select Case e.KeyCode
				Case System.Windows.Forms.Keys.Up
					TextBox3.Focus()
				Case System.Windows.Forms.Keys.Down
					TextBox3.Focus()
			End Select
		End Sub
		
		Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
			Select Case e.KeyCode
				Case System.Windows.Forms.Keys.Up
					
					TextBox1.Focus()
				Case System.Windows.Forms.Keys.Down
					
					TextBox3.Focus()
			End Select
		End Sub
		
		Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
			Select Case e.KeyCode
				Case System.Windows.Forms.Keys.Up
					TextBox1.Focus()
				Case System.Windows.Forms.Keys.Down
					TextBox1.Focus()
			End Select
		End Sub
		
		Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
			Select Case e.KeyCode
				Case System.Windows.Forms.Keys.Up
					
					TextBox3.Focus()
				Case System.Windows.Forms.Keys.Down
					
					TextBox3.Focus()
			End Select
		End Sub
		
		Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
			' Blank is accepted because ArmarCondicion treats an empty box as an open end of the
			' range; non-blank text that IsDate rejects is cleared and gets focus back.
			If TextBox1.Text.Trim <> "" Then
				If Not IsDate(TextBox1.Text) Then
					Mensaje("La fecha está mal escrita")
					TextBox1.Text = ""
					TextBox1.Focus()
				End If
			End If
		End Sub
		
		Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
			If TextBox3.Text.Trim <> "" Then
				If Not IsDate(TextBox3.Text) Then
					Mensaje("La fecha está mal escrita")
					TextBox3.Text = ""
					TextBox3.Focus()
				End If
			End If
		End Sub
		
		Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
			Limpiar()
		End Sub
		
		Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
			
			' Validaciones runs first because it may rewrite TextBox1 in normalized date form, and
			' ArmarCondicion then builds the SQL from that rewritten text.
			If Validaciones() Then
				Call ArmarCondicion()
				Call infRangoDiarioCaja()
			End If
		End Sub
		
		'********************************************************************************
		'   RUTINA DE VALIDACIONES
		'********************************************************************************
		Private Function Validaciones() As Boolean
			
			If TextBox1.Text.Trim.Length <> 0 Then
				If TextBox1.Text.Trim.Length <> 0 Then
					Try
						' CDate parses the text under the current culture and CStr writes it back
						' in that culture's short form, so text that parses as a date is replaced
						' by a normalized version of itself.
						TextBox1.Text = CStr(CDate(TextBox1.Text))
					Catch ex As Exception
						Mensaje("La Fecha Desde esta mal escrita")
						TextBox1.Text = ""
						TextBox1.Focus()
						Return False
					Finally
						
					End Try
				End If
			End If
			' Only TextBox1 is converted here; TextBox3 is checked just by its Validated handler.
			If IsDate(TextBox1.Text.Trim) Then
				'Valor Hasa
			End If
			If TextBox3.Text.Trim.Length <> 0 Then
				
			End If
			Return True
		End Function
		''' <summary>
		''' Exactly one of the four cases applies: both dates give a closed range with &gt;= and
		''' &lt;=, only one gives an open-ended bound, and neither leaves condiciones empty. The
		''' fragment always begins with "AND", and the box text goes into the SQL as typed.
		''' condicionVenta is reset here but not assigned.
		''' </summary>
		Public Sub ArmarCondicion()
			condiciones = ""
			condicionVenta = ""
			
			If TextBox1.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
				' With both boxes filled, the result is "AND P.FECHAINGRESO >= CAST('from' AS
				' DATETIME)  AND P.FECHAINGRESO <= CAST('to' AS DATETIME)", so both ends are
				' inclusive.
				condiciones = condiciones & "AND P.FECHAINGRESO >= CAST('" & TextBox1.Text.Trim & "' AS DATETIME)  AND P.FECHAINGRESO <= CAST('" & TextBox3.Text.Trim & "' AS DATETIME)"
			End If
			If TextBox1.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length <> 0 Then
				condiciones = condiciones & "AND P.FECHAINGRESO <= CAST('" & TextBox3.Text.Trim & "' AS DATETIME)"
			End If
			If TextBox1.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length = 0 Then
				condiciones = condiciones & "AND P.FECHAINGRESO >= CAST('" & TextBox1.Text.Trim & "' AS DATETIME)"
			End If
			If TextBox1.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length = 0 Then
				condiciones = ""
			End If
		End Sub
		
		Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
			
		End Sub
		
		Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
			
		End Sub
	End Class
End Namespace
