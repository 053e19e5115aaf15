' Loads a room movement into the form's header controls, resolves its client and currency, and
' drives keyboard entry across the form. A record is chosen through a lookup (Buscar) or from the
' current position of dtCodigo (AsignarDataBinds); either way its key ends up in TextBox1.Tag. The
' record is then fetched into dtDescripcion, bound to the controls, its detail is loaded, and the
' bindings are cleared so the controls keep plain values. Currency state is shared through
' TextBox3.Tag and canDecimales, and the rates depend on the date in Fecha1. KeyPress handlers
' filter characters, move focus on Enter and open lookups on '*', while KeyDown handlers move
' focus with the arrow keys.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class MovimientoHabitacion
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Opens a movement lookup that joins movements with their clients. The Tipo column is derived
	''' per row: with CODVENTA null or 0 and TIPOMOVIMIENTOHABITACION null or 0 it shows RESERVADO,
	''' with CODVENTA 0 and a nonzero type it shows HABITACION OCUPADO, and any nonzero CODVENTA
	''' shows MOVIMIENTO COBRADO.
	''' </summary>
	Private Sub Buscar()
        MdBuscador.Buscar_Tabla("MOVIMIENTOHABITACION MS INNER JOIN CLIENTES C ON MS.CODCLIENTE = C.CODCLIENTE ", "ISNULL(RTRIM(LTRIM(C.NOMBRE)), '') + '' + ISNULL(RTRIM(LTRIM(C.APELLIDO)), '')", "MS.NUMMOVIHABITACION", "C.NUMCLIENTE ", "Buscar Movimiento", "/*MS.CODMOVIHABITACION NOT IN(SELECT CODMOVIHABITACION FROM MOVIMIENTOHABITACIONDETALLE MD INNER JOIN VENTAS V ON V.CODVENTA = MD.CODVENTA) AND*/ MS.CODEMPRESA = ", "", "", " CONVERT(VARCHAR(10), FECHAMOVIMIENTO, 103)", "Fecha del Movimiento", " CASE WHEN ISNULL(CODVENTA, 0) = 0  THEN CASE WHEN ISNULL(MS.TIPOMOVIMIENTOHABITACION,0) = 0 THEN 'RESERVADO' ELSE 'HABITACION OCUPADO' END  ELSE 'MOVIMIENTO COBRADO' END ", "Tipo", "", "", "", "", "")

		' A zero key is treated as no selection, so the form keeps whatever record it already
		' shows.
		If MdBuscador.Campo_clave_tablas <> 0 Then
			TextBox1.Tag = MdBuscador.Campo_clave_tablas
			AsignarDataBindsBuscar()
		End If
	End Sub
	''' <summary>
	''' Fills the currency fields from the company's row that Predeterminada selects using the
	''' PRIORIDAD column, then derives decimals and rates from it.
	''' </summary>
	Private Sub MonedaPredeterminada()

		Try
			
			Dim dt As DataTable = New DataTable()
			dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
			
			If dt.Rows.Count <> 0 Then
				' TextBox3.Tag must be set before DecimalMoneda and MonedaCotizacion run, because
				' both read the currency code from it.
				TextBox3.Tag = dt.Rows(0)("CODMONEDA")
				TextBox3.Text = dt.Rows(0)("NUMMONEDA")
				Label6.Text = dt.Rows(0)("DESMONEDA")
				DecimalMoneda()
				MonedaCotizacion()
			Else
				' With no default currency the currency fields keep their previous contents; only
				' a message is shown.
				Mensaje("No existe una moneda predeterminada", WinPopup1)
			End If
			
		Catch ex As Exception
			Mensaje(ex.Message, WinPopup1)
			
		Finally
			
		End Try
	End Sub
	''' <summary>
	''' Loads the sale rates for the currency in TextBox3.Tag on the date in Fecha1, so a change to
	''' either one needs this method run again.
	''' </summary>
	Private Sub MonedaCotizacion()
		Dim dt As DataTable = New DataTable()
		Try
			
			dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox3.Tag, Fecha1.FechaCadena).Tables("Table")
			
			If dt.Rows.Count <> 0 Then
				' Only the first returned row is used, with COTIZACION1VENTA going to TxtMoneda1
				' and COTIZACION2VENTA going to TxtMoneda2.
				TxtMoneda1.TextoSQL(CDec(dt.Rows(0)("COTIZACION1VENTA")))
				TxtMoneda2.TextoSQL(CDec(dt.Rows(0)("COTIZACION2VENTA")))
			Else
				' When no rate row exists the two rate fields keep their old values. Only the
				' exception path below blanks them.
				Mensaje("No existe una cotización cargada para la fecha " & Fecha1.Text, WinPopup1)
			End If
			
		Catch ex As Exception
			TxtMoneda1.TextoSQL("")
			TxtMoneda2.TextoSQL("")
			Mensaje(ex.Message, WinPopup1)
		Finally
			dt.Dispose()
		End Try
	End Sub
	
	''' <summary>
	''' Reduces the currency's DECIMALES value to two cases. A value of 0 gives 0 decimals, and any
	''' other value, for example 2 or 4, gives the fixed CANDECIMALESIMPORTE. An empty currency Tag
	''' makes Val return 0.
	''' </summary>
	Private Sub DecimalMoneda()
		If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Val(TextBox3.Tag), EmpCodigo) = 0 Then
			canDecimales = 0
		Else
			canDecimales = CANDECIMALESIMPORTE
		End If
		
		' Only TxtMoneda6 receives the decimal count here. canDecimales stays set for other code
		' in the form to read.
		TxtMoneda6.TxtMonedaDecimales = canDecimales
	End Sub
	''' <summary>
	''' Removes the bindings from the header controls. It runs before new bindings are added,
	''' because WinForms throws when a second binding targets a property that is already bound. It
	''' runs again after loading, so the controls keep the pushed values without staying tied to
	''' dtDescripcion.
	''' </summary>
	Private Sub LimpiarDatabinds()
		TextBox1.DataBindings.Clear()
		TextBox2.DataBindings.Clear()
		Fecha1.DataBindings.Clear()
		TextBox3.DataBindings.Clear()
		TextBox13.DataBindings.Clear()
		TxtMoneda1.DataBindings.Clear()
		TxtMoneda2.DataBindings.Clear()
		
		Label2.DataBindings.Clear()
		Label6.DataBindings.Clear()
		
		
		Fecha1.Refresh()
	End Sub
	''' <summary>
	''' Loads the record at the current position of dtCodigo. Unlike AsignarDataBindsBuscar, it
	''' reloads the detail only when actualizaDetalle is True, and it reports errors instead of
	''' letting them escape.
	''' </summary>
	Private Sub AsignarDataBinds()
        Try
			LimpiarDatabinds()
			' This binding has to come first: it pushes CODMOVIHABITACION from dtCodigo into
			' TextBox1.Tag, and the next fetch reads that Tag.
			TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODMOVIHABITACION"))
			dtDescripcion.Rows.Clear()
			' The fetch replaces dtDescripcion with a new table. The header bindings below are
			' built against that new table.
			dtDescripcion = sentMovimiento.DsRecorrerMovimiento(Val(TextBox1.Tag))
			
			TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMOVIHABITACION"))
			TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
			TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
			Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))
			Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAMOVI"))
			TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
			TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
			Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            ' TIPO is used directly as the list index, so its stored values must follow the order
            ' of ComboBox1's items. If the table is empty, Rows(0) throws and the Catch handles
            ' it.
            ComboBox1.SelectedIndex = dtDescripcion.Rows(0)("TIPO")
			' This runs after the CODMONEDA binding has filled TextBox3.Tag, so the decimals
			' follow the loaded record's currency.
			DecimalMoneda()

			TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
			TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
			
			If actualizaDetalle = True Then
				CargarDetalle()
				TxtMoneda5.Text = ""
			End If
			' After this clear, the controls hold the values of the first row as plain text and
			' tags.
			LimpiarDatabinds()
			
			' The unbound rate text is passed back through TextoSQL, the same entry point
			' MonedaCotizacion uses for rates read from the database.
			TxtMoneda1.TextoSQL(TxtMoneda1.Text)
			TxtMoneda2.TextoSQL(TxtMoneda2.Text)
			
		Catch ex As Exception
			' Errors are reported only when dtCodigo has rows. With an empty dtCodigo the failure,
			' such as Rows(0) on an empty table, is ignored silently.
			If dtCodigo.Rows.Count <> 0 Then Mensaje(ex.Message, WinPopup1)
			
		End Try
	End Sub
	
	''' <summary>
	''' Same load as AsignarDataBinds, but the key in TextBox1.Tag was already set by Buscar instead
	''' of coming from a binding. It also always reloads the detail, unlocks TxtMoneda5, and has no
	''' Try, so errors reach the caller of Buscar.
	''' </summary>
	Private Sub AsignarDataBindsBuscar()
		LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
		dtDescripcion = sentMovimiento.DsRecorrerMovimiento(Val(TextBox1.Tag))

		TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMOVIHABITACION"))
		TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
		TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
		Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAMOVI"))
		TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
		TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
		Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
		DecimalMoneda()
		TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
		TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        ' Throws on an empty result, because no Try surrounds this method.
        ComboBox1.SelectedIndex = dtDescripcion.Rows(0)("TIPO")
        TxtMoneda5.ReadOnly = False
		
        CargarDetalle()

        TxtMoneda5.Text = ""
		LimpiarDatabinds()
		
		
		
		TxtMoneda1.TextoSQL(TxtMoneda1.Text)
		TxtMoneda2.TextoSQL(TxtMoneda2.Text)
	End Sub

    ''' <summary>
    ''' Opens the client dialog with the current client number filled in. The shared lookup key is
    ''' reset first, so a stale value from an earlier search is not taken as a selection.
    ''' </summary>
    Public Sub CargarCliente()
        Dim recorreClientes As New ClienteMostrador
        Dim objFuncion As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        recorreClientes.TextBox2.Text = TextBox2.Text
        recorreClientes.TextBox4.Focus()
        recorreClientes.ShowDialog()

        If recorreClientes.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = recorreClientes.TextBox2.Text.Trim
            ' Setting Text in code does not raise Validated, so the handler is called directly to
            ' resolve the client code and name.
            TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Focus()
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        recorreClientes.Dispose()
    End Sub

    ''' <summary>
    ''' Accepts only digits, Enter and Backspace, using its own character list instead of
    ''' StringCadena. Enter moves focus, and because it is not marked handled, the key still passes
    ''' on to the control.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim cara As Short = Asc(e.KeyChar)

        Dim Cadena As String = "0123456789" & vbCr & vbBack

        ' InStr returns 0 when the character is not in the list, and that key is then discarded.
        If InStr(Cadena, Chr(cara)) = 0 Then
            ' Si el carácter no está en la Cadena, se anula la entrada
            cara = 0
        Else
            ' Si se presiona la tecla Entrar, se simula la tecla tabulador
            If cara = 13 Then
                TextBox2.Focus()
            End If
        End If

        ' Si cara = 0, se deja de procesar el carácter del teclado
        If cara = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filters keys against StringCadena before anything else. The '+' (43) and '*' (42) shortcuts
    ''' below only work if StringCadena contains those characters, and both are swallowed so they
    ''' never appear in the text.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
		Dim cara As Short = Asc(e.KeyChar)
		
		If InStr(StringCadena, Chr(cara)) = 0 Then
			
			cara = 0
		Else
			
			If cara = 13 Then
				Fecha1.Focus()
			End If
			
			' The client dialog opens only while the field is editable.
			If cara = 43 And TextBox2.ReadOnly = False Then
				CargarCliente()
				cara = 0
			End If
			
			If cara = 42 And TextBox2.ReadOnly = False Then
				' Searches clients by the expression APELLIDO plus NOMBRE, the same format
				' TextBox2_Validated shows in Label2.
				MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "")

                ' The code, number and name come straight from the lookup, so TextBox2_Validated
                ' is not needed on this path.
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label2.Text = MdBuscador.Campo_descripcion_tablas
				End If
				cara = 0
			End If
			
		End If
		If cara = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' No character filter is applied here. Enter moves focus to the currency, and '*' shows the
	''' date control's own message.
	''' </summary>
	Private Sub Fecha1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
		Dim cara As Short = Asc(e.KeyChar)
		
		If cara = 13 Then
			TextBox3.Focus()
		End If
		
		If cara = 42 Then
			Mensaje(Fecha1.Mensaje, WinPopup1)
		End If
	End Sub

    ''' <summary>
    ''' Enter skips over the rate fields to TextBox4. A '*' selection sets only the code, number and
    ''' name; decimals and rates are recomputed when TextBox3_Validated runs on leaving the field.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
		Dim cara As Short = Asc(e.KeyChar)
		
		If InStr(StringCadena, Chr(cara)) = 0 Then
			
			cara = 0
		Else
			
			If cara = 13 Then
				TextBox4.Focus()
			End If
			
			If cara = 42 And TextBox3.ReadOnly = False Then
				MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
				
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = MdBuscador.Campo_clave_tablas
                    TextBox3.Text = MdBuscador.Campo_numero_tablas
                    Label6.Text = MdBuscador.Campo_descripcion_tablas
				End If
				cara = 0
			End If
			
		End If
		If cara = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Enter moves through the rate fields in order, TxtMoneda1, then TxtMoneda2, then TextBox4.
	''' </summary>
	Private Sub TxtMoneda1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
		Dim cara As Short = Asc(e.KeyChar)
		
		If InStr(StringCadena, Chr(cara)) = 0 Then
			cara = 0
		Else
			
			If cara = 13 Then
                TxtMoneda2.Focus()
			End If
			
		End If
		
		If cara = 0 Then
			e.Handled = True
		End If
	End Sub

    Private Sub TxtMoneda2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim cara As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(cara)) = 0 Then
            cara = 0
        Else

            If cara = 13 Then
                TextBox4.Focus()
            End If

        End If

        If cara = 0 Then
            e.Handled = True
        End If
    End Sub

	''' <summary>
	''' Enter on an empty room field ends entry: focus goes to save when it is enabled and the
	''' detail has rows, otherwise to new. With a value present, the Validated handler is called
	''' directly, with Nothing arguments, before focus moves on.
	''' </summary>
	Private Sub TextBox4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
		Dim cara As Short = Asc(e.KeyChar)
		
		If InStr(StringCadena, Chr(cara)) = 0 Then
			
			cara = 0
		Else
			
			If cara = 13 Then
				If TextBox4.Text.Trim = "" Then
					If cmdGrabar.Enabled = True And dtDetalle.Rows.Count <> 0 Then
						cmdGrabar.Focus()
					Else
						cmdNuevo.Focus()
					End If
				Else
					TextBox4_Validated(Nothing, Nothing)
					TextBox16.Focus()
				End If
			End If
			
			If cara = 42 Then
				' Lists only products flagged PRODUCTOHABITACION = 1 for the company, joined with
				' their room state. The barcode is the visible number and Campo1_clave fills
				' TextBox5.
				MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN ESTADOHABITACION EH ON P.CODESTADOHABITACION = EH.CODESTADOHABITACION ", "RTRIM(LTRIM(OBSERVACION))", "CODPRODUCTO", "CODIGOBARRA", "Buscar Habitacion", " ISNULL(PRODUCTOHABITACION, 0) = 1 AND P.CODEMPRESA = ", "", "", "LTRIM(RTRIM(ISNULL(DESPRODUCTO, '')))", "OBS", "ISNULL(DESESTADOHABITACION, '')", "Estado", "", "", "", "", "")

                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = MdBuscador.Campo_clave_tablas
                    TextBox4.Text = MdBuscador.Campo_numero_tablas
                    TextBox5.Text = MdBuscador.Campo1_clave
				End If
				cara = 0
			End If
			
			
		End If
		
		If cara = 0 Then
			e.Handled = True
		End If
	End Sub

    ''' <summary>
    ''' Enter leads to TxtMoneda4 only when UsuNivel is 1. At any other level it skips TxtMoneda4
    ''' and goes to Fecha2.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim cara As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(cara)) = 0 Then
            cara = 0
        Else
            If cara = 13 Then
                If UsuNivel = 1 Then
                    TxtMoneda4.Focus()
                Else
                    Fecha2.Focus()
                End If
            End If
        End If

        If cara = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim cara As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(cara)) = 0 Then
            cara = 0
        Else
            If cara = 13 Then
                Fecha2.Focus()
            End If
        End If

        If cara = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A '*' selection sets only the IVA code and number; no description label is filled.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim cara As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(cara)) = 0 Then
            cara = 0
        Else
            If cara = 13 Then
                TxtMoneda5.Focus()
            End If
            If cara = 42 Then
                MdBuscador.Buscar_Tabla("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar Iva", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox7.Tag = MdBuscador.Campo_clave_tablas
                    TextBox7.Text = MdBuscador.Campo_numero_tablas
                End If
                cara = 0
            End If
        End If

        If cara = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves the field only once FechaCadena is not empty. An empty date keeps the focus
    ''' here. Fecha3 has no such check.
    ''' </summary>
    Private Sub Fecha2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim cara As Short = Asc(e.KeyChar)

        If cara = 13 Then
            If Fecha2.FechaCadena <> "" Then
                TextBox6.Focus()
            End If
        End If

        If cara = 42 Then
            Mensaje(Fecha2.Mensaje, WinPopup1)
        End If
    End Sub

    Private Sub Fecha3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If cara = 13 Then
            TextBox6.Focus()
        End If
        If cara = 42 Then
            Mensaje(Fecha3.Mensaje, WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Enter adds the detail line through AgregarDetalle and is swallowed, so it never reaches the
    ''' text box.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(cara)) = 0 Then
            cara = 0
        Else

            If cara = 13 Then
                AgregarDetalle()
                cara = 0
            End If
        End If
        If cara = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow handlers form a focus chain. Down runs from TextBox1 through TextBox2, Fecha1 and
    ''' TextBox3 to TextBox4, then TextBox16. Another segment runs TxtMoneda3, Fecha2, Fecha3,
    ''' TextBox6, then wraps to TextBox2. Each handler marks the key handled after moving focus.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down jumps straight to TextBox4 without passing through the rate fields, matching the Enter
    ''' path in TextBox3_KeyPress.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda3_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda4_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha3_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps to TextBox2, not TextBox1, matching Up from TextBox2, which returns here.
    ''' </summary>
    Private Sub Textbox6_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Resolves the typed client number only while cmdGrabar is enabled. Validar_Tabla returns the
    ''' matching CODCLIENTE for the company, and a result of 0 means the number does not exist.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox2.Validated
		
		If cmdGrabar.Enabled Then
			If TextBox2.Text <> "" Then
				TextBox2.Tag = (sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo))
				' On an unknown number the name is cleared and focus returns to the field, so the
				' Tag stays 0 until a valid client is entered.
				If TextBox2.Tag = 0 Then
					
					Mensaje("Codigo no existe...Verifique!!!")
					Label2.Text = ""
					TextBox2.Focus()
				Else
					' CLng turns the Tag into a number before it is concatenated into the query,
					' and the name uses the same APELLIDO NOMBRE format as the lookup.
					Label2.Text = sentFuncion.ExecuteScalar("SELECT LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)) FROM CLIENTES WHERE CODCLIENTE = " & CLng(TextBox2.Tag) & "")
				End If
			Else
				' An empty client number is refused the same way, with focus sent back to the
				' field.
				Mensaje("Debe cargar un Cliente")
				TextBox2.Focus()
			End If
		End If
	End Sub

    ''' <summary>
    ''' Shows the date control's message each time the field is validated.
    ''' </summary>
    Private Sub Fecha1_Validated(sender As System.Object, e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    ''' <summary>
    ''' The shared validator receives cmdGrabar, TextBox3 and Label6, and its returned text is shown
    ''' as a message. Afterward, a filled code recomputes decimals and rates, while an empty one
    ''' falls back to the default currency.
    ''' </summary>
    Private Sub TextBox3_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox3.Validated
		Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label6, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)

        If TextBox3.Text.Trim <> "" Then
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If

    End Sub
	
End Class
End Namespace
