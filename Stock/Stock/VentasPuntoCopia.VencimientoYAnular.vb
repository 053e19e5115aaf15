' Handles card payment terms, keyboard navigation, receipt-type selection, voucher checks and
' voiding of a sale on the sales form. PrimerVencimientoTarjeta turns the day count in
' diasVencimientoTar into an installment count and a first due date, writing both to the form.
' Anular runs a fixed chain of database checks, each of which can stop the void. Electronic
' receipts also need a reason and a SET cancellation before sentVentasPunto.anular runs. On
' success the detail grid is rebuilt from myDataSet.
Imports FacturacionElectronica

Namespace stock
Partial Public Class VentasPuntoCopia
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Up to 30 days gives one payment at that many days. A longer term is split into 30-day
	''' installments only when it divides evenly: 90 gives 3 installments every 30 days, while 45
	''' gives 1.5, so it falls back to one payment at 45 days.
	''' </summary>
	Private Sub PrimerVencimientoTarjeta()
		frecuenciaTar = Nothing : cantidadcuotasTar = Nothing
		If diasVencimientoTar <= 30 Then ' un solo pago
			frecuenciaTar = diasVencimientoTar
			cantidadcuotasTar = 1
		Else ' pagos mensuales
			cantidadcuotasTar = diasVencimientoTar / 30
			If Int(cantidadcuotasTar) = cantidadcuotasTar Then
				frecuenciaTar = 30
				cantidadcuotasTar = Int(cantidadcuotasTar)
			Else
				frecuenciaTar = diasVencimientoTar
				cantidadcuotasTar = 1
			End If
		End If
		' NumericUpDown raises an exception if the count is outside its Minimum/Maximum range.
		NumericUpDown2.Value = cantidadcuotasTar
		' TextBox5 must hold a parseable date or CDate throws. Starting on the 1st of a 31-day
		' month adds one extra day: 1 January plus 31 days gives 1 February, where plain 30 days
		' would give 31 January.
		If CDate(Me.TextBox5.Text).Day = 1 Then 'vence el dia primero del prox mes
			If Date.DaysInMonth(CDate(Me.TextBox5.Text).Year, CDate(Me.TextBox5.Text).Month) = 31 Then TextBox20.Text = CDate(Me.TextBox5.Text).AddDays(frecuenciaTar + 1) Else TextBox20.Text = CDate(Me.TextBox5.Text).AddDays(frecuenciaTar)
		Else
			TextBox20.Text = CDate(Me.TextBox5.Text).AddDays(frecuenciaTar)
		End If
	End Sub

	''' <summary>
	''' Enter jumps to the second tab and focuses the accept-payment button; the integer 1 assigned
	''' to Handled converts to True.
	''' </summary>
	Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
		Select Case Asc(e.KeyChar)
			Case 13
				TabControl1.SelectedTab = TabPage2
				Me.cmdAceptaFormaCobro.Focus()

			Case 0
				e.Handled = 1
		End Select
	End Sub

	''' <summary>
	''' Up and Down arrows walk focus between the voucher field, the installment count and the due
	''' date.
	''' </summary>
	Private Sub NumericUpDown2_KeyDown(sender As Object, e As KeyEventArgs) Handles NumericUpDown2.KeyDown
		If e.KeyCode = Keys.Up Then
			TextBox31.Focus()
		ElseIf e.KeyCode = Keys.Down Then
			TextBox20.Focus()
		End If
	End Sub

	Private Sub TextBox20_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyDown
		If e.KeyCode = Keys.Up Then
			NumericUpDown2.Focus()
		ElseIf e.KeyCode = Keys.Down Then
			' Down on the last field in the chain keeps focus where it is.
			TextBox20.Focus()
		End If
	End Sub

	Private Sub NumericUpDown2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown2.KeyPress
		Select Case Asc(e.KeyChar)
			Case 13
				TextBox20.Focus()

			Case 0
				e.Handled = True
		End Select
	End Sub

	''' <summary>
	''' RadioButton2_Validated repeats this logic, so both buttons set the code and impresion only
	''' while cmdGrabar is enabled. Whichever button ends up checked decides between "FCON" and
	''' "FCRE".
	''' </summary>
	Private Sub RadioButton1_Validated(sender As Object, e As EventArgs) Handles RadioButton1.Validated
		If cmdGrabar.Enabled = True And RadioButton1.Checked = True Then
			Me.TextBox3.Text = "FCON"
			impresion = 2
		End If
		If cmdGrabar.Enabled = True And RadioButton2.Checked = True Then
			Me.TextBox3.Text = "FCRE"
			impresion = 2
		End If
	End Sub

	Private Sub RadioButton2_Validated(sender As Object, e As EventArgs) Handles RadioButton2.Validated
		If cmdGrabar.Enabled = True And RadioButton1.Checked = True Then
			Me.TextBox3.Text = "FCON"
			impresion = 2
		End If
		If cmdGrabar.Enabled = True And RadioButton2.Checked = True Then
			Me.TextBox3.Text = "FCRE"
			impresion = 2
		End If
	End Sub

	Private Sub TextBox31_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox31.Validating
		If TextBox32.Text.Trim <> "ASO" Then
			If TextBox31.Text.Trim <> "" Then
				' Voucher numbers below 100000, and non-numeric text, are rejected unless TextBox32
				' is "ASO". The field is cleared and refocused, with
				' e.Cancel left unset.
				If Not IsNumeric(TextBox31.Text.Trim) OrElse CLng(TextBox31.Text.Trim) < 100000 Then
					Mensaje("Voucher inválido")
					TextBox31.Text = ""
					TextBox31.Focus()
				End If
			End If
		End If
	End Sub

	Private Sub lblDatoComprobanteDE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblDatoComprobanteDE.LinkClicked
		' Val returns 0 for non-numeric text, so an empty sale number still opens the dialog; the
		' dialog is disposed once its modal display closes.
		With New FacturacionElectronica.DatosComprobanteDE(Val(TextBox1.Text.Trim), FacturacionElectronica.VentaDE.getDatosTabla, UsuCodigo, EmpCodigo, NumSistemas)
			.ShowDialog()
			.Dispose()
		End With
	End Sub

	Private Sub TxtMoneda9_Validated(sender As Object, e As EventArgs) Handles TxtMoneda9.Validated

	End Sub

	Private Sub txtOrdenCompra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOrdenCompra.KeyPress
		Select Case Asc(e.KeyChar)
			' Enter moves focus from the purchase-order field to TextBox7.
			Case 13
				TextBox7.Focus()
			Case 0
				e.Handled = True
		End Select
	End Sub

	''' <summary>
	''' CLng throws on non-numeric text in TextBox1. The checks run in order: already voided,
	''' payments applied, accounting entry, cash register, sales ledger. The first match shows its
	''' message and stops the void.
	''' </summary>
	Private Async Function Anular() As Task ' 22/04/2022
		If TextBox1.Text.Length > 0 Then
			Dim Cod As Long = CLng(TextBox1.Text)
			If sentFuncion.Validar_Tabla("ESTADO", "Ventas", "CODVENTA", Cod, EmpCodigo) = 1 Then
				Mensaje("Esta factura ya fue anulada")
			Else
				If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Cod & " ") > 0 Then
					Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
				Else
					If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
						Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
					Else
						If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
							Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
						Else
							If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
								Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
							Else
								' The ELECTRONICO flag of the receipt type keyed by TextBox3.Tag
								' selects the electronic path when it equals 1.
								Dim tipoComprobante As Short = CShort(sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo))
								If tipoComprobante = 1 Then ' SÓLO SI ES DE ELECTRÓNICO
									Dim estadoSet As String = sentFuncion.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & Cod & " -------", CStr(Cod), EmpCodigo).ToUpper
									' Only a RECHAZADO state blocks the void; any other state,
									' including empty, continues.
									If estadoSet = "RECHAZADO" Then
										MessageBox.Show("Este comprobante electrónico no se encuentra aprobado por la SET, por lo tanto no se puede anular. Favor verifique con el departamento de ADMINISTRACIÓN.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
										Exit Function
									End If
								End If
								' Any answer other than Yes skips straight to the final Dispose
								' without voiding.
								Dim frm As New frmMensaje
								frm.lblMensaje.Text = "Desea anular el Comprobante"

								frm.ShowDialog()

								If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
									frm.Dispose()

									If tipoComprobante = 1 Then
										' Closing the reason dialog without Yes aborts the whole
										' void.
										Dim frmMotivo As New FacturacionElectronica.frmMotivoCancelacion(0)
										frmMotivo.ShowDialog()
										If frmMotivo.DialogResult = Windows.Forms.DialogResult.Yes Then
											Dim codMotivoSET As Short = CShort(frmMotivo.cbxMotivoSET.SelectedValue)
											Dim motivoSET As String = frmMotivo.cbxMotivoSET.Text
											frmMotivo.Dispose()
											Dim CDC As String = sentFuncion.Descripcion_Tabla_SinEmpresa("CDC", "VENTASDE", "CODVENTA", TextBox1.Text)
											' Substring throws if TextBox4 holds fewer than three
											' characters.
											Dim nombreTIMBRADO = Me.TextBox4.Text.Substring(0, 3)
											' If the SET cancellation fails, only users allowed
											' the menu option named in ModuloCodigo may still void
											' locally after confirming; everyone else stops here.
											If Not Await FacturacionElectronica.Cancelacion.AnularComprobante(CDC, motivoSET, codMotivoSET, nombreTIMBRADO, FacturacionElectronica.VentaDE.getDatosTabla) Then
												ModuloCodigo = "Comprobante Elec Anulacion"
												If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) Then
													If MsgBox("No se pudo anular en la SET, desea anular este comprobante en el Sistema de todas formas?", vbQuestion + vbYesNo) = vbNo Then Exit Function
												Else
													Exit Function
												End If
											End If

										Else
											frmMotivo.Close() : frmMotivo.Dispose() : Exit Function
										End If
									End If
									' The local void receives the sale, detail and collection
									' tables, receipt type, amounts, client and date.
									If sentVentasPunto.anular(Me.TextBox1.Text, TextBox17.Tag, detVentasPunto, detCobranza, Val(TextBox3.Tag), Label65.Text, _
										   Val(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
										   Val(txtCliente.Tag), TextBox5.Text, TxtMoneda12.TxtMonedaBase, _
										   UsuCodigo, EmpCodigo) Then
										Mensaje("Comprobante anulado correctamente")
										' Success also notifies the shopping API with "AFACT". It
										' then marks CheckBox1 and rebinds the grid to the
										' refreshed detVentasPunto table after MakeDataStyle.
										Await sentAPIShopping.EnviarAPIShopping(Me.TextBox1.Text, "AFACT")
										CheckBox1.Checked = True
										MakeDataStyle()
										dgDetalle.DataSource = myDataSet.tables("detVentasPunto")
									Else
										Mensaje("El registro no se ha anulado")
									End If
								End If
								frm.Dispose()
							End If ' convehtas
						End If ' cobro
					End If ' asiento
				End If ' cobro
			End If ' anulacion
		End If
	End Function

End Class
End Namespace
