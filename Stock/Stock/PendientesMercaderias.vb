' Part of a Windows Forms form for deliveries of goods still pending against sales. It builds
' DataGrid table styles for three grids and copies a selected table row into the edit boxes. It
' also writes those boxes back into the DetEntregaVentas table, and EntregaTotal resets the form
' for a new remission entry. The fields EstadoDetalle and Linea are shared between methods.
' CargarLinea sets EstadoDetalle to 2, which makes MakeDataSetDetVenta overwrite the 1-based row
' Linea instead of appending, and both fields are then reset to 0. Option Compare Text makes
' string comparisons such as Text = "" case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class PendientesMercaderias
    Inherits System.Windows.Forms.Form

    Private Sub MakeDataSetDetVenta()
	' Contains checks by table name, so repeated calls don't add the same DataTable to the
	' collection a second time, which the collection would reject.
	If Me.myDataSet.Tables.Contains("DetEntregaVentas") = False Then Me.myDataSet.Tables.Add(DetEntregaVentas)

	   ' Edit mode: Linea is 1-based, so with Linea = 3 the values overwrite Rows(2) in place, and
	   ' the row keeps its Ent number.
	   If Me.EstadoDetalle = 2 Then
		DetEntregaVentas.Rows(Me.Linea - 1).Item("CodEntrega") = Me.TextBox28.Text
		' The branch code comes from the Tag of TextBox27 and the readable name from its Text, so
		' both must already be filled when this runs.
		DetEntregaVentas.Rows(Me.Linea - 1).Item("CodSucursal") = Me.TextBox27.Tag
		DetEntregaVentas.Rows(Me.Linea - 1).Item("DesSucursal") = Me.TextBox27.Text
		DetEntregaVentas.Rows(Me.Linea - 1).Item("FechaEntrega") = Me.TextBox26.Text
		DetEntregaVentas.Rows(Me.Linea - 1).Item("CantidadEntregada") = Me.TxtMoneda9.Text
		DetEntregaVentas.Rows(Me.Linea - 1).Item("NumRemision") = Me.TextBox34.Text
		DetEntregaVentas.Rows(Me.Linea - 1).Item("NumReparto") = Me.TextBox36.Text
		' Resetting both fields returns to append mode, so the next call adds a new row instead of
		' overwriting this one again.
		Me.Linea = 0
		Me.EstadoDetalle = 0
	   Else
		Dim Fila As DataRow
		' This local Linea hides the field Me.Linea, so the append branch leaves the field
		' untouched.
		Dim Linea As Integer
		' The new row number is the count plus one: with 2 rows, Ent becomes 3 and the row lands
		' at index 2, because Rows.Add appends at the end.
		Linea = DetEntregaVentas.Rows.Count + 1
		Fila = DetEntregaVentas.NewRow
		Fila.Item("Ent") = Linea
		DetEntregaVentas.Rows.Add(Fila)
		DetEntregaVentas.Rows(Linea - 1).Item("CodEntrega") = Me.TextBox28.Text
		DetEntregaVentas.Rows(Linea - 1).Item("CodSucursal") = Me.TextBox27.Tag
		DetEntregaVentas.Rows(Linea - 1).Item("DesSucursal") = Me.TextBox27.Text
		DetEntregaVentas.Rows(Linea - 1).Item("FechaEntrega") = Me.TextBox26.Text
		DetEntregaVentas.Rows(Linea - 1).Item("CantidadEntregada") = Me.TxtMoneda9.Text
		DetEntregaVentas.Rows(Linea - 1).Item("NumRemision") = Me.TextBox34.Text
		DetEntregaVentas.Rows(Linea - 1).Item("NumReparto") = Me.TextBox36.Text
	End If

    End Sub

    ''' <summary>
    ''' The grid applies a style only when its MappingName matches the TableName of the bound table,
    ''' so this one takes effect when dgDetalle is bound to the detEntrega table, as agregarDetalle
    ''' does.
    ''' </summary>
    Private Sub MakeDataStyle()
	Dim MisColumnas As DataGridTableStyle
	Dim Columna As DataGridTextBoxColumn

	MisColumnas = New DataGridTableStyle()                        ' Comumnas del Grid
	MisColumnas.MappingName = "detEntrega"
	MisColumnas.AlternatingBackColor = Color.LightGray

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Lin"			' Titulo de la Columna
	Columna.HeaderText = ""               ' Titulo de la Cabecera
	Columna.Width = 20	                  ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Codigo"		    ' Titulo de la Columna
	Columna.HeaderText = "Codigo"         ' Titulo de la Cabecera
	Columna.Width = 90	                              ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Descripcion"      ' Titulo de la Columna
	Columna.HeaderText = "Descripción"    ' Titulo de la Cabecera
	Columna.Width = 150	                  ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "CantidadVentas"     ' Titulo de la Columna
	Columna.HeaderText = "Cant.Venta"   ' Titulo de la Cabecera
	Columna.Alignment = HorizontalAlignment.Right
	Columna.Width = 90	                          ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "CantidadEntregada"     ' Titulo de la Columna
	Columna.HeaderText = "Cant.Entregada"   ' Titulo de la Cabecera
	Columna.Alignment = HorizontalAlignment.Right
	Columna.Width = 90	                          ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Pendientes"    ' Titulo de la Columna
	Columna.HeaderText = "Pendientes"     ' Titulo de la Cabecera
	Columna.Width = 90	                              ' Ancho de la Columna
	Columna.Alignment = HorizontalAlignment.Right
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Sucursal"	         ' Titulo de la Columna
	Columna.HeaderText = "Sucursal"       ' Titulo de la Cabecera
	Columna.Width = 130	                          ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	MisColumnas.SelectionBackColor = Color.PaleGreen

	' The grid is display-only; rows are changed through the edit boxes that CargarLinea fills.
	Me.dgDetalle.ReadOnly = True

	' Clearing first lets the method run on every add, since adding a second style with the same
	' MappingName would throw.
	Me.dgDetalle.TableStyles.Clear()
	Me.dgDetalle.TableStyles.Add(MisColumnas)

	End Sub


	''' <summary>
	''' Same pattern for dgDetEntregas, mapped to the DetEntregaVentas table that
	''' MakeDataSetDetVenta fills; Ent shows the sequence number assigned there.
	''' </summary>
	Private Sub MakeDataStyleDetEntrega()
	Dim MisColumnas As DataGridTableStyle
	Dim Columna As DataGridTextBoxColumn

	MisColumnas = New DataGridTableStyle()                        ' Comumnas del Grid
	MisColumnas.MappingName = "DetEntregaVentas"
	MisColumnas.AlternatingBackColor = Color.LightGray

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Ent"			          ' Titulo de la Columna
	Columna.HeaderText = ""               ' Titulo de la Cabecera
	Columna.Width = 20	                  ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "DesSucursal"		    ' Titulo de la Columna
	Columna.HeaderText = "Sucursal"         	' Titulo de la Cabecera
	Columna.Width = 100	                          ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "NumRemision"		      ' Titulo de la Columna
	Columna.HeaderText = "Remision"       	    ' Titulo de la Cabecera
	Columna.Width = 105                              	' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)


	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "FechaEntrega"		    ' Titulo de la Columna
	Columna.HeaderText = "Fecha"         	' Titulo de la Cabecera
	Columna.Width = 98                              	' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "CantidadEntregada"		    ' Titulo de la Columna
	Columna.HeaderText = "Cant.Entregada"       	    ' Titulo de la Cabecera
	Columna.Width = 110                              	' Ancho de la Columna
	Columna.Alignment = HorizontalAlignment.Right
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "NumReparto"		        ' Titulo de la Columna
	Columna.HeaderText = "NºReparto"       	    	' Titulo de la Cabecera
	Columna.Width = 97                              	' Ancho de la Columna
	Columna.Alignment = HorizontalAlignment.Right
	MisColumnas.GridColumnStyles.Add(Columna)

	MisColumnas.SelectionBackColor = Color.PaleGreen

	Me.dgDetEntregas.ReadOnly = True

	Me.dgDetEntregas.TableStyles.Clear()
	Me.dgDetEntregas.TableStyles.Add(MisColumnas)

	End Sub

	''' <summary>
	''' Same pattern for dgDetVentas, mapped to the detEntregaDetVentas table that CargarLinea1
	''' reads from.
	''' </summary>
	Private Sub MakeDataStyleDetVentas()
	Dim MisColumnas As DataGridTableStyle
	Dim Columna As DataGridTextBoxColumn

	MisColumnas = New DataGridTableStyle()                        ' Comumnas del Grid
	MisColumnas.MappingName = "detEntregaDetVentas"
	MisColumnas.AlternatingBackColor = Color.LightGray

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Ven"			          ' Titulo de la Columna
	Columna.HeaderText = ""               ' Titulo de la Cabecera
	Columna.Width = 20	                  ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Codigo"		    ' Titulo de la Columna
	Columna.HeaderText = "Codigo"         ' Titulo de la Cabecera
	Columna.Width = 90	                              ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Descripcion"        ' Titulo de la Columna
	Columna.HeaderText = "Descripción"    ' Titulo de la Cabecera
	Columna.Width = 150	                  ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Pendientes"    ' Titulo de la Columna
	Columna.HeaderText = "Pendientes"     ' Titulo de la Cabecera
	Columna.Width = 90	                              ' Ancho de la Columna
	Columna.Alignment = HorizontalAlignment.Right
	MisColumnas.GridColumnStyles.Add(Columna)

	Columna = New DataGridTextBoxColumn()
	Columna.MappingName = "Sucursal"	         ' Titulo de la Columna
	Columna.HeaderText = "Sucursal"       ' Titulo de la Cabecera
	Columna.Width = 130	                          ' Ancho de la Columna
	MisColumnas.GridColumnStyles.Add(Columna)

	MisColumnas.SelectionBackColor = Color.PaleGreen

	Me.dgDetVentas.ReadOnly = True

	Me.dgDetVentas.TableStyles.Clear()
	Me.dgDetVentas.TableStyles.Add(MisColumnas)

	End Sub

	''' <summary>
	''' Clears the edit boxes and puts the cursor on the delivered-quantity box, ready for a new
	''' entry.
	''' </summary>
	Public Sub agregarNuevoDetalle()
	limpiarDetalle()
	Me.TxtMoneda2.Focus()
	End Sub

	''' <summary>
	''' Loads the detEntrega row at 1-based Linea into the edit boxes. The product code is found
	''' from the barcode text, and that code plus TextBox4.Tag give the delivered total shown in
	''' TxtMoneda1.
	''' </summary>
	Private Sub CargarLinea()
	Me.TextBox9.Text = detEntrega.Rows(Linea - 1).Item("Codigo")
	Me.TextBox9.Tag = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
	TxtMoneda1.Text = Me.sentEntregaMercaderia.Producto_TotalEnt(TextBox4.Tag, TextBox9.Tag, Principal.EmpCodigo)
	Me.TextBox10.Text = detEntrega.Rows(Linea - 1).Item("Descripcion")

	'Pendientes
	Me.TxtMoneda4.DataBindings.Clear()
	Dim Cantidad As Decimal
	' The cell is read into a Decimal, so it must hold a number, and the box receives the
	' Decimal's string form.
	Cantidad = detEntrega.Rows(Linea - 1).Item("Pendientes")
	Me.TxtMoneda4.Text = Cantidad
	TxtMoneda4.TextoSQL(TxtMoneda4.Text)


	'Cantidad Entregada
	Me.TxtMoneda2.DataBindings.Clear()
	Dim Pendientes As Decimal
	' The delivered quantity always starts at zero for a loaded line, so the user types only the
	' new amount.
	Pendientes = 0
	Me.TxtMoneda2.Text = Pendientes
	TxtMoneda2.TextoSQL(TxtMoneda2.Text)

	Me.TextBox8.Text = detEntrega.Rows(Linea - 1).Item("Sucursal")


	' aux3 and aux4 keep the line's total delivered and its pending amount as they were when
	' loaded.
	Me.aux3.Text = detEntrega.Rows(Linea - 1).Item("TotalEntrega")
	Me.aux4.Text = TxtMoneda4.Text

	Me.TxtMoneda2.Focus()
	' Marks edit mode, which MakeDataSetDetVenta checks to decide between overwriting and
	' appending.
	EstadoDetalle = 2

	End Sub

	''' <summary>
	''' Loads the DetEntregaVentas row at 1-based Linea_2. The branch name is looked up again in
	''' SUCURSAL from the stored code, not taken from the stored DesSucursal column.
	''' </summary>
	Private Sub CargarLinea2()

	Me.TextBox28.Text = DetEntregaVentas.Rows(Me.Linea_2 - 1).Item("CodEntrega")
	Me.TextBox27.Tag = DetEntregaVentas.Rows(Me.Linea_2 - 1).Item("CodSucursal")
	Me.TextBox27.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox27.Tag, Principal.EmpCodigo, True)
	Me.TextBox26.Text = DetEntregaVentas.Rows(Me.Linea_2 - 1).Item("FechaEntrega")
	Me.TextBox34.Text = DetEntregaVentas.Rows(Me.Linea_2 - 1).Item("NumRemision")
	Me.TextBox36.Text = DetEntregaVentas.Rows(Me.Linea_2 - 1).Item("NumReparto")

	Dim Cantidad As Decimal
	Cantidad = DetEntregaVentas.Rows(Me.Linea_2 - 1).Item("CantidadEntregada")
	Me.TxtMoneda9.Text = Cantidad
	TxtMoneda9.TextoSQL(TxtMoneda9.Text)


	End Sub


	''' <summary>
	''' Loads the detEntregaDetVentas row at 1-based Linea_1, keeps its TotalEntrega in EntTotal,
	''' and then calls CargarDetalleVenta.
	''' </summary>
	Private Sub CargarLinea1()

		Me.TextBox25.Text = detEntregaDetVentas.Rows(Linea_1 - 1).Item("Codigo")
		Me.TextBox25.Tag = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox25.Text, Principal.EmpCodigo, True)
		TxtMoneda8.Text = Me.sentEntregaMercaderia.Producto_TotalEnt(TextBox4.Tag, TextBox25.Tag, Principal.EmpCodigo)

		Me.TextBox24.Text = detEntregaDetVentas.Rows(Linea_1 - 1).Item("Descripcion")

		Dim Cantidad As Decimal
		Cantidad = detEntregaDetVentas.Rows(Linea_1 - 1).Item("Pendientes")
		Me.TxtMoneda6.Text = Cantidad
		TxtMoneda6.TextoSQL(TxtMoneda6.Text)

		Dim Cantidad_2 As Decimal
		Cantidad_2 = detEntregaDetVentas.Rows(Linea_1 - 1).Item("CantidadEntregada")
		Me.TxtMoneda5.Text = Cantidad_2
		TxtMoneda5.TextoSQL(TxtMoneda5.Text)

		Me.TextBox23.Text = detEntregaDetVentas.Rows(Linea_1 - 1).Item("Sucursal")

		' The Cantidad local is reused here to pass TotalEntrega through a Decimal into EntTotal.
		Cantidad = detEntregaDetVentas.Rows(Linea_1 - 1).Item("TotalEntrega")
		EntTotal = Cantidad

		CargarDetalleVenta()
		Me.TxtMoneda6.Focus()

	End Sub

	''' <summary>
	''' The checks run in order (branch, product code, quantity). Each failure shows a message,
	''' moves focus and exits before the grid is touched.
	''' </summary>
	Public Sub agregarDetalle()

	If Me.TextBox8.Text = "" Then
		Mensaje("Debe ingresar la Sucursal")
		TextBox8.Focus()
		Exit Sub
	End If

	If Me.TextBox9.Text = "" Then
		Mensaje("El codigo ingresado no existe")
		TextBox9.Focus()
		Exit Sub
	End If

	If Me.TxtMoneda2.Text = "" Then
		Mensaje("Ingrese la candidad entregada")
		' This flag is set only on the missing-quantity path, just before focus returns to the
		' quantity box.
		txtFocus.Text = "nolimpia"
		Me.TxtMoneda2.Focus()
		Exit Sub
	End If

	' The check above has already exited on an empty TxtMoneda2, so at this point only an empty
	' TxtMoneda4 leads to all three boxes being set to zero.
	If Me.TxtMoneda4.Text = "" Or Me.TxtMoneda2.Text = "" Then
		Me.TxtMoneda4.Text = 0
		Me.TxtMoneda2.Text = 0
		Me.TxtMoneda3.Text = 0
	End If


	' The table style is rebuilt and the grid is rebound on every add, so the current detEntrega
	' rows are shown with the style from MakeDataStyle.
	MakeDataSet()
	MakeDataStyle()
	dgDetalle.DataSource = myDataSet.tables("detEntrega")
	If detEntrega.Rows.Count < 0 Then
		dgDetalle.TableStyles.Clear()
		dgDetalle.DataSource = Nothing
	End If

	limpiarDetalle()

	' Moves the grid cursor to the last row: with 5 rows the cell becomes (4, 0).
	Dim nCeldas As Integer
	nCeldas = Me.detEntrega.Rows.Count - 1
	Dim myGridCell As New DataGridCell(nCeldas, 0)
	dgDetalle.CurrentCell = myGridCell

	End Sub

	''' <summary>
	''' Positions six line controls as a frame around control a and shows or hides them. Because a
	''' is typed Object, its Location, Width and Height are resolved at run time.
	''' </summary>
	Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

	' Bringing the lines forward keeps the frame drawn on top of the control it surrounds.
	Linea1.BringToFront()
	Linea2.BringToFront()
	Linea3.BringToFront()
	Linea4.BringToFront()
	Linea5.BringToFront()
	Linea6.BringToFront()

	Linea1.Visible = Mostrar
	Linea2.Visible = Mostrar
	Linea3.Visible = Mostrar
	Linea4.Visible = Mostrar
	Linea5.Visible = Mostrar
	Linea6.Visible = Mostrar

	' Example with a at (100, 50) and width 80: Linea1 is a vertical bar at (98, 25), 45 high, and
	' Linea2 is a horizontal bar at (98, 69), 84 wide.
	Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
	Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
	Linea3.SetBounds((a.Location.X + a.Width) - 1, a.Location.Y - 2, 3, a.Height + 2)
	Linea4.SetBounds((a.Location.X + a.Width) - 16, a.Location.Y - 2, 15, 3)
	Linea5.SetBounds((a.Location.X + a.Width) - 18, a.Location.Y - 25, 3, 25)
	Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

	End Sub

	''' <summary>
	''' Clears the form and switches it to new-entry mode. It then picks the remission voucher type
	''' by branch code, and shows the remission fields with today's dates.
	''' </summary>
	Private Sub EntregaTotal()
		limpiar()
		limpiarDetalle()
		If Me.TextBox5.Text = "" Then
			Me.TextBox5.Text = funFecha()
		End If

		' Both totals start at zero for the new entry.
		Me.TextBox11.Text = 0
		Me.TextBox13.Text = 0

		Nuevo = True
		Principal.nomImpresora = "" ' limpiar la impresora

		DeshabilitarBotones()
		Me.TextBox3.ReadOnly = False
		Me.TextBox4.ReadOnly = False
		Me.cmdGrabar.Text = "&Grabar"
		Me.TextBox3.Enabled = True


		' Branch codes 7 and 17 each select a fixed voucher type code. Any other branch code skips
		' this selection and leaves TextBox35 and TextBox29.Tag as they were after limpiar.
		If Principal.SucCodigo = 7 Then
			If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "REM", Principal.EmpCodigo) Then
				Me.TextBox35.Text = "REM"
				Me.TextBox29.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "REM", Principal.EmpCodigo, True)
			 Else
				' If the voucher type is missing, the entry is cancelled and the method exits
				' before the remission fields become visible.
				Cancelar()
				Mensaje("No existe el tipo de comprobante REM (Remisión) previsto para este movimiento!")
				Me.TextBox29.Tag = 0
				Me.TextBox29.Text = ""
				Exit Sub
			End If
		Else
			If Principal.SucCodigo = 17 Then
				If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "RE8", Principal.EmpCodigo) Then
					Me.TextBox35.Text = "RE8"
					Me.TextBox29.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "RE8", Principal.EmpCodigo, True)
				Else
					Cancelar()
					Mensaje("No existe el tipo de comprobante REM (Remisión) previsto para este movimiento!")
					Me.TextBox29.Tag = 0
					Me.TextBox29.Text = ""
					Exit Sub
				End If
			End If
		End If

		' These labels and the boxes below are the remission fields, shown only after a voucher
		' type has been accepted.
		Label48.Visible = True
		Label49.Visible = True
		Label50.Visible = True
		Label51.Visible = True
		Label56.Visible = True
		Label57.Visible = True
		Label52.Visible = True

		TextBox29.Visible = True
		TextBox35.Visible = True
		TextBox30.Visible = True
		TextBox31.Visible = True
		TextBox32.Visible = True
		TextBox33.Visible = True


		' Both dates default to today before ValidarComprobante runs with the voucher type already
		' set in TextBox35.
		TextBox30.Text = funFecha()
		TextBox31.Text = funFecha()
		ValidarComprobante()

		TextBox6.Enabled = True
	End Sub

End Class
End Namespace
