' Builds and edits the sale-detail rows kept in the detVentas table. MakeDataSet_06052024 reads
' the entry boxes and works out quantity, discount, exempt and taxed amounts and tax. It then
' either overwrites row Linea, when EstadoDetalle is 2, or appends a row, and finally calls
' MakeTotales. CargarLinea does the reverse: it copies a stored row back into the boxes, sets
' EstadoDetalle to 2 and filters dtEnvase and dtTDJRegalo to that line, so the next
' MakeDataSet_06052024 call updates the row in place. limpiarDetalle resets the entry boxes, and
' MakeDataStyle maps the detVentas columns onto dgDetalle.
Namespace Stock
Partial Public Class VentasMinoristas
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' A non-zero sedeco replaces the percentage discount in the net unit price with a per-unit
	''' surcharge, sedeco divided by the TxtMoneda3 quantity. It is written to the SEDECO column
	''' only when a new row is appended.
	''' </summary>
	Private Sub MakeDataSet_06052024(Optional ByVal sedeco As Decimal = 0)
		Dim cantidadmin As Decimal = TxtMoneda35.Text

		Dim sumacantid As Decimal = TxtMoneda35.Tag
		Dim Cantidad As Decimal = TxtMoneda3.Text
		Dim can As Decimal = TxtMoneda33.Text
		' A minimum quantity overrides the typed quantity with minimum times the pack count held
		' in TxtMoneda35.Tag, e.g. 3 × 12 = 36. When the minimum is 0, the TxtMoneda3 value is
		' kept.
		If cantidadmin > 0 Then
			Cantidad = cantidadmin * sumacantid
		End If
		Dim PrecioVenta As Decimal = TxtMoneda4.Text
		Dim precioventabruto As Decimal
		Dim Exenta As Decimal
		Dim Gravada As Decimal
		Dim Iva As Decimal
		Dim Descuento As Decimal
		Dim PorDesc, desc As Decimal
		Dim PorIva As Decimal
		Dim veces As Integer
		'inicializar costo promedio e ultimo costo 
		Dim pre2 As Decimal = TxtMoneda19.Text
		Dim ivaincluid2 As Decimal = TxtMoneda22.Text
		Dim pre3 As Decimal = TxtMoneda20.Text
		Dim ivaincluid3 As Decimal = TxtMoneda23.Text
		Dim desc1v0 As Decimal = TxtMoneda17.Text
		Dim desc1v1 As Decimal = TxtMoneda21.Text

		Dim Cprecio As Decimal
		Dim Divisor As Decimal
		' Exempt clients get 0 for both the divisor and the rate, which makes Iva 0. Otherwise
		' CALCIVA = 1 with a taxed amount uses the VAT-included pair. The "0" test reads the
		' Gravada box before it is overwritten further down, so it reflects the previous
		' calculation.
		If ClienteExento <> 1 Then
			If Principal.CALCIVA = 1 Then
				If TxtMoneda6.Text = "0" Then
					Cprecio = pre3
					Divisor = pre2
				Else
					Cprecio = ivaincluid3
					Divisor = ivaincluid2
				End If
			Else
				Cprecio = pre3
				Divisor = pre2
			End If
		Else
			Cprecio = 0
			Divisor = 0
		End If
		Dim Dscto As Decimal

		' CALCDESC decides which of the two discount boxes supplies the percentage.
		If Principal.CALCDESC = 1 Then
			Dscto = desc1v0
		Else
			Dscto = desc1v1
		End If

		' Example: price 200, Dscto 10, quantity 3 gives a per-unit discount of 20 and Descuento =
		' 3 × 200 × 10 / 100 = 60, rounded to canDecimales.
		precioventabruto = (PrecioVenta * Dscto) / 100
		Descuento = ((Cantidad * PrecioVenta) * Dscto) / 100
		Descuento = Math.Round(Descuento, canDecimales)
		' Without sedeco the net price is 200 - 20 = 180. With sedeco 30 and quantity 3 it is 200
		' + 30 / 3 = 210, and no discount is subtracted.
		If sedeco <> 0 Then precioventabruto = PrecioVenta + (sedeco / CDec(TxtMoneda3.Text)) Else precioventabruto = PrecioVenta - precioventabruto

		' Exenta and Gravada both use the undiscounted price times quantity; only the tax uses the
		' net price.
		If TxtMoneda6.Text = "0" Then
			Exenta = Cantidad * PrecioVenta
			Exenta = Math.Round(Exenta, canDecimales)
			Gravada = 0
			Iva = 0
		Else
			Exenta = 0
			Gravada = (Cantidad * PrecioVenta)
			Gravada = Math.Round(Gravada, canDecimales)
			' For non-exempt clients the net price is divided by Cprecio before the tax is taken.
			' Example: 180 / 1.1 ≈ 163.64, then Iva = 3 × 163.64 × 10 / 100 ≈ 49.09. Iva is not
			' rounded, and this divided price is what gets stored as precioventaneto.
			If (ClienteExento <> 1) Then precioventabruto = (precioventabruto / Cprecio)
			Iva = (((Cantidad * precioventabruto) * Divisor)) / 100
		End If
		precioventabruto = Math.Round(precioventabruto, canDecimales)

		' Blank cost boxes are set to "0" so the CDec calls below can convert them.
		If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
		If TxtMoneda31.Text = "" Then TxtMoneda31.Text = "0"

		Dim Prod1 As Decimal = CDec(TxtMoneda18.Text)
		Dim Prod2 As Decimal = CDec(TxtMoneda31.Text)


		' When the product's currency tag differs from the sale's, both costs are converted by
		' cotVenta / cotCompra. Only the last cost is rounded.
		If TextBox10.Tag <> TextBox6.Tag Then
			Dim cotVenta As Decimal = TxtMoneda15.Text
			Dim cotCompra As Decimal = TxtMoneda1.Text
			TxtMoneda18.TextoSQL(Math.Round(((Prod1 * cotVenta) / cotCompra), canDecimales))
			TxtMoneda31.TextoSQL((Prod2 * cotVenta) / cotCompra)
		End If


		' The rows take Exenta and Gravada from these boxes' text, so they must be written before
		' the row is filled.
		TxtMoneda5.TextoSQL(Exenta)
		TxtMoneda6.TextoSQL(Gravada)
		Dim frmp As String = ""
		Dim frmv As String = ""
		Dim i As Integer
		frmv = ""
		' With cmdGrabar disabled, the package view is filtered to the next line number and this
		' product. Otherwise it keeps any filter already set, such as the one from CargarLinea.
		If Not cmdGrabar.Enabled Then
			dtEnvase.DefaultView.RowFilter = "Lin = " & Me.detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
		End If

		' Builds the package text as "NumEnvase = Cantidad x Peso", with " (L= lote)" when a lot
		' exists, joined by " - ". The filter is cleared only inside this branch.
		If dtEnvase.DefaultView.Count > 0 Then
			For a As Integer = 0 To dtEnvase.DefaultView.Count - 1
				If frmv <> "" Then frmv = frmv & " - "
				frmv = frmv & dtEnvase.DefaultView(a).Item("NumEnvase") & " = " & dtEnvase.DefaultView(a).Item("Cantidad") & " x " & dtEnvase.DefaultView(a).Item("Peso")
				If dtEnvase.DefaultView(a).Item("LOTE") <> "" Then frmv = frmv & " (L= " & dtEnvase.DefaultView(a).Item("LOTE") & ")"
			Next a
			dtEnvase.DefaultView.RowFilter = ""
			Dim pesopieza As Decimal
			Dim pesterminado As Decimal
			' When the barcode is 12 characters and the PESABLE lookup returns 0, the piece weight
			' is quantity × PESOMAXIMO / pack count. Otherwise it is quantity / pack count, e.g.
			' 36 / 12 = 3. A pack count of 0 skips the calculation.
			If sumacantid > 0 Then
				'PESO PIEZA ---
				If TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 0 Then
					pesopieza = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
					pesterminado = (CDec(TxtMoneda3.Text) * pesopieza) / sumacantid
				Else
					pesterminado = CDec(TxtMoneda3.Text) / sumacantid
				End If
			Else
				pesterminado = 0
			End If
			' The piece weight is appended as "PP = n", rounded to CANDECIMALESCANTIDAD.
			If pesterminado > 0 Then
				frmv = frmv & " - " & "PP = " & (Math.Round(pesterminado, CInt(CANDECIMALESCANTIDAD)))
			End If
		End If

		' Editing mode: Linea is 1-based, so row Linea - 1 is overwritten. Linea and EstadoDetalle
		' are then reset so the next call appends instead.
		If EstadoDetalle = 2 Then
			Me.detVentas.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
			Me.detVentas.Rows(Linea - 1).Item("CodigoBarra") = TextBox9.Text
			' The description holds the name, a vbNewLine, then the package text. CargarLinea
			' relies on that newline to recover the name.
			Me.detVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text & vbNewLine & frmv
			Me.detVentas.Rows(Linea - 1).Item("CodMonedaProducto") = TextBox10.Tag
			Me.detVentas.Rows(Linea - 1).Item("CantidadBruta") = TxtMoneda33.Text
			Me.detVentas.Rows(Linea - 1).Item("CantidadMinima") = TxtMoneda35.Text
			Me.detVentas.Rows(Linea - 1).Item("CantidadEnvase") = TxtMoneda35.Tag
			Me.detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
			Me.detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text 'precio Bruto
			Me.detVentas.Rows(Linea - 1).Item("precioventaneto") = precioventabruto 'precio Neto con descuento
			Me.detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
			Me.detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda31.Text 'precio costo promedio
			Me.detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text 'precio ultimo costo
			Me.detVentas.Rows(Linea - 1).Item("PorIva") = Divisor 'Porcentaje de Iva
			Me.detVentas.Rows(Linea - 1).Item("PorDesc") = Dscto 'Porcentaje de Descuento
			' The commission percentage is looked up from PRODUCTOS each time a line is saved.
			Me.detVentas.Rows(Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
			Me.detVentas.Rows(Linea - 1).Item("Descuento") = Descuento 'Monto de Descuento
			Me.detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text 'Monto Exenta
			Me.detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text 'Monto Gravada
			Me.detVentas.Rows(Linea - 1).Item("Iva") = Iva 'Monto Iva
			Linea = 0
			EstadoDetalle = 0
		Else
			' Rows.Add appends at the end, so with rows numbered 1..n the new row sits at index
			' veces - 1 with Lin = n + 1.
			veces = Me.detVentas.Rows.Count + 1
			Dim dRowdt As DataRow = detVentas.NewRow
			dRowdt("Lin") = veces
			detVentas.Rows.Add(dRowdt)
			Me.detVentas.Rows(veces - 1).Item("CodProducto") = TextBox9.Tag
			Me.detVentas.Rows(veces - 1).Item("CodigoBarra") = TextBox9.Text
			Me.detVentas.Rows(veces - 1).Item("Descripcion") = TextBox10.Text & vbNewLine & frmv
			Me.detVentas.Rows(veces - 1).Item("CodMonedaProducto") = TextBox10.Tag
			Me.detVentas.Rows(veces - 1).Item("CantidadBruta") = TxtMoneda33.Text
			Me.detVentas.Rows(veces - 1).Item("CantidadMinima") = TxtMoneda35.Text
			Me.detVentas.Rows(veces - 1).Item("CantidadEnvase") = TxtMoneda35.Tag
			Me.detVentas.Rows(veces - 1).Item("Cantidad") = TxtMoneda3.Text
			Me.detVentas.Rows(veces - 1).Item("precioventabruto") = TxtMoneda4.Text 'precio Bruto
			Me.detVentas.Rows(veces - 1).Item("precioventaneto") = precioventabruto 'precio Neto con descuento
			Me.detVentas.Rows(veces - 1).Item("precioventalista") = precioventalista
			Me.detVentas.Rows(veces - 1).Item("Costopromedio") = TxtMoneda31.Text 'precio costo promedio
			Me.detVentas.Rows(veces - 1).Item("UltimoCosto") = TxtMoneda18.Text 'precio ultimo costo
			Me.detVentas.Rows(veces - 1).Item("PorIva") = Divisor 'Porcentaje de Iva
			Me.detVentas.Rows(veces - 1).Item("PorDesc") = Dscto 'Porcentaje de Descuento
			Me.detVentas.Rows(veces - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
			Me.detVentas.Rows(veces - 1).Item("Descuento") = Descuento 'Monto de Descuento
			Me.detVentas.Rows(veces - 1).Item("Exenta") = TxtMoneda5.Text 'Monto Exenta
			Me.detVentas.Rows(veces - 1).Item("Gravada") = TxtMoneda6.Text 'Monto Gravada
			Me.detVentas.Rows(veces - 1).Item("Iva") = Iva 'Monto Iva
			If sedeco <> 0 Then Me.detVentas.Rows(veces - 1).Item("SEDECO") = sedeco Else Me.detVentas.Rows(veces - 1).Item("SEDECO") = 0
		End If
		' Totals are recomputed after every insert or update.
		MakeTotales()

	End Sub

	''' <summary>
	''' The Descripcion column takes the form width minus 770 so it fills the leftover space. Rows
	''' grow to 40 pixels when package or TDJ gift data exist, so the two-line description fits.
	''' Existing styles are cleared so repeated calls do not stack, and the grid is read-only,
	''' leaving edits to CargarLinea.
	''' </summary>
	Private Sub MakeDataStyle()
		Dim diseño As New DataGridTableStyle
		diseño.MappingName = "detVentas"
		diseño.AlternatingBackColor = Color.LightGray
		diseño.AllowSorting = False

		Dim itemcol As New DataGridTextBoxColumn
		itemcol.MappingName = "Lin"
		itemcol.HeaderText = "N°"
		itemcol.Width = 30
		diseño.GridColumnStyles.Add(itemcol)

		itemcol = New DataGridTextBoxColumn
		itemcol.MappingName = "CodigoBarra"
		itemcol.HeaderText = "Producto"
		itemcol.Width = 100
		diseño.GridColumnStyles.Add(itemcol)

		itemcol = New DataGridTextBoxColumn
		itemcol.MappingName = "Descripcion"
		itemcol.HeaderText = ""
		itemcol.Width = Me.Width - 770
		diseño.GridColumnStyles.Add(itemcol)

		itemcol = New DataGridTextBoxColumn
		itemcol.MappingName = "CantidadBruta"
		itemcol.HeaderText = "Cantidad Bruta"
		itemcol.Width = 100
		itemcol.Alignment = HorizontalAlignment.Right
		diseño.GridColumnStyles.Add(itemcol)

		itemcol = New DataGridTextBoxColumn
		itemcol.MappingName = "Cantidad"
		itemcol.HeaderText = "Cantidad Neta"
		itemcol.Width = 100
		itemcol.Alignment = HorizontalAlignment.Right
		diseño.GridColumnStyles.Add(itemcol)

		itemcol = New DataGridTextBoxColumn
		itemcol.MappingName = "CantidadMinima"
		itemcol.HeaderText = "Mínimo"
		itemcol.Width = 80
		itemcol.Alignment = HorizontalAlignment.Right
		diseño.GridColumnStyles.Add(itemcol)

		itemcol = New DataGridTextBoxColumn
		itemcol.MappingName = "Precioventabruto"
		itemcol.HeaderText = "Precio"
		itemcol.Width = 80
		itemcol.Alignment = HorizontalAlignment.Right
		diseño.GridColumnStyles.Add(itemcol)

		itemcol = New DataGridTextBoxColumn
		itemcol.MappingName = "Exenta"
		itemcol.HeaderText = "Exenta"
		itemcol.Width = 80
		itemcol.Alignment = HorizontalAlignment.Right
		diseño.GridColumnStyles.Add(itemcol)

		itemcol = New DataGridTextBoxColumn
		itemcol.MappingName = "Gravada"
		itemcol.HeaderText = "Gravada"
		itemcol.Width = 100
		itemcol.Alignment = HorizontalAlignment.Right
		diseño.GridColumnStyles.Add(itemcol)

		If dtEnvase.Rows.Count > 0 Then diseño.PreferredRowHeight = 40

		If dtTDJRegalo.Rows.Count > 0 Then diseño.PreferredRowHeight = 40

		diseño.SelectionBackColor = Color.PaleGreen
		dgDetalle.ReadOnly = True
		dgDetalle.TableStyles.Clear()
		dgDetalle.TableStyles.Add(diseño)
	End Sub
	''' <summary>
	''' Resets the entry area and puts the cursor in the product box for the next line.
	''' </summary>
	Sub agregarNuevoDetalle()

		limpiarDetalle()
		TextBox9.Focus()

	End Sub
	''' <summary>
	''' MODIFICAPRECIO = 0 locks the price box. The pack-count tag and the TextBox13/TextBox19 tags
	''' are reset along with the text. EstadoDetalle is not touched here.
	''' </summary>
	Private Sub limpiarDetalle()

		If MODIFICAPRECIO = 0 Then
			TxtMoneda4.ReadOnly = True
		Else
			TxtMoneda4.ReadOnly = False

		End If

		Volcar1.BringToFront()
		Volcar2.SendToBack()

		TextBox9.Text = ""
		TextBox10.Text = ""
		TxtMoneda33.Text = ""
		TxtMoneda3.Text = ""
		TxtMoneda4.Text = ""
		TxtMoneda5.Text = ""
		TxtMoneda6.Text = ""
		TxtMoneda35.Text = ""
		TxtMoneda35.Tag = ""
		TextBox9.ReadOnly = False
		TxtMoneda3.ReadOnly = False

		TextBox13.Text = ""
		TextBox13.Tag = 0
		TextBox19.Text = ""
		TextBox19.Tag = 0
		TxtMoneda26.Text = ""
		TxtMoneda28.Text = ""
		TxtMoneda29.Text = ""
		TxtMoneda30.Text = ""
		Label21.Text = ""
		Label39.Text = ""
		vueltaregalo = 0
	End Sub

	Private Sub CargarLinea()

		' Linea must already hold the 1-based number of the row being edited.
		TextBox9.Tag = detVentas.Rows(Linea - 1).Item("CodProducto")
		TextBox9.Text = detVentas.Rows(Linea - 1).Item("CodigoBarra")
		funcion.restringeCantDecimales(TextBox9.Tag, TxtMoneda3, CANDECIMALESCANTIDAD, EmpCodigo, Me.Name)
		Dim desc As String = detVentas.Rows(Linea - 1).Item("Descripcion")
		' IndexOfAny treats vbNewLine as a set of characters, so the name is cut at the first CR
		' or LF. Rows written by MakeDataSet_06052024 include that newline.
		TextBox10.Text = desc.Substring(0, desc.IndexOfAny(vbNewLine))
		Dim CantBruta As Decimal = detVentas.Rows(Linea - 1).Item("CantidadBruta")
		Dim cantmin As Decimal = detVentas.Rows(Linea - 1).Item("CantidadMinima")
		Dim sumacantid As Decimal = detVentas.Rows(Linea - 1).Item("CantidadEnvase")
		Dim Cantidad As Decimal = detVentas.Rows(Linea - 1).Item("Cantidad")
		Dim PrecioVenta As Decimal = detVentas.Rows(Linea - 1).Item("Precioventabruto")
		Dim Exenta As Decimal = detVentas.Rows(Linea - 1).Item("Exenta")
		Dim Gravada As Decimal = detVentas.Rows(Linea - 1).Item("Gravada")

		TxtMoneda33.TextoSQL(CantBruta)
		TxtMoneda35.TextoSQL(cantmin)
		TxtMoneda35.Tag = sumacantid
		TxtMoneda3.TextoSQL(Cantidad)
		TxtMoneda4.TextoSQL(PrecioVenta)
		TxtMoneda5.TextoSQL(Exenta)
		TxtMoneda6.TextoSQL(Gravada)

		' EstadoDetalle = 2 makes the next MakeDataSet_06052024 call overwrite this row. The
		' filters limit the package and gift views to this line and product.
		EstadoDetalle = 2
		dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
		dtTDJRegalo.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
		TextBox9.ReadOnly = True

		' Non-weighable products (PESABLE = 0) get an editable quantity unless flagged TDJREGALO.
		' The two flags are raised only while focus moves, so focus handlers can tell the move
		' came from loading a line. Weighable products keep the quantity locked.
		If funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo) = 0 Then
			TxtMoneda3.ReadOnly = False

			NoForzarBajaLineaParaPoderAplicarLosDescuentos = True
			banIgnorarFocusPorStock = True
			vueltaregalo = 1

			If Principal.funcion.Validar_Tabla("ISNULL(TDJREGALO,0)", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo) = 1 Then
				TxtMoneda3.ReadOnly = True
				TextBox9.Focus()
			Else
				TxtMoneda3.Focus()
			End If
			NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
			banIgnorarFocusPorStock = False

		Else
			TxtMoneda3.ReadOnly = True
			TextBox9.Focus()
		End If

	End Sub

End Class
End Namespace
