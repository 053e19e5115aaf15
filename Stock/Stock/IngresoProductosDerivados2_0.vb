' Drives a Windows Forms screen for browsing and entering production intake records for derived
' products, painted with a diagonal gradient whose two colors are read from and written back to
' ElriVo.xml beside the executable. Browsing moves the form's BindingContext position over the
' code list in dtCodigo. AsignarDataBinds then reads the code at that position, fetches the header
' into dtDescripcion, binds it to the controls just long enough to copy the values in, and clears
' the bindings. The CargarDatos flag makes the next navigation reload the code list first. Nuevo
' and HabilitarBotones/DeshabilitarBotones switch the buttons between entry mode and browse mode.
Imports funcion.Funciones
Imports System.IO
Imports System.Xml
Imports Stock.SentIngresoDerivadoProducto
Imports Stock.MdBuscador
Namespace Stock
Partial Public Class IngresoProductosDerivados2_0
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Keeps the current color names in Color1 and Color2 so that _Closing can write them to the
	''' settings file; Refresh repaints the gradient through OnPaintBackground.
	''' </summary>
	Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
		Me.Refresh()
		Color1 = TopLeftColor.Color.Name.ToString
		Color2 = BottomRightColor.Color.Name.ToString
	End Sub
	''' <summary>
	''' Replaces the default background painting without calling the base method, so the gradient is
	''' the only background drawn.
	''' </summary>
	Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
		'SOLO DIBUJA MI OBJETO
		Dim br As Brush = Nothing
			' Errors from building the brush or filling are swallowed, so a failed paint leaves
			' the background undrawn instead of crashing; a zero-sized client area, as when
			' minimized, is one such case for a gradient brush.
			Try
				br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
				e.Graphics.FillRectangle(br, Me.ClientRectangle)
			Catch
			End Try
		' Disposal happens after the Try block, so the brush is released even when the fill fails;
		' br stays Nothing if the constructor itself threw.
		If br IsNot Nothing Then br.Dispose()
	End Sub
	''' <summary>
	''' The gradient is sized from ClientRectangle, so every resize must repaint; a failure while
	''' restyling the production grid is ignored so that the repaint still runs.
	''' </summary>
	Private Sub IngresoProductosTerminados_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		Try
			MakeDataStyleProduccion()
		Catch ex As Exception
		End Try
		Me.Refresh()
	End Sub
	''' <summary>
	''' Needs ElriVo.xml in the executable's folder with a configuration/Usuario element whose "add"
	''' children carry key and value attributes; otherwise Load, the indexer or GetNamedItem throws,
	''' and nothing here catches it.
	''' </summary>
	Private Sub Configuraciones()
		Dim AsmX As Reflection.Assembly
		AsmX = Reflection.Assembly.GetExecutingAssembly
		'obtener la ruta absoluta de aplicación
		Dim aa As String
		aa = AsmX.Location
		'obtener la ruta del ejecutable
		Dim p As String
		p = aa
		p = Path.GetDirectoryName(aa)
		Dim fic As FileInfo
		fic = New FileInfo(p & "\ElriVo.xml")
		Dim doc As XmlDocument
		doc = New XmlDocument
		doc.Load(fic.FullName)
		Dim ls As XmlNode
		'cargamos las configuraciones del archivo de configuraciones
		For Each ls In doc("configuration")("Usuario")

			If ls.Name = "add" Then
				' Keys are the form's Name plus a suffix, so a form named Frm reads "FrmColor1"
				' and "FrmColor2"; a missing key leaves the designer color in place.
				If ls.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
					TopLeftColor.Color = Global.Funcion.Funcion.AColor(ls.Attributes.GetNamedItem("value").Value.ToString)
				End If
				If ls.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
					BottomRightColor.Color = Global.Funcion.Funcion.AColor(ls.Attributes.GetNamedItem("value").Value.ToString)
				End If
			End If
		Next
	End Sub
	''' <summary>
	''' Runs on every close and rewrites the whole settings file, so a missing file or element
	''' raises the same errors as in Configuraciones and can interrupt the close.
	''' </summary>
	Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		'Localizamos el archivo de configuracion para el mantenimiento de los datos
		Dim AsmX As Reflection.Assembly
		AsmX = Reflection.Assembly.GetExecutingAssembly
		'obtener la ruta absoluta de aplicación
		Dim aa As String
		aa = AsmX.Location
		'obtener la ruta del ejecutable
		Dim p As String
		p = aa
		p = Path.GetDirectoryName(aa)
		Dim fic As FileInfo
		fic = New FileInfo(p & "\ElriVo.xml")
		Dim doc As XmlDocument
		doc = New XmlDocument
		doc.Load(fic.FullName)
		'Cargamos la coleccion de los nodos del archivo xml de configuraciones
		Dim myNode As XmlNode
		For Each myNode In doc("configuration")("Usuario")
			If myNode.Name = "add" Then
				' Keys are built from the form's Name, as Configuraciones reads them. Only existing
				' "add" nodes are updated, and no missing key is created.
				If myNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
					myNode.Attributes.GetNamedItem("value").Value = Color1
				End If
				If myNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
					myNode.Attributes.GetNamedItem("value").Value = Color2
				End If
			End If
		Next
		' Saves over the file that was loaded, keeping every other setting it holds.
		doc.Save(fic.FullName)
	End Sub
	''' <summary>
	''' Attached to KeyPress in Texto rather than through a Handles clause. Asc of the Escape
	''' character is 27, which equals Keys.Escape, so that comparison is the only one that triggers.
	''' </summary>
	Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		Dim tecla As Short
		tecla = Asc(e.KeyChar)
		If tecla = System.Windows.Forms.Keys.Escape Then
			' An enabled Cancel button marks entry mode, so Escape first abandons the entry; in
			' browse mode it closes the form.
			If cmdCancelar.Enabled = True Then
				Cancelar()
			Else
				Me.Close()
			End If
		End If
	End Sub
	''' <summary>
	''' Texto must come first, since it creates the DataTables and attaches the Escape handler
	''' before Nuevo clears the fields and enters entry mode.
	''' </summary>
	Private Sub IngresoProductosTerminados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Texto()
		Nuevo()
	End Sub
	'PARA VERIFICAR CUANDO CARGA UN DATO
	Public Sub VerificarDatos()
		' Set after a search, because the record then shown no longer matches the position in
		' dtCodigo; the list is fetched again for the company and the flag is reset, so the reload
		' happens only once.
		If CargarDatos = True Then
			dtCodigo.Rows.Clear()
			dtCodigo = sentIngresoDerivadoProducto.DsRecorrerCodigo(Principal.EmpCodigo)
			AsignarDataBinds()
			CargarDatos = False
		End If
	End Sub
	''' <summary>
	''' Each Binding is removed so that the controls keep the copied values but stop following the
	''' tables; it must also run before AsignarDataBinds adds bindings again, since WinForms rejects
	''' a second binding on the same control property.
	''' </summary>
	Public Sub LimpiarDatabinds()
		TextBox1.DataBindings.Clear()

		TextBox2.DataBindings.Clear()

		TextBox3.DataBindings.Clear()

		TextBox4.DataBindings.Clear()

		Fecha1.DataBindings.Clear()

		TextBox6.DataBindings.Clear()

		TextBox7.DataBindings.Clear()

		TextBox8.DataBindings.Clear()

		TextBox9.DataBindings.Clear()

		TextBox10.DataBindings.Clear()

		TextBox11.DataBindings.Clear()

		TxtMoneda1.DataBindings.Clear()

		TxtMoneda2.DataBindings.Clear()


		Label13.DataBindings.Clear()

		Label19.DataBindings.Clear()

		Label20.DataBindings.Clear()

		Label30.DataBindings.Clear()

		Label88.DataBindings.Clear()

		Label89.DataBindings.Clear()
	End Sub
	Private Sub limpiarDetalle()
		TextBox7.Text = ""


		TextBox9.Text = ""


		TextBox10.Text = ""


		TextBox11.Text = ""


		TxtMoneda3.Text = ""


		TxtMoneda4.Text = ""


		TxtMoneda5.Text = ""


		TxtMoneda6.Text = ""


		TxtMoneda7.Text = ""


	End Sub
	'HABILITA LA EDICION
	Public Sub HabilitarBotones()
		' Browse mode: saving and cancelling are off, navigation and search are on, and the detail
		' add and delete icons are hidden.
		cmdNuevo.Enabled = True
		cmdModificar.Enabled = True
		cmdGrabar.Enabled = False
		cmdCancelar.Enabled = False
		cmdEliminar.Enabled = True
		cmdBuscar.Enabled = True
		cmdPrimero.Enabled = True
		cmdAnterior.Enabled = True
		cmdSiguiente.Enabled = True
		cmdUltimo.Enabled = True

		Volcar1.Visible = False
		Volcar2.Visible = False
		Borrar1.Visible = False
		Borrar2.Visible = False

	End Sub
	'DESHABILITAR EDICION
	Public Sub DeshabilitarBotones()
		' Entry mode disables navigation and search, so the BindingContext position cannot change
		' while a record is being entered.
		cmdNuevo.Enabled = False
		cmdModificar.Enabled = False
		cmdGrabar.Enabled = True
		cmdCancelar.Enabled = True
		cmdEliminar.Enabled = False
		cmdBuscar.Enabled = False
		cmdPrimero.Enabled = False
		cmdAnterior.Enabled = False
		cmdSiguiente.Enabled = False
		cmdUltimo.Enabled = False

		Volcar1.Visible = True
		Volcar2.Visible = True
		Borrar1.Visible = True
		Borrar2.Visible = True

	End Sub
	'PARA IR AL PRIMER REGISTRO
	Public Sub Primero()
		' A pending reload runs before the position changes, so the move applies to the current
		' code list.
		VerificarDatos()
		Me.BindingContext(dtCodigo).Position = 0
		AsignarDataBinds()
	End Sub
	'PARA AVANZAR UN REGISTRO
	Public Sub Siguiente()
		VerificarDatos()

		' The currency manager clamps the position, so Siguiente on the last of 5 codes (position
		' 4) stays at 4 and Anterior at 0 stays at 0; the record is simply shown again.
		Me.BindingContext(dtCodigo).Position += 1
		AsignarDataBinds()
	End Sub
	'PARA RETROCEDER UN REGISTRO
	Public Sub Anterior()
		VerificarDatos()
		Me.BindingContext(dtCodigo).Position -= 1
		AsignarDataBinds()
	End Sub
	'PARA IR AL ULTIMO REGISTRO
	Public Sub Ultimo()
		VerificarDatos()
		' With 5 codes Count - 1 is 4, the last row.
		Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
		AsignarDataBinds()
	End Sub
	Private Sub Texto()
		' Empty tables exist from the start, so the Rows.Clear calls in VerificarDatos and
		' AsignarDataBinds have an object before the first fetch.
		dtCodigo = New DataTable("CODIGO")
		dtDescripcion = New DataTable("DESCRIPCION")
		dtDatos = New DataTable("PRODUCTO")
		Label1.Text = "Proveedor"
		Label2.Text = "Comprobante"
		Label3.Text = "Número"
		Label4.Text = "Fecha"
		Label5.Text = "Moneda"
		Label6.Text = "Cotización"
		Label8.Text = "Producto"
		Label9.Text = "Cantidad Total"
		Label10.Text = "Cantidad"
		Label11.Text = "Comprobante"
		Label12.Text = "Orden Nº"
		Label15.Text = "Total"
		Label16.Text = "Costo Total"
		Label31.Text = "Sucursal"
		' Quantity and cost fields use five decimals, independent of the currency-based rounding
		' set in DecimalMoneda.
		TxtMoneda3.TxtMonedaDecimales = 5
		TxtMoneda6.TxtMonedaDecimales = 5
		TxtMoneda7.TxtMonedaDecimales = 5
		TxtMoneda4.TxtMonedaDecimales = 5

		' TextBox1 only carries the record code between the code list and the header lookup, so it
		' is hidden.
		TextBox1.Visible = False
		TxtMoneda2.Visible = False
		Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
		TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
		TextBox4.ForeColor = Color.IndianRed
		Label9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
		TxtMoneda6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
		Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
		TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
		Label88.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
		Label88.ForeColor = Color.IndianRed
		Label89.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
		Label89.ForeColor = Color.IndianRed
		cmdModificar.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
		' Texto runs once per Load; calling it again would attach Salir a second time and handle
		' each Escape twice.
		AddHandler Me.KeyPress, AddressOf Salir
	End Sub
	'PARA LIMPIAR TODOS LOS CAMPOS
	Public Sub Limpiar()
		TextBox1.Text = ""

		TextBox2.Text = ""

		TextBox3.Text = ""

		TextBox4.Text = ""

		Fecha1.Text = ""

		TextBox6.Text = ""

		TextBox7.Text = ""

		TextBox8.Text = ""

		TextBox9.Text = ""

		TextBox10.Text = ""

		TextBox11.Text = ""

		TxtMoneda1.Text = ""

		TxtMoneda2.Text = ""

		TxtMoneda3.Text = ""

		TxtMoneda4.Text = ""

		TxtMoneda5.Text = ""

		TxtMoneda6.Text = ""

		TxtMoneda7.Text = ""
		' The production table is emptied and the grid detached from it, so no previous detail
		' lines remain visible.
		dtProduccion.Rows.Clear()
		dgProduccion.DataSource = Nothing
		Label13.Text = ""

		Label19.Text = ""

		Label20.Text = ""

		Label30.Text = ""

		Label88.Text = ""

		Label89.Text = ""

		' The state is reset to NoHay along with the fields, so code that checks estado sees no
		' record loaded.
		estado = Estados.NoHay
	End Sub
	Private Sub AsignarDataBinds()
		LimpiarDatabinds()

		' Binding TextBox1 to dtCodigo puts the code at the current BindingContext position into
		' its text, e.g. position 2 holding 57 gives "57", and Val turns that into the key for
		' DsRecorrerDescripcion; empty text gives 0.
		TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODINGRESOPROTER"))

		dtDescripcion.Rows.Clear()
		dtDescripcion = sentIngresoDerivadoProducto.DsRecorrerDescripcion(Val(TextBox1.Text))



		TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
		TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))

		Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))

		TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
		TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
		Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
		' Branch-dependent work runs as if the user had validated the field; sender and e are
		' Nothing, so that handler must not depend on them.
		TextBox8_Validated(Nothing, Nothing)

		TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
		TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))

		Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
		' The printer name comes from DETPC for this form's branch, the voucher code held in
		' TextBox3.Tag and this machine's IP; the condition string ends with the IP column, and
		' IpMaquina is passed as its value.
		nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)

		TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))

		Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPROBANTE"))


		TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
		TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

		Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
		' DecimalMoneda looks up the currency by TextBox6.Text, so it has to follow that binding;
		' the quotation decimals are set before the quotation values are bound.
		DecimalMoneda()
		DecimalCotizacion()

		TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
		TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

		' Nuevo hides the recording-date labels for an unsaved record; a loaded record shows them
		' again.
		Label89.Visible = True
		Label91.Visible = True
		Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
		Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))

		' After the bindings are removed the copied values stay, so the header can be edited
		' without writing back into dtDescripcion.
		LimpiarDatabinds()
		TxtMoneda1.TextoSQL(TxtMoneda1.Text)
		TxtMoneda2.TextoSQL(TxtMoneda2.Text)
		CargaDetalle()

	End Sub
	''' <summary>
	''' Same header load as AsignarDataBinds, but the key comes from the search result instead of
	''' the dtCodigo position, so TextBox1 is not bound here; Buscar has already put the code into
	''' it.
	''' </summary>
	Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
		LimpiarDatabinds()
		dtDescripcion.Rows.Clear()
		dtDescripcion = sentIngresoDerivadoProducto.DsRecorrerDescripcion(Val(parametro_busqueda))


		TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
		TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))

		Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))

		TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
		TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
		Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
		TextBox8_Validated(Nothing, Nothing)

		TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
		TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))

		Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
		nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)


		TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))

		Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPROBANTE"))


		TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
		TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

		Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))


		Label89.Visible = True
		Label91.Visible = True
		Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
		Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))

		DecimalMoneda()
		DecimalCotizacion()
		TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
		TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

		LimpiarDatabinds()
		TxtMoneda1.TextoSQL(TxtMoneda1.Text)
		TxtMoneda2.TextoSQL(TxtMoneda2.Text)
		CargaDetalle()

	End Sub

	Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
		Nuevo()
	End Sub
	Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
		' The Modificar button prints the current record rather than opening it for editing.
		Imprimir()
	End Sub
	Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
		Grabar()
	End Sub
	Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
		Cancelar()
	End Sub
	Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
		Eliminar()
	End Sub
	Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
		Primero()
	End Sub
	Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
		Anterior()
	End Sub
	Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
		Siguiente()
	End Sub
	Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
		Ultimo()
	End Sub
	Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
		Buscar()
	End Sub
	Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
		AgregarProduccion()
	End Sub
	Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
		EliminarDetalleProduccion()
	End Sub
	''' <summary>
	''' Volcar1 is the resting icon and Volcar2 its hover twin; passing over one swaps it for the
	''' other, so the click is handled on Volcar2, the one under the cursor.
	''' </summary>
	Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
		Volcar1.Visible = False
		Volcar2.Visible = True
	End Sub
	Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
		Volcar1.Visible = True
		Volcar2.Visible = False
	End Sub
	''' <summary>
	''' Borrar1 and Borrar2 swap on hover the same way, and only Borrar2 takes the click.
	''' </summary>
	Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
		Borrar1.Visible = False
		Borrar2.Visible = True
	End Sub
	Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
		Borrar1.Visible = True
		Borrar2.Visible = False
	End Sub
	'****************************** BUSCAR *******************************
	Public Sub Buscar()
		' The generic search lists the intake records for the company, showing the supplier,
		' voucher number and type, date in dd/mm/yyyy form (CONVERT style 103) and branch, and
		' returns IP.CODINGRESOPROTER in Campo_clave_tablas.
		Buscar_Tabla("PRODUCCIONDERIVADOINGRESOPRODUCTO IP INNER JOIN TIPOCOMPROBANTE T ON IP.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = IP.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = IP.CODSUCURSAL", "LTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))", "IP.CODINGRESOPROTER", "RTRIM(IP.NUMCOMPROBANTE) + ' - ' + RTRIM(T.NUMTIPOCOMPRO)", "Buscar Ingreso de Producción de Pre-Mezcla para Derivados", "IP.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), IP.FECHACOMPROBANTE, 103)", "Fecha", "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal", "", "", "", "", "", "", 0, "100")
		' "0" means nothing was chosen, and the record on screen is left as it was.
		If Campo_clave_tablas <> "0" Then
			TextBox1.Text = Campo_clave_tablas
			AsignarDataBindsBuscar(Val(TextBox1.Text))
			CargarDatos = True
		End If
	End Sub
	''' <summary>
	''' The default currency is picked by PRIORIDAD, and the same bind-then-clear step copies its
	''' first row, reached through the "Table." paths, into TextBox6, its Tag and Label13.
	''' </summary>
	Private Sub MonedaPredeterminada()
		Try
			Dim DsMonedas As New DataSet
			DsMonedas = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
			TextBox6.DataBindings.Clear()
			Label13.DataBindings.Clear()

			Label13.DataBindings.Add(New Binding("Text", DsMonedas, "Table.DESMONEDA"))
			TextBox6.DataBindings.Add(New Binding("Text", DsMonedas, "Table.NUMMONEDA"))
			TextBox6.DataBindings.Add(New Binding("Tag", DsMonedas, "Table.CODMONEDA"))

			TextBox6.DataBindings.Clear()
			Label13.DataBindings.Clear()

			DecimalMoneda()
			MonedaCotizacion()
		Catch

		Finally
			' Runs after success and after a swallowed error alike, so an empty currency field
			' always produces the warning.
			If TextBox6.Text = "" Then
				Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
			End If
		End Try
	End Sub
	Private Sub MonedaCotizacion()
		Dim dsTabla As New DataSet
		Try
			'Cargamos el ultimo cotizacion de esa moneda
			dsTabla = funcion.Moneda_Cotizacion(Principal.EmpCodigo, Val(TextBox6.Tag), Fecha1.Text)
			' The same copy step brings the purchase quotations for the currency code in
			' TextBox6.Tag on the date in Fecha1 into the quotation fields.
			TxtMoneda1.DataBindings.Clear()
			TxtMoneda2.DataBindings.Clear()
			TxtMoneda1.DataBindings.Add(New Binding("Text", dsTabla, "Table.Cotizacion1Compra"))
			TxtMoneda2.DataBindings.Add(New Binding("Text", dsTabla, "Table.Cotizacion2Compra"))
			TxtMoneda1.DataBindings.Clear()
			TxtMoneda2.DataBindings.Clear()
			DecimalCotizacion()
			TxtMoneda1.TextoSQL(TxtMoneda1.Text)
			TxtMoneda2.TextoSQL(TxtMoneda2.Text)
		Catch
		Finally
			' An empty first quotation, from no matching row or from a swallowed error, warns with
			' the date that was looked up.
			If TxtMoneda1.Text.Length = 0 Then
				Mensaje("No existe una cotización cargada para la fecha " & Fecha1.Text & " , por favor ingrese una", WinPopup1)

			End If
		End Try
	End Sub
	'PARA CARGAR LOS DECIMALES CORRESPONDIENTE A ESA MONEDA
	Private Sub DecimalMoneda()
		' Rounding is all or nothing: a currency stored with 0 decimals rounds to 0 places, and
		' any other value, 2 or 3 alike, uses CANDECIMALESIMPORTE; only TxtMoneda5 takes this
		' setting.
		decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
		If decimales = 0 Then
			canDecimalesRedondeo = 0
		Else
			canDecimalesRedondeo = CANDECIMALESIMPORTE
		End If
		TxtMoneda5.TxtMonedaDecimales = canDecimalesRedondeo
	End Sub
	Private Sub DecimalCotizacion()
		' A company-wide flag sets the quotation decimals: CANDECIMALESIMPORTE when true, whole
		' numbers when false.
		If funcion.DecimalPrincipal(Principal.EmpCodigo) = True Then
			TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
			TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
		Else
			TxtMoneda1.TxtMonedaDecimales = 0
			TxtMoneda2.TxtMonedaDecimales = 0
		End If
	End Sub

	Private Sub Nuevo()
		' The form is cleared first, so no earlier record survives into the new entry.
		Limpiar()
		' The user's own branch is the default, with its number in Text and its code in Tag, the
		' same pairing the header bindings use.
		TextBox8.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, Principal.EmpCodigo)
		TextBox8.Tag = SucCodigo
		Label30.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, Principal.EmpCodigo)
		Label89.Visible = False
		Label91.Visible = False
		usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, Principal.EmpCodigo)
		Label88.Text = usuario
		' Today's date is the default voucher date, and MonedaCotizacion uses this date to find a
		' quotation.
		Fecha1.Text = Now.ToShortDateString
		DeshabilitarBotones()
		cmdGrabar.Text = "&Grabar"
		TextBox8.Focus()
	End Sub

End Class
End Namespace
