' Handles keyboard movement, lookups, exchange rates, installment dates, branch numbering,
' printing and electronic sending for the self-invoice form. The enabled state and caption of
' cmdGrabar act as the mode flag that most handlers check before changing data. Pressing '*' in a
' code box opens Buscar_Tabla, which reports the pick through Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas; a key of 0 means nothing was chosen.
' txtSucursalCob_Validated fills the document number in TextBox4, nomImpresora and the timbrado
' fields. Printing and electronic sending read those values, so that validation must run first.
Imports Funcion
Imports System.Xml
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports System.Configuration
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class AutoFactura
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Up and Down arrows move focus between neighbouring fields. Each KeyDown handler below sets
	''' the field above and the field below for its control.
	''' </summary>
	Private Sub TxtCotizacion2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TxtMoneda1.Focus()
			Case Keys.Down
				TextBox7.Focus()
		End Select
	End Sub

	''' <summary>
	''' Each rate radio button copies its Tag into the matching rate box, but only while cmdGrabar
	''' is enabled. Browsing a saved record therefore leaves the stored rates untouched. The handler
	''' uses its own Tag whether the button was checked or unchecked.
	''' </summary>
	Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbCotizacion1Compra.CheckedChanged
		If Me.cmdGrabar.Enabled = True Then
			TxtMoneda1.Text = rbCotizacion1Compra.Tag
			TxtMoneda1.TextoText(TxtMoneda1.Text)
		End If
	End Sub
	Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbCotizacion1Venta.CheckedChanged
		If Me.cmdGrabar.Enabled = True Then
			TxtMoneda1.Text = rbCotizacion1Venta.Tag
			TxtMoneda1.TextoText(TxtMoneda1.Text)
		End If
	End Sub
	Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbCotizacion2Compra.CheckedChanged
		If Me.cmdGrabar.Enabled = True Then
			TxtMoneda2.Text = rbCotizacion2Compra.Tag
			TxtMoneda2.TextoText(TxtMoneda2.Text)
		End If
	End Sub
	Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbCotizacion2Venta.CheckedChanged
		If Me.cmdGrabar.Enabled = True Then
			TxtMoneda2.Text = rbCotizacion2Venta.Tag
			TxtMoneda2.TextoText(TxtMoneda2.Text)
		End If
	End Sub

	Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

	End Sub

	Private Sub txtmoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

	End Sub

	Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

	End Sub

	Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

	End Sub

	Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

	End Sub

	Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

	End Sub

	Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

	End Sub

	Private Sub TextBox22_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox22.TextChanged

	End Sub

	''' <summary>
	''' Runs only in new ("&amp;Grabar") or modify ("&amp;GrabarMod.") mode. TextBox5 must hold a
	''' valid voucher date, or the CDate comparison throws.
	''' </summary>
	Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

		If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then

			If TextBox22.Text = "" Then
				Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
				TextBox22.Focus()
			End If

			If IsDate(TextBox22.Text) Then
				' Writes the parsed date back as text, so the box shows the current culture's
				' short date format no matter how it was typed.
				TextBox22.Text = CDate(TextBox22.Text)

				' A date before the voucher date stops here; the count warning only moves focus.
				If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
					Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
					TextBox22.Focus()
					Exit Sub
				End If

				If NumericUpDown1.Value < 0 Then
					Mensaje("No ha definido la cantidad de cuotas")
					NumericUpDown1.Focus()
				End If

				' GeneraCuotas is reached only when the first due date parses and is not earlier
				' than the voucher date.
				GeneraCuotas()
			Else
				Mensaje("La fecha introducida no es válida")
			End If

		End If
	End Sub

	Private Sub DgCuotas_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DgCuotas.Navigate

	End Sub

	Private Sub TextBox25_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.TextChanged

	End Sub

	''' <summary>
	''' Adds up the Importe column of every detPaganza row and shows the result in TxtMoneda14. The
	''' text of that box is then compared with the invoice total in TxtMoneda12. An empty table
	''' gives 0, which matches only a zero total.
	''' </summary>
	Private Sub MakeTotalesPaganzas()
		Dim TotImportePaganza As Decimal
		Dim i As Integer
		Dim iVal1, iVal2 As Decimal

		For i = 1 To detPaganza.Rows.Count
			TotImportePaganza = TotImportePaganza + detPaganza.Rows(i - 1)("Importe")
		Next

		TxtMoneda14.Text = TotImportePaganza
		TxtMoneda14.TextoText(TxtMoneda14.Text)

		' The comparison parses the displayed text rather than the raw sum, so it sees the value
		' as TextoText left it.
		iVal1 = CDec(TxtMoneda14.Text)
		iVal2 = CDec(TxtMoneda12.Text)

		If iVal1 <> iVal2 Then
			Mensaje("la suma de los importes no coinciden con el total de la factura")
			NumericUpDown1.Focus()
		End If

	End Sub

	Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

	End Sub

	Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    ''' <summary>
    ''' HabilitarPaneles re-enables all four containers, including GroupBox4, whatever the current
    ''' total is. TxtMoneda12_TextChanged only reapplies its rule when the total text changes.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False
    End Sub

	Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged


		' A non-zero Length counts as True, so an empty box leaves GroupBox4 as it was. Otherwise
		' the payment group is enabled only for a positive total, e.g. "150" enables it and "0"
		' disables it.
		If TxtMoneda12.Text.Length Then
			If Val(TxtMoneda12.Text) > 0 Then
                GroupBox4.Enabled = True
            Else
                GroupBox4.Enabled = False
            End If
		End If

	End Sub

	Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

	End Sub

	''' <summary>
	''' Enter (13) moves on to txtFocus. '*' (42) opens the responsible-party lookup. A NUL
	''' character (0) is swallowed.
	''' </summary>
	Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)

		If KeyAscii = 13 Then
			txtFocus.Focus()
		End If

		If KeyAscii = 42 Then
			Dim DsBuscador As New DataSet

			Buscar_Tabla("RESPONSABLE", _
						 "DESRESPONSABLE", _
						 "NUMRESPONSABLE", _
						 "NUMRESPONSABLE", _
						 "", _
						 "", "", "", "", "", "", "", "", "", "", "", "")

			' The old binding is cleared before the dataset for the chosen key is loaded. The box
			' is then rebound to its NUMCODIGO column, so the text shows the chosen record.
			TextBox7.DataBindings.Clear()
			DsBuscador.Dispose()
			DsBuscador.Clear()
			DsBuscador = sentFuncion.DsRecorrerTabla("NUMRESPONSABLE", _
												   "RESPONSABLE", _
												   "NUMRESPONSABLE", _
												   Val(Campo_clave_tablas), _
												   EmpCodigo)

			TextBox7.DataBindings.Add(New Binding("Text", DsBuscador, "Table.NUMCODIGO"))
			TextBox7.Text = TextBox7.Text.Trim()

			' Marking the key handled keeps the '*' from being typed into the box.
			e.Handled = True
		End If

		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TxtMoneda2.Focus()
			Case Keys.Down
				TextBox9.Focus()
		End Select
	End Sub

	''' <summary>
	''' Checks the code only while creating a new record ("&amp;Grabar"). A Tag of 0 from
	''' Validar_Tabla means the code was not found, and focus returns to the box.
	''' </summary>
	Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
		If Me.cmdGrabar.Enabled = False Then Exit Sub
		If Me.cmdGrabar.Text = "&Grabar" Then

			TextBox7.Text = TextBox7.Text.ToUpper

			Label29.Text = ""

			TextBox7.Tag = sentFuncion.Validar_Tabla("NUMRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", TextBox7.Text, CStr(EmpCodigo))

			If TextBox7.Tag = 0 Then
				Mensaje("Codigo no existe...Verifique!!!")
				TextBox7.Focus()
			Else
				Label29.Text = sentFuncion.Descripcion_Tabla("DESRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", TextBox7.Text, EmpCodigo)
			End If
		End If
	End Sub

	Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

		Select Case e.KeyCode
			Case Keys.Up
				TextBox4.Focus()
			Case Keys.Down
				TextBox6.Focus()
		End Select

	End Sub

	Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown

		Select Case e.KeyCode
			Case Keys.Up
				TxtMoneda4.Focus()
			Case Keys.Down
				TxtMoneda6.Focus()
		End Select

	End Sub

	Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

	End Sub

	''' <summary>
	''' Both arrows in NumericUpDown1 jump to TextBox22, and both arrows in TextBox22 jump back. The
	''' two controls alternate.
	''' </summary>
	Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown

		Select Case e.KeyCode
			Case Keys.Up
				TextBox22.Focus()
			Case Keys.Down
				TextBox22.Focus()
		End Select

	End Sub

	Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown

		Select Case e.KeyCode
			Case Keys.Up
				NumericUpDown1.Focus()
			Case Keys.Down
				NumericUpDown1.Focus()
		End Select

	End Sub

	Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

	End Sub

	''' <summary>
	''' In new or modify mode, rebuilds the payment table and its grid style and resets myDataSet2.
	''' DgCuotas is then bound to detPaganza, so the installment grid starts from the freshly built
	''' table.
	''' </summary>
	Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click

		If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
			MakeTableFpago()
			MakeDataStylePaganza()
			myDataSet2 = New DataSet("detPaganza")

			DgCuotas.DataSource = detPaganza
		End If

	End Sub

	''' <summary>
	''' Product lookup joining color and size. Each row shows description, color and size joined
	''' with ' |' separators. A pick stores the key in TextBox9.Tag, the number in TextBox9 and the
	''' description in TextBox10.
	''' </summary>
	Sub buscar()
		Buscar_Tabla("PRODUCTOS P LEFT JOIN COLOR C ON P.NUMCOLOR = C.NUMCOLOR" & _
					 " LEFT JOIN TALLE T ON P.NUMTALLE = T.NUMTALLE", _
					 "RTRIM(P.DESPRODUCTO)+' |COLOR = '+RTRIM(C.DESCOLOR)+' |TALLE = '+RTRIM(T.DESTALLE)", _
					 "P.CODPRODUCTO", _
					 "CODIGOBARRA", _
					 "Buscar Productos", _
					 "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", _
					 "P.CODIGOORIGINAL", _
					 "Código Original", _
					 "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", _
					 "Ingreso", "", "", "", "", "")

		If Campo_clave_tablas <> 0 Then
			Me.TextBox9.Tag = Campo_clave_tablas
			Me.TextBox9.Text = Campo_numero_tablas
			Me.TextBox10.Text = Campo_descripcion_tablas
		End If
	End Sub

	Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click

		BuscarXNumero()

	End Sub


	Sub BuscarXNumero()

		' When ao is True, the search is limited to purchases whose voucher type has
		' CODCOMPROBANTESET = 4. Otherwise every purchase of the company is listed.
		If ao Then
			Buscar_Tabla("COMPRAS C INNER JOIN RESPONSABLE R ON C.NUMRESPONSABLE = R.NUMRESPONSABLE JOIN TIPOCOMPROBANTE TP ON TP.CODCOMPROBANTE = C.CODCOMPROBANTE", _
						 "C.NUMCOMPRA", _
						 "C.CODCOMPRA", _
						 "C.NUMCOMPRA", _
						 "Buscar Compra", _
						 " TP.CODCOMPROBANTESET = 4 AND C.CODEMPRESA =", _
						 "", "", _
						 "CONVERT(VARCHAR, C.FECHACOMPRA, 103)", _
						 "Fecha Compra", _
						 "R.DESRESPONSABLE", _
						 "Responsable", "", "", "", "", "")
		Else
			Buscar_Tabla("COMPRAS C INNER JOIN RESPONSABLE R ON C.NUMRESPONSABLE = R.NUMRESPONSABLE", _
						 "C.NUMCOMPRA", _
						 "C.CODCOMPRA", _
						 "C.NUMCOMPRA", _
						 "Buscar Compra", _
						 "C.CODEMPRESA =", _
						 "", "", _
						 "CONVERT(VARCHAR, C.FECHACOMPRA, 103)", _
						 "Fecha Compra", _
						 "R.DESRESPONSABLE", _
						 "Responsable", "", "", "", "", "")
		End If

		' On a pick, the key goes into TextBox1, the header fields are bound to that purchase, and
		' CargarDatos is set before CargarDetalle loads the detail lines.
		If Campo_clave_tablas <> 0 Then

			TextBox1.Text = Campo_clave_tablas

			AsignarDataBindsBuscar(Campo_clave_tablas)

			CargarDatos = True

			CargarDetalle()

		End If

	End Sub


	''' <summary>
	''' The maximized state and both colours are written back to ElriVo.xml beside the assembly.
	''' Only "add" entries that already exist under configuration/Usuario are updated.
	''' </summary>
	Private Sub Compras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

		Dim assem As [Assembly] = [Assembly].GetExecutingAssembly
		Dim fName As String = assem.Location
		Dim baseDir As String = fName

		baseDir = System.IO.Path.GetDirectoryName(fName)

		Dim config As New FileInfo(baseDir & "\ElriVo.xml")

		Dim xmlDoc As New System.Xml.XmlDocument

		xmlDoc.Load(config.FullName)


		Dim oNode As XmlNode

		With xmlDoc
			For Each oNode In .Item("configuration").Item("Usuario")
				If oNode.Name = "add" Then
					If oNode.Attributes.GetNamedItem("key").Value = "Compras" Then
						' Any state other than Maximized, including Minimized, is stored as "0".
						If Me.WindowState = FormWindowState.Maximized Then
							oNode.Attributes.GetNamedItem("value").Value = "1"
						Else
							oNode.Attributes.GetNamedItem("value").Value = "0"
						End If

					End If
					If oNode.Attributes.GetNamedItem("key").Value = "ComprasColor1" Then
						oNode.Attributes.GetNamedItem("value").Value = Color1
					End If
					If oNode.Attributes.GetNamedItem("key").Value = "ComprasColor2" Then
						oNode.Attributes.GetNamedItem("value").Value = Color2
					End If
				End If
			Next
		End With

		xmlDoc.Save(config.FullName)

	End Sub

	''' <summary>
	''' Recomputes the total as TxtMoneda7 + TxtMoneda8 + TxtMoneda11 − TxtMoneda10, e.g. 100 + 10 +
	''' 5 − 15 = 100. All four boxes must hold numeric text, or CDec throws.
	''' </summary>
	Private Sub TxtMoneda11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.Validated

		Dim i10, i7, i8, i11 As Decimal
		i10 = CDec(TxtMoneda10.Text)
		i7 = CDec(TxtMoneda7.Text)
		i8 = CDec(TxtMoneda8.Text)
		i11 = CDec(TxtMoneda11.Text)
		TxtMoneda12.TextoText(CStr(i7 + i8 + i11 - i10))

	End Sub

	Private Sub TxtMoneda10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda10.TextChanged

	End Sub

	Private Sub TxtMoneda11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda11.TextChanged

	End Sub

	''' <summary>
	''' Enter jumps straight to the save button. A NUL character is discarded.
	''' </summary>
	Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)

		If KeyAscii = 13 Then
			Me.cmdGrabar.Focus()
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	Private Sub TxtMoneda10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda10.KeyDown

		Select Case e.KeyCode
			Case Keys.Up
				TextBox9.Focus()
			Case Keys.Down
				TxtMoneda11.Focus()
		End Select

	End Sub

	Private Sub TxtMoneda11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda11.KeyDown

		Select Case e.KeyCode
			Case Keys.Up
				TxtMoneda10.Focus()
			Case Keys.Down
				TextBox2.Focus()
		End Select

	End Sub

	Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click

		ANULAR()

	End Sub

	''' <summary>
	''' Revalidates the collection branch first, which refreshes nomImpresora and the timbrado
	''' fields. It then prints the purchase whose key is in TextBox1; empty text gives 0 through
	''' Val.
	''' </summary>
	Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
		txtSucursalCob_Validated(Nothing, Nothing)
		imprimiAutoFacturaEle(CLng(Val(TextBox1.Text)))


	End Sub

	''' <summary>
	''' The question form is disposed on every path. A Yes answer with no printer chosen only shows
	''' a warning.
	''' </summary>
	Private Sub ImprimirComprobante()

		Dim _frmMensaje As New frmMensaje

		_frmMensaje.lblMensaje.Text = "Desea imprimir este Comprobante"

		_frmMensaje.ShowDialog()

		If _frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
			If nomImpresora = "" Then
				Mensaje("No ha seleccionado una impresora")
				_frmMensaje.Dispose()
				Exit Sub
			End If
		End If
		_frmMensaje.Dispose()
	End Sub


	Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
	End Sub

	''' <summary>
	''' KeyUp and MouseDown both run the validation logic at once, so the spinner's skip rule
	''' applies as soon as the arrows are used and not only when focus leaves.
	''' </summary>
	Private Sub NumericUpDown1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyUp
		NumericUpDown1_Validated(sender, e)
	End Sub

	Private Sub NumericUpDown1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown1.MouseDown
		NumericUpDown1_Validated(sender, e)
	End Sub

	''' <summary>
	''' Keeps the installment count from resting on 1. Moving up from 0 turns 1 into 2, and moving
	''' down (e.g. from 2) turns 1 into 0. NumeroAnterior records the accepted value for the next
	''' comparison.
	''' </summary>
	Private Sub NumericUpDown1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.Validated
		If NumericUpDown1.Value = 1 Then
			If NumeroAnterior = 0 Then
				NumericUpDown1.Value = 2
			Else
				NumericUpDown1.Value = 0
			End If
		End If
		NumeroAnterior = NumericUpDown1.Value
	End Sub

	Private Sub Label20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label20.Click

	End Sub

	Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
	End Sub

	''' <summary>
	''' Acts only when the voucher type in TextBox3.Tag has ELECTRONICO = 1. When the document is
	''' reported as received, the handler looks up its purchase by CDC in COMPRASDE and prints it.
	''' Single quotes in the CDC are doubled before being placed in the SQL text.
	''' </summary>
	Private Sub EnviarAutofacturalectronica(ByVal codAutofactura As Long)
		Dim esElectronono As Short = CShort(sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, CStr(EmpCodigo)))

		If esElectronono = 1 Then
			Dim dp As New FacturacionElectronica.AutoFacturaDE(EmpCodigo)
			Mensaje("Se esta iniciando el envio a la SET de este DE")
			AddHandler dp.ProcesarDE.DocumentoElectronicoRecibido,
			 Sub(cdc As String)
				 imprimiAutoFacturaEle(CLng(sentFuncion.ExecuteScalar("SELECT CODCOMPRA FROM COMPRASDE WHERE CDC = '" & Replace(cdc, "'", "''") & "'")))
			 End Sub
			' TextBox4 must hold at least three characters. Its first three, the leading part of
			' the number built in txtSucursalCob_Validated, are passed as the series.
			Dim serieAut As String = TextBox4.Text.Trim.Substring(0, 3)
			Dim tablaAut As DataTable = FnFE.FuncionFE.makeDataTable({"CODCOMPRA"})
			tablaAut.Rows.Add(codAutofactura)

			Dim t As New Task(New Action(
			  Sub()
				  ' Todo el proceso de Timbrado, encolado y genarcion del DE en Base de datos es sincrono (no afecta a la vista)
				  dp.generarDocXML(tablaAut, serieAut)
				  ' Pero aqui comienza el proceso asincrono (si afecta a la vista del usuario)
				  ' Envio del DE firmado y generacion de archivos Digitales (XML, PDF, etc.)
				  dp.EnviarDEFirmado(True, True)
			  End Sub))
			' RunSynchronously runs both steps on the calling thread, so this method returns only
			' after generation and the call to EnviarDEFirmado have finished.
			t.RunSynchronously()
		End If
	End Sub
	Private Sub imprimiAutoFacturaEle(ByVal codautcompra As Long)

		Dim _frmMensaje As New frmMensaje

		_frmMensaje.lblMensaje.Text = "¿Desea imprimir este Comprobante?"
		_frmMensaje.TopMost = True

		_frmMensaje.ShowDialog()

		Dim fun As New Sistema
		Dim _Informes As New SentInformes.Informes
		Dim appPath As String
		Dim existeDataSetent As String
		If _frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

			appPath = fun.AppPath(False)

			Try
				'Esto sirve para cuando el programa se lanza desde la carpeta bin...Chequear
				Dim strBin As String = appPath.Substring(appPath.Length - 3, 3)
				If strBin = "bin" Then
					appPath = appPath.Substring(0, appPath.Length - 4)
				End If
			Finally
			End Try
			existeDataSetent = appPath & "\DsBalance.xsd"
            Dim myReportedoc As New Reportes.impAutoFacturaElectronica
			myReportedoc.DataSourceConnections.Clear()
			' Builds the report data for the given purchase from the schema file, company and
			' decimal setting.
			myReportedoc.SetDataSource(_Informes.ImpAutoFacutraElectronica(existeDataSetent, EmpCodigo, EmpDescripcion, "", codautcompra, candecimales))

			' The PrintDocument is only used to test whether nomImpresora names a valid printer.
			' If it does not, the user picks one. Cancelling disposes the report and the question
			' form and prints nothing. A chosen printer is kept in nomImpresora for later prints.
			Using printDoc As New PrintDocument
				printDoc.PrinterSettings.PrinterName = nomImpresora.Trim 'no necesita seleccionar impresora el usuario
				If Not printDoc.PrinterSettings.IsValid Then
					Using dlgImpresora As New PrintDialog()
						If dlgImpresora.ShowDialog() = DialogResult.Cancel Then
							myReportedoc.Dispose()
							_frmMensaje.Dispose()
							Exit Sub
						End If
						nomImpresora = dlgImpresora.PrinterSettings.PrinterName
					End Using
				End If
			End Using
			myReportedoc.PrintOptions.PrinterName = nomImpresora.Trim
			' Prints one copy, not collated. Start and end pages of 0 print the whole report.
			myReportedoc.PrintToPrinter(1, False, 0, 0)
			myReportedoc.Dispose()

        End If
		_frmMensaje.Dispose()
	End Sub


	''' <summary>
	''' Resolves the collection branch, then the linked branch number in TextBox8, then the timbrado
	''' row. Any failure clears the branch text, Tag and label, so later steps see Tag 0.
	''' </summary>
	Private Sub txtSucursalCob_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucursalCob.Validated
		txtSucursalCob.Text = txtSucursalCob.Text.ToUpper
		lblSucursalCob.Text = ""
		txtSucursalCob.Tag = funcion.Validar_Tabla("CODSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", txtSucursalCob.Text, CStr(EmpCodigo))

		If txtSucursalCob.Tag = 0 Then
			Mensaje("Codigo no existe...Verifique!!!")
			Exit Sub
		Else
			lblSucursalCob.Text = funcion.Descripcion_Tabla("DESSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", txtSucursalCob.Text, EmpCodigo)
		End If

		TextBox8.Text = funcion.ExecuteScalar("Select max(isnull(Rtrim(NUMSUCURSAL),'')) FROM SUCURSAL WHERE CODSUCURSAL = (SELECT CODSUCURSAL FROM SUCURSAL_COB WHERE CODSUCURSALCOB = " & txtSucursalCob.Tag & ")")
		If TextBox8.Text.Trim = "" Then
			MsgBox("La Sucursal de Rendición no tiene enlazada una Sucursal para grabar este Movimiento, puede cargarlo desde 'Archivos/Sucursal Rendicion'", vbInformation)
			lblSucursalCob.Text = ""
			txtSucursalCob.Tag = 0
			txtSucursalCob.Text = ""
		Else

			TextBox8_Validated(Nothing, Nothing)

			' If TextBox8 is empty after its own validation, the branch is rejected the same way.
			If TextBox8.Text = "" Then
				lblSucursalCob.Text = ""
				txtSucursalCob.Tag = 0
				txtSucursalCob.Text = ""
			Else

				Dim Establecimiento As String = funcion.Descripcion_Tabla("ESTABLECIMIENTO", "SUCURSAL_COB", "CODSUCURSALCOB", txtSucursalCob.Tag, EmpCodigo)

				Dim PuntoExpedicion As String = funcion.Descripcion_Tabla("PUNTO_EXPEDICION", "SUCURSAL_COB", "CODSUCURSALCOB", txtSucursalCob.Tag, EmpCodigo)

				' The document number is the establishment, then the expedition point, then the
				' next sequence number padded to seven digits. For example, "001", "002" and
				' Ultimo 41 give "001002" & "0000042". PadLeft does not shorten numbers longer
				' than seven digits.
				TextBox4.Text = Establecimiento & PuntoExpedicion

				Dim Dt As DataTable = funcion.getDatosTimbrado(txtSucursalCob.Tag, TextBox3.Tag)

				If Dt.Rows.Count = 0 Then
					txtSucursalCob.Text = ""
					txtSucursalCob.Tag = 0
					lblSucursalCob.Text = ""
					Mensaje("Este tipo de comprobante no tiene un rango válido para este cobrador...")
					TextBox3.Focus()
					Exit Sub
				End If

				Dim Minimo As Object = Dt.Rows(0)("RANGO1")
				Dim Maximo As Object = Dt.Rows(0)("RANGO2")

				' The timbrado number, series, validity start, IP, branch number and printer of
				' the first row are stored in form-level fields for printing and sending.
				nrotimbrado = Dt.Rows(0)("NROTIMBRADO")
				serie = Dt.Rows(0)("SERIE")
				fechavalidez = Dt.Rows(0)("InicioValidezTimbrado")
				SucursalCobIP = Dt.Rows(0)("IP")
				SucursalCobSucursal = Dt.Rows(0)("NUMSUCURSAL")

				Dim UltimoComprobante As String = Dt.Rows(0)("Ultimo") + 1

				TextBox4.Text = TextBox4.Text & UltimoComprobante.PadLeft(7, "0"c)
				nomImpresora = Dt.Rows(0)("NOMIMPRESORA")
			End If
		End If

	End Sub

	Private Sub txtSucursalCob_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucursalCob.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)

		If KeyAscii = 13 Then
			TextBox2.Focus()
		End If

		' '*' opens the collection-branch lookup. A pick fills the Tag, the number and the label
		' directly, without the checks in txtSucursalCob_Validated.
		If KeyAscii = 42 Then
			Buscar_Tabla("SUCURSAL_COB",
						 "DESSUCURSALCOB",
						 "CODSUCURSALCOB",
						 "NUMSUCURSALCOB",
						 "Buscar Sucursal Rendicion",
						 "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> "0" Then
				txtSucursalCob.Tag = Campo_clave_tablas
				txtSucursalCob.Text = Campo_numero_tablas
				lblSucursalCob.Text = Campo_descripcion_tablas
			End If

			e.Handled = True
		End If

		If KeyAscii = 0 Then
			e.Handled = True
		End If

	End Sub

	Private Sub txtSucursalCob_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSucursalCob.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				TextBox3.Focus()
			Case Keys.Down
				TextBox2.Focus()
		End Select
	End Sub



	Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus



	End Sub


	''' <summary>
	''' Skipped when cmdGrabar is disabled. Otherwise the text returned by
	''' validacion_codigo_tabla_dependiente for TextBox8 and Label30 is shown through Mensaje.
	''' </summary>
	Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
		If Me.cmdGrabar.Enabled = False Then Exit Sub
		Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox8, Me.Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", CStr(EmpCodigo)))
	End Sub

End Class
End Namespace
