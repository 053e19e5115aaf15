/*
 * Saves, cancels, deletes and browses manual sales on this form. Grabar checks the date, the
 * voucher's validity date and the payment data. It then inserts or modifies the sale through
 * sentVentas, depending on the caption of cmdGrabar, and afterwards re-enables the form and may
 * print. Eliminar refuses to delete a sale that other tables already reference. The navigation
 * methods move the BindingContext position over dtCodigo. They call VerificarDatos first, which
 * reloads dtCodigo only while CargarDatos is true. Grabar, Cancelar and Eliminar set that flag so
 * the next navigation sees fresh data.
 */
using System;
using System.Windows.Forms;

using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Stock
{
	public partial class VentasManuales : Form
	{
		/// <summary>
		/// Validates the form, saves the sale and resets the form. Every failed check shows a
		/// message, focuses a control and returns before anything is written. The one exception is
		/// an expired or missing validity date, which only warns.
		/// </summary>
		private void Grabar()
		{

			int LOBOIVA;
			int LOBORENTA;
			int LOBOIRP;
			int NOIMPUTAS;
			string AMGFECHA = Fecha1.Text;
			int f = AMGFECHA.Length;
			
			
			
			// These four per-company flags from CONPARAMETRO are only passed on to
			// InsertarNuevoManual. ISNULL makes a missing value come back as 0. They are queried
			// before any validation, so they run even when the save is rejected.
			LOBOIVA = Conversions.ToInteger(Principal.funcion.ExecuteScalar("SELECT ISNULL(IVA_VENTAS,0) FROM CONPARAMETRO WHERE CODEMPRESA = " + " '" + Conversions.ToString(Principal.EmpCodigo) + "' " + ""));
			LOBORENTA = Conversions.ToInteger(Principal.funcion.ExecuteScalar("SELECT ISNULL(IRE_VENTAS,0) FROM CONPARAMETRO WHERE CODEMPRESA = " + "  '" + Conversions.ToString(Principal.EmpCodigo) + "' " + ""));
			LOBOIRP = Conversions.ToInteger(Principal.funcion.ExecuteScalar("SELECT ISNULL(IRP_RSP_VENTAS,0) FROM CONPARAMETRO WHERE CODEMPRESA = " + "  '" + Conversions.ToString(Principal.EmpCodigo) + "' " + ""));
			NOIMPUTAS = Conversions.ToInteger(Principal.funcion.ExecuteScalar("SELECT ISNULL(NOIMPUTA_VENTAS,0) FROM CONPARAMETRO WHERE CODEMPRESA = " + "   '" + Conversions.ToString(Principal.EmpCodigo) + "' " + ""));
			// The masked text "  /  /    " means nothing was typed, and fewer than 10 characters
			// means the date is incomplete. For example, "1/2/2024" (8 characters) is rejected.
			// The non-short-circuit | evaluates both tests.
			if (Operators.CompareString(AMGFECHA, "  /  /    ", false) == 0 | f < 10)
			{
				Mensajes("Ingrese la fecha (DD/MM/AAAA)");
				Fecha1.Focus();
			}
			else
			{
				// Both period bounds must be set to something other than "0", or the save stops
				// with focus on TextBox17. The bounds are inclusive: a date equal to PERIODO1 or
				// PERIODO2 passes.
				if (Operators.CompareString(Principal.PERIODO1, "0", false) != 0 & Operators.CompareString(Principal.PERIODO2, "0", false) != 0)
				{
					FechaPeriodo1 = Conversions.ToDate(Principal.PERIODO1);
					FechaPeriodo2 = Conversions.ToDate(Principal.PERIODO2);
					Fecha_TEMP = Conversions.ToDate(Fecha1.Text);
					if (DateTime.Compare(Fecha_TEMP, FechaPeriodo1) < 0 | DateTime.Compare(Fecha_TEMP, FechaPeriodo2) > 0)
					{
						Mensajes("La Fecha no se encuentra dentro del periodo establecido");
						Fecha1.Focus();
						return;
					}
				}
				else
				{
					Mensajes("No se cuenta con el periodo de validez de comprobantes");
					TextBox17.Focus();
					return;
				}
				//Para buscar la fecha de validez segun el comprobante y el vendedor
				validez = Principal.funcion.Descripcion_Tabla("convert(varchar,ISNULL(FECHAVALIDEZ,''),103)", "RANGOVENDEDOR", Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" CODCOMPROBANTE = ", TextBox3.Tag), " AND CODVENDEDOR")), Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
				// A result of "0" is taken to mean no validity date was found. Both that case and
				// an expired date only warn; the save still continues.
				if (Operators.CompareString(validez, "0", false) != 0)
				{
					Principal.FechaValidez = Conversions.ToString(Conversions.ToDate(validez));
					HOY = Conversions.ToDate(Fecha1.Text);
					if (DateTime.Compare(Conversions.ToDate(Principal.FechaValidez), HOY) < 0)
					{
						Mensajes("El timbrado del comprobante ya vencio");
						//No bloqueamos nada, ya cartel el mensaje y sigue nomas!!
						Label61.Text = "";
						TextBox3.Focus();
					}
				}
				else
				{
					Mensajes("El comprobante de este vendedor no tiene fecha de validez");
					TextBox3.Focus();
				}
				
				// Este procedimiento genera los registros en la tabla Cobranzas si el cliente tiene como condicion de venta CREDITO
				if (Conversions.ToDouble(TextBox13.Text) == 1)
				{
					// With no instalment rows yet, PrimerVencimiento writes the first due date
					// into TextBox22 and GeneraCuotas builds the rows from it. If TextBox22 is not
					// a valid date, only a message is shown and saving continues without
					// instalments.
					if (detCobranza.Rows.Count == 0)
					{
						PrimerVencimiento();

						if (Information.IsDate(TextBox22.Text))
						{
							TextBox22.Text = Conversions.ToString(Conversions.ToDate(TextBox22.Text));
							GeneraCuotas();
						}
						else
						{
							Mensajes("Configurar en ventas el Vencimiento de facturas");
						}
					}
					else
					{
						// Existing instalments are re-totalled first. The credit total in
						// TxtMoneda14 must equal the voucher total in TxtMoneda12 exactly, or the
						// save stops with CargarFormaPago set to 3.
						MakeTotalesCobranza2();

						decimal totalCredito = Conversions.ToDecimal(TxtMoneda14.Text);
						decimal totalComprobante = Conversions.ToDecimal(TxtMoneda12.Text);
						if (decimal.Compare(totalCredito, totalComprobante) != 0)
						{
							Mensajes("El importe total del Crédito debe coincidir con el importe total del Comprobante");
							CargarFormaPago = 3;
							RadioButton2.Focus();
							return;
						}
					}
				}
				else
				{
					// A non-credit sale must not carry instalments, so any rows and the grid
					// binding are cleared before the insert.
					detCobranza.Rows.Clear();
					DgCuotas.TableStyles.Clear();
					DgCuotas.DataSource = null;

					if (cmdCobro.Enabled)
					{
						// Both dates go through ToShortDateString, so only the calendar day is
						// compared. If the date is today, the cash box must not be closed for that
						// day ("="). If it is in the future, only users with UsuNivel 1 may go on.
						// If it is in the past, no closing may exist up to that date ("<=").
						var fechaCobro = Conversions.ToDate(Fecha1.FechaCadena);
						if (DateTime.Compare(fechaCobro, Conversions.ToDate(DateAndTime.Now.ToShortDateString())) == 0)
						{
							if (SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, Fecha1.FechaCadena, "="))
							{
								Mensajes("Atención.!!! La Caja " + Principal.NumeroCaja + " ya está cerrada el dia hoy.!");
								return;
							}
						}
						else if (DateTime.Compare(fechaCobro, Conversions.ToDate(DateAndTime.Now.ToShortDateString())) > 0)
						{
							Mensajes("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!");
							if (!(Principal.UsuNivel == 1))
							{
								TextBox5.Text = "";
								Fecha1.Focus();
								return;
							}
						}
						else
						{
							if (SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, Fecha1.FechaCadena, "<="))
							{
								Mensajes("Atención.!!! La Caja " + Principal.NumeroCaja + " ya está cerrada para esa fecha.!");
								return;
							}
						}

						// Paying more than the total is accepted, paying less is not. For example,
						// total 100 with 120 entered passes, but 80 entered stops the save and
						// opens the cash panel for more input.
						if (decimal.Compare(importeTotal, importeIngresado) > 0)
						{
							Mensajes("El importe cobrado debe ser " + "\r\n" + " mayor o igual al importe total!");
							Panel3.Visible = true;
							// The record buttons are hidden while the cash panel is shown.
							if (Panel3.Visible)
							{
								Borrar1.Visible = false;
								Borrar2.Visible = false;
								Nuevo1.Visible = false;
								Nuevo2.Visible = false;
								Volcar1.Visible = false;
								Volcar2.Visible = false;
								Zoom2.Visible = false;
								Zoom1.Visible = false;
								Copiar1.Visible = false;
								Copiar2.Visible = false;
							}
							else if (!Panel3.Visible)
							{
								Borrar1.Visible = true;
								Borrar2.Visible = true;
								Nuevo1.Visible = true;
								Nuevo2.Visible = true;
								Volcar1.Visible = true;
								Volcar2.Visible = true;
								Zoom2.Visible = true;
								Zoom1.Visible = true;
								Copiar1.Visible = true;
								Copiar2.Visible = true;
							}
							MostrarDataGridCaja();
							return;
						}
					}
				}
				int condVenta;
				// Only the RadioButton1 sale type is allowed for the generic customer. The other
				// type is refused when TextBox2.Tag equals CLIENTESGENERALES, and the customer
				// fields are cleared.
				if (RadioButton1.Checked)
				{
					condVenta = 0;
				}
				else
				{
					condVenta = 1;
					if (Conversions.ToBoolean(Operators.ConditionalCompareObjectEqual(TextBox2.Tag, Principal.CLIENTESGENERALES, false)))
					{

						// The popup is passed by ref and stored back, so WinPopup1 keeps whatever
						// instance Principal.Mensaje leaves in the variable.
						WinPopup.WinPopup iu = WinPopup1;
						Principal.Mensaje("No puede hacer una venta crédito al Cliente General", ref iu);
						WinPopup1 = iu;
						TextBox2.Tag = 0;
						TextBox2.Text = "";
						Label19.Text = "";
						TextBox2.Focus();
						return;
					}
				}
				// INSERTAR
				if (Operators.CompareString(cmdGrabar.Text, "&Grabar", false) == 0)
				{
					// The caption "&Grabar" marks a new record. The value returned is stored as
					// the sale code in TextBox1, and 0 means nothing was saved. dtFormaCobro and
					// dtCheque are passed by ref, so the call may replace them.
					TextBox1.Text = Conversions.ToString(sentVentas.InsertarNuevoManual(Conversions.ToLong(TextBox6.Tag), Principal.UsuCodigo, Principal.EmpCodigo, Conversions.ToInteger(TextBox17.Tag), Sucursal, Ip, Conversions.ToLong(TextBox2.Tag), Conversions.ToInteger(TextBox3.Tag), TextBox4.Text, TextBox4.Text, Conversions.ToDate(Fecha1.FechaCadena), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, Conversions.ToString(TxtMoneda8.Tag), Conversions.ToString(TxtMoneda11.Tag), TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, Conversions.ToInteger(TextBox7.Tag), Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, TextBox18.Text, Principal.IpMaquina, Principal.NumCaja, Conversions.ToString(vuelto), ref dtFormaCobro, ref dtCheque, dtTarjeta, dtNotaCredito, detTarjeta, detDsn, detSimcard, dtRetencion, Conversions.ToLong(TextBox39.Tag), Principal.RANGOTICKET, Principal.RANGOCOMPROBANTE, TxtMoneda12.TxtMonedaBase, Conversions.ToLong(TextBox40.Tag), NROCEL, Convert.ToInt32(codcompro), LOBOIVA, LOBORENTA, LOBOIRP, NOIMPUTAS, tim));
					if (Conversions.ToDouble(TextBox1.Text) == 0)
					{
						Mensajes("El registro no se ha grabado, vuelva a intentarlo");
						return;
					}
					else
					{
						if (Operators.CompareString(cmdGrabar.Text, "&GrabarMod.", false) != 0)
						{
							string VarEsTroll = "";
							// Reads back the number actually stored for the sale. When it differs
							// from NumeroSugerido, the message shows the real number so the user
							// does not keep the suggested one.
							VarEsTroll = Principal.funcion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODVENTA", TextBox1.Text, Conversions.ToString(Principal.EmpCodigo));
							if (Operators.CompareString(VarEsTroll, NumeroSugerido, false) != 0)
								Mensajes("Registro grabado correctamente con Número " + VarEsTroll);
							else
							{
								Mensajes("Registro grabado correctamente");
							}
						}
						else
						{
							string VarEsTroll = "";
							VarEsTroll = Principal.funcion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODVENTA", TextBox1.Text, Conversions.ToString(Principal.EmpCodigo));
							if (Operators.CompareString(VarEsTroll, NumeroSugerido, false) != 0)
								Mensajes("Registro modificado correctamente con Número " + VarEsTroll);
							else
							{
								Mensajes("Registro modificado correctamente");
							}
						}
					}
				}
				// MODIFICAR
				if (Operators.CompareString(cmdGrabar.Text, "&GrabarMod.", false) == 0)
					if (sentVentas.Modificar(Conversions.ToLong(TextBox1.Text), Principal.UsuCodigo, Principal.EmpCodigo, Conversions.ToInteger(TextBox17.Tag), detCobranza, ref dtFormaCobro, ref dtCheque, dtTarjeta, dtNotaCredito, TextBox13.Text, Conversions.ToInteger(TextBox3.Tag), Label61.Text, Conversions.ToDate(Fecha1.FechaCadena), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Conversions.ToLong(TextBox6.Tag), Conversions.ToString(vuelto), Principal.NumCaja) == -1L)
					{

						// Modificar reports success with -1. Any other value returns before the
						// form is reset.
						WinPopup.WinPopup iu = null;
						Principal.Mensaje("Registro Modificado", ref iu);
					}
					else
					{

						WinPopup.WinPopup iu = null;
						Principal.Mensaje("Registro No se Modifico", ref iu);
						return;
					}

				// Reached only after a successful save. CargarDatos = true makes the next
				// VerificarDatos reload dtCodigo so the new or changed sale can be navigated to.
				CheckBox1.Enabled = true;

				CheckBox2.Enabled = true;
				GroupBox2.Enabled = true;
				GroupBox7.Enabled = true;
				HabilitarBotones();
				cmdNuevo.Focus();
				CargarDatos = true;
				if (Operators.CompareString(cmdGrabar.Text, "&Grabar Mod.", false) == 0)
					cmdGrabar.Text = "&Grabar";
				else
				{
					actualizaDetalle = false;
					actualizaDetalle = true;
					HabilitarShow();
					// Rebinds the form to the sale code just saved, so the fields show the stored
					// record.
					AsignarDataBindsBuscar(Conversions.ToLong(TextBox1.Text));
				}


				// Printing runs only when the form's Tag is 0 and the caption is "&Grabar".
				// CheckBox2 must be checked. Otherwise the method returns, which also skips
				// enabling CmdImprimir and calling GIROSTIGO. CON and FCR vouchers additionally
				// set TipoImpresion to "Factura".
				if (Conversions.ToBoolean(Operators.ConditionalCompareObjectEqual(Tag, 0, false)))
					if (Operators.CompareString(TextBox3.Text, "CON", false) == 0 | Operators.CompareString(TextBox3.Text, "FCR", false) == 0)
					{
						TipoImpresion = "Factura";
						if (Operators.CompareString(cmdGrabar.Text, "&Grabar", false) == 0)
						{
							if (CheckBox2.Checked == false)
							{
								Mensajes("Esta factura no está habilitada para imprimirse");
								return;
							}
							else
							{
								ImprimirComprobante();
								TextBox42.Text = Conversions.ToString(1);
							}
						}
					}
					else
					{
						if (Operators.CompareString(cmdGrabar.Text, "&Grabar", false) == 0)
						{
							if (CheckBox2.Checked == false)
							{
								Mensajes("Esta factura no está habilitada para imprimirse");
								return;
							}
							else
							{
								ImprimirComprobante();
								TextBox42.Text = Conversions.ToString(1);
							}
						}
					}

				// When the form's Tag is 10, the stored sale number is shown on Panel12, and
				// cmdAceptarGrabacion takes focus.
				if (Conversions.ToBoolean(Operators.ConditionalCompareObjectEqual(Tag, 10, false)))
				{
					Label86.Text = Principal.funcion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODVENTA", TextBox1.Text, Conversions.ToString(Principal.EmpCodigo));
					Panel12.Visible = true;
					cmdAceptarGrabacion.Focus();
				}
				CmdImprimir.Enabled = true;

				GIROSTIGO();
			}
		}

		/// <summary>
		/// Finds the voucher code for COMPROBANTE and reads its printer name from DETPC. Any
		/// exception is caught and ignored, leaving IMPRESORA empty.
		/// </summary>
		public void imprimir_envio(string COMPROBANTE, string codventa)
		{
			string IMPRESORA = "";

			try
			{
				var codcomprobante = Conversions.ToString(Principal.funcion.codcomprobante(Conversions.ToInteger(COMPROBANTE)));
				IMPRESORA = Conversions.ToString(Principal.funcion.ExecuteScalar("SELECT IMPRESORA FROM DETPC WHERE CODCOMPROBANTE = " + codcomprobante));
			}
			catch (Exception ex)
			{
			}
		}
		/// <summary>
		/// Works out the instalment count and spacing from diasVencimiento, and sets the first due
		/// date to Fecha1 plus frecuencia days. For example, 20 days gives frecuencia 20 and 0
		/// instalments. 90 days gives 90/30 = 3, a whole number, so frecuencia 30 and 3
		/// instalments. 45 days gives 1.5, not whole, so frecuencia 45 and 0 instalments.
		/// </summary>
		private void PrimerVencimiento()
		{

			frecuencia = default;
			cantidadcuotas = default;

			if (diasVencimiento <= 30)
			{
				frecuencia = new decimal(diasVencimiento);
				cantidadcuotas = default;
			}
			else
			{
				// Dividing by a double keeps the fraction. That is what lets the next test tell 90
				// days (3.0) from 45 days (1.5).
				cantidadcuotas = new decimal(diasVencimiento / (double)30);
				if (decimal.Compare(Conversion.Int(cantidadcuotas), cantidadcuotas) == 0)
				{
					frecuencia = new decimal(30L);
					cantidadcuotas = Conversion.Int(cantidadcuotas);
				}
				else
				{
					frecuencia = new decimal(diasVencimiento);
					cantidadcuotas = default;
				}
			}

			NumericUpDown1.Value = cantidadcuotas;
			// The due date is always exactly one frecuencia after the sale date, so the user can
			// edit it in TextBox22 before GeneraCuotas reads it.
			TextBox22.Text = Conversions.ToString(Conversions.ToDate(Fecha1.FechaCadena).AddDays(Convert.ToDouble(frecuencia)));
		}
		/// <summary>
		/// Only a Yes answer discards the entry, resets the form and reloads dtCodigo. Focus
		/// returns to cmdNuevo in both cases.
		/// </summary>
		private void Cancelar()
		{
			if (Interaction.MsgBox("¿Realmente desea Cancelar la carga de este Comprobante?", MsgBoxStyle.YesNo | MsgBoxStyle.Question, "Ventas") == MsgBoxResult.Yes)
			{
				limpiar();
				CmdImprimir.Enabled = true;
				limpiarDetalle();
				GroupBox2.Enabled = true;
				GroupBox7.Enabled = true;
				CheckBox1.Enabled = true;
				CheckBox2.Enabled = true;
				HabilitarBotones();
				CargarDatos = true;
				VerificarDatos();
				cmdNuevo.Focus();
				HabilitarShow();
			}
		
			cmdNuevo.Focus();
		}
		/// <summary>
		/// Deletion is refused when TextBox1 is empty. It is also refused when any of five tables
		/// already references this CODVENTA. They are checked in order, RRHH payments, payments,
		/// sales ledger, accounting entry and cash box, and only the first match is reported. The
		/// Yes/No prompt appears only if all five checks pass.
		/// </summary>
		private void Eliminar()
		{
			if (Strings.Trim(TextBox1.Text).Length == 0)
				return;



			if (Principal.funcion.Maximo("CODVENTA", "FACTURAAFECTADARRHH WHERE CODVENTA = " + Conversions.ToString(Conversion.Val(TextBox1.Text)) + " ") > 0)
			{
				Mensajes("Esta venta no se puede eliminar porque ya tiene cobros aplicados en RRHH");
			}
			else if (Principal.funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " + Conversions.ToString(Conversion.Val(TextBox1.Text)) + " ") > 0)
			{
				Mensajes("Esta venta no se puede eliminar porque ya tiene cobros aplicados");
			}
			else if (Principal.funcion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " + Conversions.ToString(Conversion.Val(TextBox1.Text)) + " ") > 0)
			{
				Mensajes("Esta venta no se puede eliminar porque ya fue generado en el libro de ventas");
			}
			else if (Principal.funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " + Conversions.ToString(Conversion.Val(TextBox1.Text)) + " ") > 0)
			{
				Mensajes("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente");
			}
			else if (Principal.funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " + Conversions.ToString(Conversion.Val(TextBox1.Text)) + " ") > 0)
			{
				Mensajes("Esta venta no se puede eliminar porque ya fue ingresado en Caja");
			}
			else if (Interaction.MsgBox("¿Desea eliminar el Comprobante?", MsgBoxStyle.YesNo | MsgBoxStyle.Question, "Ventas") == MsgBoxResult.Yes)
			{
				// The sale's ESTADO, 0 or 1, is passed as the last argument of eliminar. Any other
				// state deletes nothing and shows no message. The state is read again before the
				// second check.
				if (Principal.funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Conversions.ToString(Conversion.Val(TextBox1.Text)), Conversions.ToString(Principal.EmpCodigo)) == 0L)
					if (sentVentas.eliminar(checked((long)Math.Round(Conversion.Val(TextBox1.Text))), Conversions.ToLong(TextBox17.Tag), detVentas, detCobranza, Principal.EmpCodigo, Conversions.ToLong(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, Conversions.ToLong(TextBox3.Tag), Principal.UsuCodigo, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, Conversions.ToLong(TextBox2.Tag), 0L, null))
					{
						Mensajes("Registro eliminado correctamente");
						limpiar();
						CargarDatos = true;
						VerificarDatos();
						limpiarDetalle();
					}
					else
					{
						Mensajes("El registro no se ha eliminado");
					}

				if (Principal.funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Conversions.ToString(Conversion.Val(TextBox1.Text)), Conversions.ToString(Principal.EmpCodigo)) == 1L)
					if (sentVentas.eliminar(checked((long)Math.Round(Conversion.Val(TextBox1.Text))), Conversions.ToLong(TextBox17.Tag), detVentas, detCobranza, Principal.EmpCodigo, Conversions.ToLong(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, Conversions.ToLong(TextBox3.Tag), Principal.UsuCodigo, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, Conversions.ToLong(TextBox2.Tag), 1L, null))
					{
						Mensajes("Registro eliminado correctamente");
						limpiar();
						CargarDatos = true;
						VerificarDatos();
						limpiarDetalle();
					}
					else
					{
						Mensajes("El registro no se ha eliminado");
					}
			}
		
		
			cmdNuevo.Focus();
		}
		/// <summary>
		/// Every navigation method calls VerificarDatos first, so a pending reload of dtCodigo
		/// happens before the position moves. AsignarDataBinds then fills the form from the new
		/// current row.
		/// </summary>
		public void Primero()
		{

			VerificarDatos();
			BindingContext[dtCodigo].Position = 0;
			AsignarDataBinds();
		}
		public void Siguiente()
		{

			VerificarDatos();
			// checked only guards the arithmetic. Moving past either end is handled by the
			// BindingContext's CurrencyManager, which keeps Position inside the list.
			BindingContext[dtCodigo].Position = checked(BindingContext[dtCodigo].Position + 1);
			AsignarDataBinds();
		}
		public void Anterior()
		{

			VerificarDatos();
			BindingContext[dtCodigo].Position = checked(BindingContext[dtCodigo].Position - 1);
			AsignarDataBinds();
		}
		public void Ultimo()
		{

			VerificarDatos();
			// Count - 1 selects the last row of the current dtCodigo.
			BindingContext[dtCodigo].Position = checked(BindingContext[dtCodigo].Count - 1);
			AsignarDataBinds();
		}
		/// <summary>
		/// Reloads the list of sale codes when CargarDatos is set, then clears the flag. Repeated
		/// navigation therefore reuses the loaded table instead of querying again.
		/// </summary>
		public void VerificarDatos()
		{
			//Datos Cargados
			string where;
			// A form Tag of 3 lists only GIRC and RC voucher types. Any other Tag lists every type
			// except those two.
			if (Conversions.ToBoolean(Operators.ConditionalCompareObjectEqual(Tag, 3, false)))
				where = " AND (TC.NUMTIPOCOMPRO = 'GIRC' OR TC.NUMTIPOCOMPRO = 'RC') ";
			else
			{
				where = " AND (TC.NUMTIPOCOMPRO <> 'GIRC' AND TC.NUMTIPOCOMPRO <> 'RC') ";
			}

			if (CargarDatos)
			{
				dtCodigo.Rows.Clear();
				// dtCodigo now points to a new table, so later BindingContext[dtCodigo] lookups in
				// the navigation methods work on the freshly loaded rows.
				dtCodigo = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, where).Tables[0];
				AsignarDataBinds();
				CargarDatos = false;
			}
		}
	}
}
