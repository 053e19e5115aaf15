' Collects from/to ranges of branch, client, seller, voucher type, sale number, zone, currency,
' date and recording time for a report, and paints its own background as a diagonal gradient
' between two colour pickers. Load runs AsignarEventos, Limpiar, Texto and Configuraciones in that
' order, so the saved window state and colours from ElriVo.xml are applied after the fields are
' reset, and _Closing writes them back to the same file. Each code box filters typed keys against
' StringCadena, moves on with Enter, and with an asterisk opens Buscar_Tabla, then copies the
' shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas into its Tag, Text
' and description label.
Imports System.ComponentModel

Namespace Stock
Partial Class ControlEnvioRemisión
	Inherits MetroFramework.Forms.MetroForm

	''' <summary>
	''' Color1 and Color2 keep the colour names that _Closing writes back. Configuraciones reads
	''' them back with AColor, which also reads the hex ARGB value a custom colour is saved as.
	''' </summary>
	Private Sub ColorChanged(sender As Object, e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
		' Repaints at once so the gradient follows the new colour; the names kept below reach the
		' disk only when the form closes.
		Me.Refresh()
		' Both names are taken again on either change, so after any ColorChanged Color1 and Color2
		' match both pickers.
		Color1 = TopLeftColor.Color.Name.ToString
		Color2 = BottomRightColor.Color.Name.ToString
	End Sub
	''' <summary>
	''' Paints the whole client area itself without calling the base background paint, so the
	''' default back colour never shows.
	''' </summary>
	Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
		Dim LGB As Brush = Nothing
		Try
			' ForwardDiagonal runs from TopLeftColor at the upper-left corner to BottomRightColor
			' at the lower-right. A zero-width or zero-height client area, as when the form is
			' minimized, makes this constructor throw, and the empty Catch lets painting go on
			' without a background.
			LGB = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
			e.Graphics.FillRectangle(LGB, Me.ClientRectangle)
		Catch
		Finally
			' LGB stays Nothing if the constructor threw, hence the check; each paint releases the
			' GDI+ brush it created.
			If LGB IsNot Nothing Then LGB.Dispose()
		End Try
	End Sub

	''' <summary>
	''' The gradient spans the whole client rectangle, so every resize must redraw all of it, not
	''' just the newly exposed strip, or old and new gradients would mix.
	''' </summary>
	Private Sub _Resize(sender As Object, e As EventArgs) Handles Me.Resize
		Me.Refresh()
	End Sub
	''' <summary>
	''' Reads ElriVo.xml from the executing assembly's folder. Entries are &lt;add&gt; elements
	''' under configuration/Usuario, keyed by the form name (window state) and by the form name plus
	''' "Color1" or "Color2". A missing file, missing node, or an add element without key and value
	''' attributes throws.
	''' </summary>
	Private Sub Configuraciones()
		Dim Ensamblado As System.Reflection.Assembly
		Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
		Dim Ruta_config As String
		Ruta_config = Ensamblado.Location
		Dim RutaUsuario As String = Ruta_config
		RutaUsuario = System.IO.Path.GetDirectoryName(Ruta_config)
		' GetDirectoryName returns the folder without a trailing separator, hence the leading
		' backslash in the file name.
		Dim nArch As New System.IO.FileInfo(RutaUsuario + "\ElriVo.xml")
		Dim nArchX As New Xml.XmlDocument
		nArchX.Load(nArch.FullName)
		' Every child of Usuario is visited; when several add elements share a key, the last one
		' in the file wins because each match overwrites the previous value.
		For Each nodoColor As Xml.XmlNode In nArchX("configuration")("Usuario")
			' Comments and elements with other names under Usuario are skipped before any
			' attribute is read.
			If nodoColor.Name = "add" Then
				'Captura los datos de las variables
				If nodoColor.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
					' Only the exact string "1" maximizes; "0", any other text or an empty value
					' gives a normal window. Keys compare case-sensitively with the form's Name.
					If nodoColor.Attributes.GetNamedItem("value").Value = "1" Then
						Me.WindowState = FormWindowState.Maximized
					Else
						Me.WindowState = FormWindowState.Normal
					End If
				End If
				' A key made of the form name plus Color1 never equals the bare name, so each add
				' element matches at most one of the three checks.
				If nodoColor.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
					'Color1:
					TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodoColor.Attributes.GetNamedItem("value").Value.ToString)
				End If
				If nodoColor.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
					'Color2:
					BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodoColor.Attributes.GetNamedItem("value").Value.ToString)
				End If
			End If
		Next
	End Sub
	''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
	Public Overrides Function ValidateChildren() As Boolean
		Return Validate()
	End Function
	''' <summary>
	''' Reloads ElriVo.xml from disk instead of reusing what was read at load, updates only add
	''' elements whose key already exists, and saves; a key missing from the file is not created, so
	''' that setting is not kept.
	''' </summary>
	Private Sub _Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
		Dim Ensamblado As System.Reflection.Assembly
		Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
		Dim Ruta_config As String
		Ruta_config = Ensamblado.Location
		Dim RutaUsuario As String = Ruta_config
		RutaUsuario = System.IO.Path.GetDirectoryName(Ruta_config)
		Dim nArch As New System.IO.FileInfo(RutaUsuario + "\ElriVo.xml")
		Dim nArchX As New Xml.XmlDocument
		nArchX.Load(nArch.FullName)
		For Each nodoColor As Xml.XmlNode In nArchX("configuration")("Usuario")
			If nodoColor.Name = "add" Then
				If nodoColor.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
					' "1" for maximized, "0" for normal or minimized, the encoding Configuraciones
					' reads back; a form closed while minimized reopens normal.
					If Me.WindowState = FormWindowState.Maximized Then
						nodoColor.Attributes.GetNamedItem("value").Value = "1"
					Else
						nodoColor.Attributes.GetNamedItem("value").Value = "0"
					End If
				End If
				' Color1 and Color2 are written as they stand; ColorChanged is the only code here
				' that assigns them.
				If nodoColor.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
					'Color1:
					nodoColor.Attributes.GetNamedItem("value").Value = Color1
				End If
				If nodoColor.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
					'Color2:
					nodoColor.Attributes.GetNamedItem("value").Value = Color2
				End If
			End If
		Next
		' Save rewrites the whole document, keeping every element and attribute the loop did not
		' touch.
		nArchX.Save(nArch.FullName)
	End Sub
	''' <summary>
	''' Attached to the form's KeyPress by Texto rather than by Handles, so it acts only once Texto
	''' has run.
	''' </summary>
	Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		Dim Tecla As Int16
		Tecla = Asc(e.KeyChar)
		' 27 is the Escape character; closing goes through _Closing, so settings are saved on
		' Escape as on any other close.
		If Tecla = 27 Then
			Me.Close()
		End If
	End Sub
	''' <summary>
	''' Resets every criterion to its start state; _Load calls it too, so it defines what a fresh
	''' screen shows.
	''' </summary>
	Public Sub Limpiar()
		' The literal string "NULL" selects the free case: both branch boxes are cleared, left
		' editable, and focus goes to the first.
		If SucCodigoPertenece = "NULL" Then
			txtNumSucursalDesde.Text = ""
			txtNumSucursalHasta.Text = ""
			txtNumSucursalDesde.Focus()
			lblDescripSucursalDesde.Text = ""
			lblDescripSucursalHasta.Text = ""
		Else
			' Otherwise both ends of the range are fixed to the one branch: Tag keeps the code,
			' Text shows the number found by that code, and the description is then looked up by
			' the number, giving a range such as 3 to 3.
			txtNumSucursalDesde.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
			txtNumSucursalDesde.Tag = SucCodigoPertenece
			txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
			txtNumSucursalHasta.Tag = txtNumSucursalDesde.Tag
			lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, EmpCodigo)
			lblDescripSucursalHasta.Text = lblDescripSucursalDesde.Text
			' ReadOnly stops typing, and the asterisk handlers test it too, so a search cannot
			' replace the fixed branch either.
			txtNumSucursalDesde.ReadOnly = True
			txtNumSucursalHasta.ReadOnly = True
			TextBox3.Focus()
		End If
		TextBox3.Text = ""
		TextBox4.Text = ""
		TextBox5.Text = ""
		TextBox6.Text = ""
		TextBox9.Text = ""
		textbox10.Text = ""
		textbox11.Text = ""
		textbox12.Text = ""
		textbox13.Text = ""
		textbox14.Text = ""
		textbox15.Text = ""
		textbox16.Text = ""
		Fecha1.Text = ""
		Fecha2.Text = ""
		Label5.Text = ""
		Label7.Text = ""
		Label15.Text = ""
		Label14.Text = ""
		Label17.Text = ""
		Label20.Text = ""
		Label23.Text = ""
		Label25.Text = ""
		Label27.Text = ""
		Label29.Text = ""
		Label32.Text = ""
		Label35.Text = ""
		Fecha1.ResetText()
		Fecha2.ResetText()
		FlatCheckBox2.Checked = True
		' With day and month both 01, the string gives the same date whether the culture reads day
		' or month first; the pickers then stay disabled at that value.
		DateTimePicker1.Value = CDate("01/01/1900 00:00:00")
		DateTimePicker2.Value = CDate("01/01/1900 00:00:00")
		DateTimePicker1.Enabled = False
		DateTimePicker2.Enabled = False
		' Both date boxes end up at today's short date, so the default range covers a single day.
		Fecha1.Text = Now.ToShortDateString
		Fecha2.Text = Now.ToShortDateString
		' Every asterisk handler treats a key of 0 as nothing picked and copies only when
		' Campo_clave_tablas <> 0.
		Campo_clave_tablas = CStr(0)
		MonedaPredeterminada()
		FlatCheckBox1.Checked = False
		FlatRadioButton3.Checked = True
		FlatRadioButton6.Checked = True
	End Sub
	''' <summary>
	''' Sets captions and tooltips in code; the ampersands make Alt+M and Alt+L the access keys of
	''' the two buttons.
	''' </summary>
	Public Sub Texto()
		Label1.Text = "Desde Sucursal"
		Label6.Text = "Hasta Sucursal"
		Label3.Text = "Desde Cliente"
		Label2.Text = "Hasta Cliente"
		Label13.Text = "Desde Vendedor"
		Label9.Text = "Hasta Vendedor"
		Label16.Text = "Desde Comprobante"
		Label19.Text = "Hasta Comprobante"
		Label22.Text = "Desde Número"
		Label24.Text = "Hasta Número"
		Label26.Text = "Desde Zona"
		Label28.Text = "Hasta Zona"
		Label31.Text = "Desde Moneda"
		Label34.Text = "Hasta Moneda"
		Label8.Text = "Desde Fecha"
		Label11.Text = "Hasta Fecha"
		Label38.Text = "Moneda"
		Label39.Text = "Cotización"
		Label4.Text = "Desde Hora Grab."
		Label10.Text = "Hasta Hora Grab."
		FlatCheckBox2.Text = "Total Bruto"
		cmdMostrar.Text = "&Mostrar"
		cmdLimpiar.Text = "&Limpiar"
		Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
		Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
		' Texto is called once from _Load, so Salir is attached once; each further call would
		' attach another copy.
		AddHandler KeyPress, AddressOf Salir
	End Sub
	''' <summary>
	''' AsignarEventos runs first on the whole form, and Limpiar runs before Configuraciones, so
	''' saved window state and colours land on an already reset form.
	''' </summary>
	Private Sub _Load(sender As Object, e As EventArgs) Handles MyBase.Load
		AsignarEventos(Me)
		Limpiar()
		Texto()
		Configuraciones()
	End Sub
	Private Sub txtNumSucursalDesde_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		' InStr returns 0 when the typed character is not in StringCadena; zeroing Tecla marks the
		' key to be swallowed at the end, and since this comes first, Enter and the asterisk act
		' only if StringCadena contains them. With StringCadena holding digits only, for example,
		' pressing * zeroes Tecla here and the search never opens.
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				txtNumSucursalHasta.Focus()
			End If
		End If
		' The search opens only while the box is editable; in the fixed-branch case from Limpiar
		' the asterisk is swallowed without a search.
		If Tecla = 42 And Not txtNumSucursalDesde.ReadOnly Then
			Buscar_Tabla("SUCURSAL",
				   "DESSUCURSAL",
				   "CODSUCURSAL",
				   "NUMSUCURSAL",
				   "Buscar Sucursal")
			' The three Campo_*_tablas fields are shared and filled by the search; a key of 0
			' leaves the box with its previous value.
			If Campo_clave_tablas <> 0 Then
				txtNumSucursalDesde.Tag = Campo_clave_tablas
				txtNumSucursalDesde.Text = Campo_numero_tablas
				lblDescripSucursalDesde.Text = Campo_descripcion_tablas
			End If
			' The asterisk is always swallowed after the search, so it never lands in the box as
			' text.
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub
	''' <summary>
	''' Same filter, search and copy as the Desde branch box, writing to the Hasta box and its
	''' label; Enter moves on to the Desde client box.
	''' </summary>
	Private Sub txtNumSucursalHasta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				TextBox3.Focus()
			End If
		End If
		If Tecla = 42 And Not txtNumSucursalHasta.ReadOnly Then
			Buscar_Tabla("SUCURSAL",
				   "DESSUCURSAL",
				   "CODSUCURSAL",
				   "NUMSUCURSAL",
				   "Buscar Sucursal")
			If Campo_clave_tablas <> 0 Then
				txtNumSucursalHasta.Tag = Campo_clave_tablas
				txtNumSucursalHasta.Text = Campo_numero_tablas
				lblDescripSucursalHasta.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Start of the client range: Text gets the chosen client's number, Tag its code, Label7 its
	''' description. Unlike the branch boxes there is no ReadOnly check.
	''' </summary>
	Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				TextBox4.Focus()
			End If
		End If
		If Tecla = 42 Then
			' Passes NOMBRE, NUMCEDULA, RUC and FECHAINGRESO, each followed by a heading string.
			Buscar_Tabla("CLIENTES",
						"APELLIDO",
						"CODCLIENTE",
						"NUMCLIENTE",
						"Buscar Clientes", , , , "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso")
			If Campo_clave_tablas <> 0 Then
				TextBox3.Tag = Campo_clave_tablas
				TextBox3.Text = Campo_numero_tablas
				Label7.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' End of the client range; its description goes to Label5 and Enter moves to the first seller
	''' box.
	''' </summary>
	Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				TextBox5.Focus()
			End If
		End If
		If Tecla = 42 Then
			Buscar_Tabla("CLIENTES",
						"APELLIDO",
						"CODCLIENTE",
						"NUMCLIENTE",
						"Buscar Clientes", , , , "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso")
			If Campo_clave_tablas <> 0 Then
				TextBox4.Tag = Campo_clave_tablas
				TextBox4.Text = Campo_numero_tablas
				Label5.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Start of the seller range; the description goes to Label15.
	''' </summary>
	Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				TextBox6.Focus()
			End If
		End If
		If Tecla = 42 Then
			' The extra column is a subquery giving the name of the user linked to the seller;
			' ISNULL turns a seller without a user into an empty string.
			Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", , , , "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario")
			If Campo_clave_tablas <> 0 Then
				TextBox5.Tag = Campo_clave_tablas
				TextBox5.Text = Campo_numero_tablas
				Label15.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' End of the seller range; the description goes to Label14 and Enter moves to the first
	''' voucher type box.
	''' </summary>
	Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				TextBox9.Focus()
			End If
		End If
		If Tecla = 42 Then
			Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", , , , "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario")
			If Campo_clave_tablas <> 0 Then
				TextBox6.Tag = Campo_clave_tablas
				TextBox6.Text = Campo_numero_tablas
				Label14.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Start of the voucher type range; the description goes to Label17.
	''' </summary>
	Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				textbox10.Focus()
			End If
		End If
		If Tecla = 42 Then
			Buscar_Tabla("TIPOCOMPROBANTE",
						"DESCOMPROBANTE",
						"CODCOMPROBANTE",
						"NUMTIPOCOMPRO",
						"Buscar Comprobantes")
			If Campo_clave_tablas <> 0 Then
				TextBox9.Tag = Campo_clave_tablas
				TextBox9.Text = Campo_numero_tablas
				Label17.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' End of the voucher type range; Enter moves to the first sale number box.
	''' </summary>
	Private Sub textbox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles textbox10.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				textbox11.Focus()
			End If
		End If
		If Tecla = 42 Then
			Buscar_Tabla("TIPOCOMPROBANTE",
						"DESCOMPROBANTE",
						"CODCOMPROBANTE",
						"NUMTIPOCOMPRO",
						"Buscar Comprobantes")
			If Campo_clave_tablas <> 0 Then
				textbox10.Tag = Campo_clave_tablas
				textbox10.Text = Campo_numero_tablas
				Label20.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Start of the sale number range; Enter moves to textbox12.
	''' </summary>
	Private Sub textbox11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles textbox11.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				textbox12.Focus()
			End If
		End If
		If Tecla = 42 Then
			' The description column is the sale date in SQL Server style 103, dd/mm/yyyy, so
			' Label23 shows the date of the chosen sale; the voucher type from the joined
			' TIPOCOMPROBANTE is passed as an extra column.
			Buscar_Tabla("VENTAS V, TIPOCOMPROBANTE T",
					"CONVERT(VARCHAR(10),V.FECHAVENTA,103)",
					"V.CODVENTA",
					"V.NUMVENTA",
					"Buscar Venta",
					"V.CODCOMPROBANTE = T.CODCOMPROBANTE AND V.CODEMPRESA =",
					,
					,
					"T.DESCOMPROBANTE",
					"COMPROBANTE")
			If Campo_clave_tablas <> 0 Then
				textbox11.Tag = Campo_clave_tablas
				textbox11.Text = Campo_numero_tablas
				Label23.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' End of the sale number range; the chosen sale's date goes to Label25.
	''' </summary>
	Private Sub textbox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles textbox12.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				textbox13.Focus()
			End If
		End If
		If Tecla = 42 Then
			Buscar_Tabla("VENTAS V, TIPOCOMPROBANTE T",
					"CONVERT(VARCHAR(10),V.FECHAVENTA,103)",
					"V.CODVENTA",
					"V.NUMVENTA",
					"Buscar Venta",
					"V.CODCOMPROBANTE = T.CODCOMPROBANTE AND V.CODEMPRESA =",
					,
					,
					"T.DESCOMPROBANTE",
					"COMPROBANTE")
			If Campo_clave_tablas <> 0 Then
				textbox12.Tag = Campo_clave_tablas
				textbox12.Text = Campo_numero_tablas
				Label25.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Start of the zone range; the description goes to Label27.
	''' </summary>
	Private Sub textbox13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles textbox13.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				textbox14.Focus()
			End If
		End If
		If Tecla = 42 Then
			' The inner join with CIUDAD supplies the city number shown beside each zone, and it
			' leaves out any zone whose CODCIUDAD has no matching city.
			Buscar_Tabla("ZONA Z INNER JOIN CIUDAD C ON Z.CODCIUDAD = C.CODCIUDAD", "Z.DESZONA", "Z.CODZONA", "Z.NUMZONA", "Buscar Zona", "Z.CODEMPRESA = ", , , "C.NUMCIUDAD", "Ciudad")
			If Campo_clave_tablas <> 0 Then
				textbox13.Tag = Campo_clave_tablas
				textbox13.Text = Campo_numero_tablas
				Label27.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' End of the zone range; Enter moves to the first currency box.
	''' </summary>
	Private Sub textbox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles textbox14.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				textbox15.Focus()
			End If
		End If
		If Tecla = 42 Then
			Buscar_Tabla("ZONA Z INNER JOIN CIUDAD C ON Z.CODCIUDAD = C.CODCIUDAD", "Z.DESZONA", "Z.CODZONA", "Z.NUMZONA", "Buscar Zona", "Z.CODEMPRESA = ", , , "C.NUMCIUDAD", "Ciudad")
			If Campo_clave_tablas <> 0 Then
				textbox14.Tag = Campo_clave_tablas
				textbox14.Text = Campo_numero_tablas
				Label29.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Start of the currency range; the description goes to Label32.
	''' </summary>
	Private Sub textbox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles textbox15.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				textbox16.Focus()
			End If
		End If
		If Tecla = 42 Then
			Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
			If Campo_clave_tablas <> 0 Then
				textbox15.Tag = Campo_clave_tablas
				textbox15.Text = Campo_numero_tablas
				Label32.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' End of the currency range; Enter leaves the code boxes for the first date box.
	''' </summary>
	Private Sub textbox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles textbox16.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(Tecla)) = 0 Then
			Tecla = 0
		Else
			If Tecla = 13 Then
				Fecha1.Focus()
			End If
		End If

		If Tecla = 42 Then
			Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
			If Campo_clave_tablas <> 0 Then
				textbox16.Tag = Campo_clave_tablas
				textbox16.Text = Campo_numero_tablas
				Label35.Text = Campo_descripcion_tablas
			End If
			Tecla = 0
		End If
		If Tecla = 0 Then
			e.Handled = True
		End If
	End Sub


	''' <summary>
	''' Date keys are not filtered and never marked handled, so Enter moves to Fecha2 and an
	''' asterisk still reaches Fecha1 after Mensaje is called with its Mensaje value.
	''' </summary>
	Private Sub Fecha1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha1.KeyPress
		Dim Tecla As Int16 = Asc(e.KeyChar)
		If Tecla = 13 Then
			Fecha2.Focus()
		End If
		If Tecla = 42 Then
			Mensaje(Fecha1.Mensaje)
		End If
	End Sub

End Class
End Namespace
