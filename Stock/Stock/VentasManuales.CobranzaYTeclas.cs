/*
 * Handles keyboard navigation, the instalment (cuotas) payment panel and the validation of the
 * document date and the seller on the manual sales form. Enter and arrow keys move focus along a
 * fixed field order, ending at btAceptar or cmdGrabar. Rows of the shared detCobranza table feed
 * the cuota editor through Linea_2 and EstadoDetalle2. MakeTotalesCobranza and btAceptar_Click
 * compare their sum in TxtMoneda14 with the invoice total in TxtMoneda12. Validating the seller in
 * TextBox7 fills TextBox4, Label61, NumeroSugerido and the shared Principal fields that saving
 * relies on.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Data;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace Stock
{
	public partial class VentasManuales : Form
	{
		
		private void TextBox22_KeyPress(object sender, KeyPressEventArgs e)
		{
			// Pressing Enter here jumps to btAceptar. The zero test only suppresses a NUL
			// character.
			var KeyAscii = (short) Strings.Asc(e.KeyChar);
			if (KeyAscii == 13)
			{
				btAceptar.Focus();
			}

			if (KeyAscii == 0)
			{
				e.Handled = true;
			}
		}
		
		private void NumericUpDown1_KeyPress(object sender, KeyPressEventArgs e)
		{
			var KeyAscii = (short) Strings.Asc(e.KeyChar);
			// Only digits, carriage return and backspace (char 8) are accepted. Any other key
			// becomes 0 and is swallowed below.
			object xValores = "0123456789\r"+(char)(8);
			if (Strings.InStr(Conversions.ToString(xValores), Conversions.ToString(Strings.Chr(KeyAscii)), Constants.vbBinaryCompare) == 0)
				KeyAscii = 0;
			else
			{
				if (KeyAscii == 13)
				{
					TextBox22.Focus();
				}

			}

			if (KeyAscii == 0)
			{
				e.Handled = true;
			}
		}
		
		private void DgCuotas_MouseUp(object sender, MouseEventArgs e)
		{
			// While cmdGrabar is disabled the form is only being viewed, so a click on the grid
			// just moves focus to cmdNuevo instead of loading a row.
			if (!cmdGrabar.Enabled)
			{
				cmdNuevo.Focus();
			}
			else
			{
				
					try
					{
						// Column 0 of the clicked row holds the cuota number stored in Linea_2.
						// Any exception is caught and ignored, such as one from a hit outside the
						// rows, so nothing is loaded in that case.
						var dgGrid = (DataGrid) sender;
						var hitTestInfo = dgGrid.HitTest(e.X, e.Y);
						Linea_2 = Conversions.ToInteger(DgCuotas[hitTestInfo.Row, 0]);
						DgCuotas.Select(hitTestInfo.Row);
						CargarLinea2();
					}
					catch (Exception exc)
					{
					}
					finally
					{
					}
				

			}
		}
		
		private void CargarLinea2()
		{
			
				// Linea_2 is 1-based, so cuota 3 is read from detCobranza row index 2.
				TxtMoneda16.Text = Conversions.ToString(detCobranza.Rows[Linea_2 - 1]["Cuota"]);
				TxtMoneda13.Text = Conversions.ToString(detCobranza.Rows[Linea_2 - 1]["Importe"]);
				TextBox25.Text = Conversions.ToString(detCobranza.Rows[Linea_2 - 1]["Vencimiento"]);
				TxtMoneda13.Focus();
				// EstadoDetalle2 = 2 marks that an existing cuota line is loaded for editing.
				// btCancelar_Click resets it to 0.
				EstadoDetalle2 = 2;
			
		}
		
		private void txtmoneda16_KeyPress(object sender, KeyPressEventArgs e)
		{
			var KeyAscii = (short) Strings.Asc(e.KeyChar);
			// Enter moves from the cuota number to the amount field.
			if (KeyAscii == 13)
			{
				TxtMoneda13.Focus();
			}

			if (KeyAscii == 0)
			{
				e.Handled = true;
			}
		}
		
		private void txtmoneda13_KeyPress(object sender, KeyPressEventArgs e)
		{
			var KeyAscii = (short) Strings.Asc(e.KeyChar);
			// Enter moves from the amount field to the due-date field.
			if (KeyAscii == 13)
			{
				TextBox25.Focus();
			}

			if (KeyAscii == 0)
			{
				e.Handled = true;
			}
		}
		
		private void btAceptar_Click(object sender, EventArgs e)
		{
			// When cmdGrabar is enabled, the panel is closed here and the sale is saved. Otherwise
			// the panel is only dismissed.
			if (cmdGrabar.Enabled)
			{
				// Validar Cobro inicial
				if (detCobranza.Rows.Count != 0)
				{
					int R;
					R = detCobranza.Rows.Count;
					decimal Im, To;
					// TxtMoneda14 holds the sum of the cuota amounts and TxtMoneda12 the invoice
					// total. Both must parse as decimals, or the conversion throws.
					Im = Conversions.ToDecimal(TxtMoneda14.Text);
					To = Conversions.ToDecimal(TxtMoneda12.Text);
					if (decimal.Compare(Im, To) != 0)
					{
						Mensajes("la suma de los importes no coinciden con el total de la factura");
						// On a mismatch CargarFormaPago becomes 2, so the block below that closes
						// the panel is skipped. Grabar still runs afterwards, because nothing here
						// returns.
						CargarFormaPago = 2;
						NumericUpDown1.Focus();
					}
					if (CargarFormaPago == 3)
					{
						Panel1.Visible = false;
						HabilitarPaneles();
						cmdGrabar.Focus();
					}

				}
				else
				{
					Panel1.Visible = false;
				}

				// Grabar runs whenever cmdGrabar is enabled, whether or not detCobranza has rows.
				Grabar();
			}
			else
			{
				Panel1.Visible = false;
				HabilitarPaneles();
				cmdNuevo.Focus();
			}
		}
		
		private void btCancelar_Click(object sender, EventArgs e)
		{
			// CargarFormaPago = 3 is the value btAceptar_Click checks before it closes the panel
			// and re-enables the header fields.
			CargarFormaPago = 3;
			Panel1.Visible = false;
			// The comparison is binary and case-sensitive, so the cuota rows and grid binding are
			// discarded only when the button caption is exactly "&Grabar".
			if (Operators.CompareString(cmdGrabar.Text, "&Grabar", false) == 0)
			{
				detCobranza.Rows.Clear();
				DgCuotas.TableStyles.Clear();
				DgCuotas.DataSource = null;
			}

			if (cmdGrabar.Enabled)
			{
				HabilitarPaneles();
				EstadoDetalle2 = 0;
			}
			else
			{
				Panel2.Enabled = true;
				cmdNuevo.Focus();
			}
		}

		
		private void RadioButton2_Click(object sender, EventArgs e)
		{
		}
		
		
		private void TextBox2_KeyDown(object sender, KeyEventArgs e)
		{
			// The KeyDown handlers in this file move focus with the Up and Down arrows to a fixed
			// neighbour field. All other keys are ignored.
			switch (e.KeyCode)
			{
				case Keys.Up:
					TxtMoneda17.Focus();
					break;
				case Keys.Down:
					TextBox7.Focus();
					break;
			}
		}
		
		
		private void TextBox3_KeyDown(object sender, KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Up:
					TextBox17.Focus();
					break;
				case Keys.Down:
					TextBox7.Focus();
					break;
			}
		}
		
		private void TextBox4_KeyDown(object sender, KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Up:
					TextBox7.Focus();
					break;
				case Keys.Down:
					Fecha1.Focus();
					break;
			}
		}
		
		private void Fecha1_Validated(object sender, EventArgs e)
		{
			// All checks run only while the form is editable, that is, while cmdGrabar is enabled.
			if (cmdGrabar.Enabled)
			{
				// A blank date is reported, but execution continues. The length check below then
				// stops it, because the text is cleared or shorter than 10.
				if (Operators.CompareString(Fecha1.FechaCadena, "", false) == 0)
				{
					Mensajes("La fecha del comprobante no puede quedar en blanco");
					Fecha1.Focus();
				}

				if (Information.IsDate(Fecha1.FechaCadena))
				{
					// The parsed date is written back through ToDate and ToString, so the text
					// takes the standard date format before the length test.
					Fecha1.Text = Conversions.ToString(Conversions.ToDate(Fecha1.FechaCadena));
				}
				else
				{
					Fecha1.Text = "";
					Fecha1.Refresh();
					Mensajes("La fecha introducida no es válida");
				}

				string Cadena = Fecha1.Text;
				int Longitud;
				Longitud = Cadena.Length;
				// The `|` operator evaluates both sides. A text such as the empty mask or
				// "1/2/2020" (length 8) is rejected with the DD/MM/AAAA prompt.
				if (Operators.CompareString(Cadena, "  /  /    ", false) == 0 | Longitud < 10)
				{
					Mensajes("Ingrese la fecha (DD/MM/AAAA)");
					Fecha1.Focus();
					return;
				}

				// Both period bounds must be set (not "0"). The date must then lie within
				// PERIODO1..PERIODO2, bounds included, or the method stops.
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
				// Looks up the validity date in RANGOVENDEDOR for the voucher type in TextBox3.Tag
				// and the seller in TextBox7.Tag. A result of "0" is treated as having no validity
				// date.
				validez = Principal.funcion.Descripcion_Tabla("convert(varchar,ISNULL(FECHAVALIDEZ,''),103)", "RANGOVENDEDOR", Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" CODCOMPROBANTE = ", TextBox3.Tag), " AND CODVENDEDOR")), Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
				if (Operators.CompareString(validez, "0", false) != 0)
				{
					Principal.FechaValidez = Conversions.ToString(Conversions.ToDate(validez));
					HOY = Conversions.ToDate(Fecha1.Text);
					// A validity date earlier than the document date means it has expired, so the
					// generated number in Label61 is cleared.
					if (DateTime.Compare(Conversions.ToDate(Principal.FechaValidez), HOY) < 0)
					{
						Mensajes("El timbrado del comprobante ya vencio");
						Label61.Text = "";
						Fecha1.Focus();
					}
				}
				else
				{
					Mensajes("El comprobante de este vendedor no tiene fecha de validez");
					Fecha1.Focus();
				}
			}
		}
		
		private void TextBox6_KeyDown(object sender, KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Up:
					Fecha1.Focus();
					break;
				case Keys.Down:
					TxtMoneda17.Focus();
					break;
			}
		}
		
		private void TextBox39_KeyDown(object sender, KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Up:
					TextBox18.Focus();
					break;
				case Keys.Down:
					TextBox3.Focus();
					break;
			}
		}
		
		private void txtCotizacion1_KeyDown(object sender, KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Up:
					TextBox6.Focus();
					break;
				case Keys.Down:
					TxtMoneda2.Focus();
					break;
			}
		}
		
		private void TxtCotizacion2_KeyDown(object sender, KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Up:
					TxtMoneda1.Focus();
					break;
				case Keys.Down:
					TextBox2.Focus();
					break;
			}
		}
		
		private void rbCotizacion1Compra_CheckedChanged(object sender, EventArgs e)
		{
			// Each rate radio button copies the rate kept in its own Tag into the matching amount
			// box, but only while the form is editable.
			if (cmdGrabar.Enabled)
			{
				TxtMoneda1.Text = Conversions.ToString(rbCotizacion1Compra.Tag);
				TxtMoneda1.TextoText(TxtMoneda1.Text);
			}
		}
		
		private void rbCotizacion1Venta_CheckedChanged(object sender, EventArgs e)
		{
			if (cmdGrabar.Enabled)
			{
				TxtMoneda1.Text = Conversions.ToString(rbCotizacion1Venta.Tag);
				TxtMoneda1.TextoText(TxtMoneda1.Text);
			}
		}
		
		private void rbCotizacion2Compra_CheckedChanged(object sender, EventArgs e)
		{
			if (cmdGrabar.Enabled)
			{
				TxtMoneda2.Text = Conversions.ToString(rbCotizacion2Compra.Tag);
				TxtMoneda2.TextoText(TxtMoneda2.Text);
			}
		}
		
		private void rbCotizacion2Venta_CheckedChanged(object sender, EventArgs e)
		{
			if (cmdGrabar.Enabled)
			{
				TxtMoneda2.Text = Conversions.ToString(rbCotizacion2Venta.Tag);
				TxtMoneda2.TextoText(TxtMoneda2.Text);
			}
		}
		
		private void TextBox22_Validated(object sender, EventArgs e)
		{
			// A blank first due date is reported but not returned on. IsDate then fails and
			// reports the invalid date as well.
			if (Operators.CompareString(TextBox22.Text, "", false) == 0)
			{
				Mensajes("La fecha del 1er. vencimiento no puede quedar en blanco");
				TextBox22.Focus();
			}
			// The due date is checked against the document date only once Fecha1 has a date.
			if (Operators.CompareString(Fecha1.FechaCadena, "", false) != 0)
			{
				if (Information.IsDate(TextBox22.Text))
				{
					if (DateTime.Compare(Conversions.ToDate(TextBox22.Text), Conversions.ToDate(Fecha1.FechaCadena)) < 0)
					{
						Mensajes("Esta fecha no puede ser menor que la fecha del comprobante");
						TextBox22.Focus();
						return;
					}

					// Only a negative count is rejected here, and execution still continues. A
					// value of 0 passes straight to GeneraCuotas.
					if (decimal.Compare(NumericUpDown1.Value, decimal.Zero) < 0)
					{
						Mensajes("No ha definido la cantidad de cuotas");
						NumericUpDown1.Focus();
					}

					GeneraCuotas();
				}
				else
				{
					Mensajes("La fecha introducida no es válida");
					TextBox22.Focus();
				}
			}
		}
		
		private void MakeTotalesCobranza()
		{
			decimal To = default;
			int p;

			int R;
			R = detCobranza.Rows.Count;
			// Adds the Importe column over all rows. For amounts 100 and 250.50, TxtMoneda14 gets
			// 350.50. An empty table gives 0.
			for (p = 1; p <= R; p++)
			{
				decimal a;
				a = Conversions.ToDecimal(detCobranza.Rows[p - 1]["Importe"]);
				To = decimal.Add(To, a);
			}

			TxtMoneda14.Text = Conversions.ToString(To);
			// The formatted total is parsed back from TxtMoneda14 below, so the comparison uses
			// the text as displayed rather than the running sum.
			TxtMoneda14.TextoSQL(TxtMoneda14.Text);
			decimal Im, N;
			Im = Conversions.ToDecimal(TxtMoneda14.Text);
			N = Conversions.ToDecimal(TxtMoneda12.Text);
			if (decimal.Compare(Im, N) != 0)
			{
				Mensajes("la suma de los importes no coinciden con el total de la factura");
				NumericUpDown1.Focus();
			}
		}

		private void MakeTotalesCobranza2()
		{
			decimal To = default;
			int n;
			
			
			int R;
			R = detCobranza.Rows.Count;
			
			// Same sum as MakeTotalesCobranza, built with late-bound addition, but without the
			// comparison against the invoice total.
			for (n = 1; n <= R; n++)
				To = Conversions.ToDecimal(Operators.AddObject(To, detCobranza.Rows[n - 1]["Importe"]));
			TxtMoneda14.Text = Conversions.ToString(To);
			TxtMoneda14.TextoText(TxtMoneda14.Text);
		}

		private void DehabilitarPaneles()
		{
			// Only Panel2 is disabled. HabilitarPaneles enables Panel2 and also each header field
			// individually.
			Panel2.Enabled = false;
		}
		
		private void HabilitarPaneles()
		{
			TextBox17.Enabled = true;
			TextBox3.Enabled = true;
			TextBox4.Enabled = true;
			TextBox6.Enabled = true;
			Fecha1.Enabled = true;
			TxtMoneda17.Enabled = true;
			TextBox2.Enabled = true;
			TextBox7.Enabled = true;
			TextBox18.Enabled = true;
			TextBox9.Enabled = true;
			TextBox10.Enabled = true;
			TextBox35.Enabled = true;
			TextBox35.Enabled = true;
			TextBox36.Enabled = true;
			TxtMoneda3.Enabled = true;
			TxtMoneda4.Enabled = true;
			TxtMoneda5.Enabled = true;
			TxtMoneda6.Enabled = true;
			Panel2.Enabled = true;
		}
		
		private void TextBox7_KeyPress(object sender, KeyPressEventArgs e)
		{
			var KeyAscii = (short) Strings.Asc(e.KeyChar);

			// When TextBox7 is read-only, neither Enter nor the search key does anything.
			if (!TextBox7.ReadOnly)
			{
				if (KeyAscii == 13)
				{
					TextBox4.Focus();
				}

				// Key 42 ('*') opens the seller search. Its result is applied only when the
				// returned key is not "0", and e.Handled keeps the '*' out of the box.
				if (KeyAscii == 42)
				{
					MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "");
					if (Operators.CompareString(MdBuscador.Campo_clave_tablas, "0", false) != 0)
					{
						TextBox7.Tag = Conversion.Val(MdBuscador.Campo_clave_tablas);
						TextBox7.Text = MdBuscador.Campo_numero_tablas;
						Label29.Text = MdBuscador.Campo_descripcion_tablas;
					}

					// The seller's phone number is fetched for whatever seller is in TextBox7.Tag,
					// even when the search was cancelled.
					NROCEL = Principal.funcion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NROCELULAR", Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
					e.Handled = true;
				}

				if (KeyAscii == 0)
				{
					e.Handled = true;
				}
			}
		}
		
		private void TextBox7_KeyDown(object sender, KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Up:
					TextBox3.Focus();
					break;
				case Keys.Down:
					TextBox4.Focus();
					break;
			}
		}
		
		private void TextBox7_Validated(object sender, EventArgs e)
		{
			string validar, validezRango;
			DateTime d;
			
			// The code check result is passed to Mensajes as is. The validity lookup here uses
			// codcompro as the voucher code, while Fecha1_Validated uses TextBox3.Tag.
			validar = Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", Principal.EmpCodigo);
			Mensajes(validar);
			
			validezRango = Principal.funcion.Descripcion_Tabla("convert(varchar,ISNULL(FECHAVALIDEZ,''),103)", "RANGOVENDEDOR", " CODCOMPROBANTE = " + Conversions.ToString(codcompro) + " AND CODVENDEDOR", Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
			if (Operators.CompareString(validezRango, "0", false) != 0)
			{
				Principal.FechaValidez = Conversions.ToString(Conversions.ToDate(validezRango));
				d = Conversions.ToDate(Fecha1.Text);
				// Processing continues only while the validity date is on or after the date in
				// Fecha1. Fecha1.Text must parse as a date here.
				if (!(DateTime.Compare(Conversions.ToDate(Principal.FechaValidez), d) < 0))
				{
					long numsucursal;
					numsucursal = Conversions.ToLong(Principal.funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "VENDEDOR", "CODVENDEDOR", Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo)));
					
					// The seller must belong to the branch in TextBox17.Tag. TextBox35 then shows
					// the branch the seller takes products from.
					if (Operators.ConditionalCompareObjectEqual(numsucursal, TextBox17.Tag, false))
					{
						TextBox35.Tag = Principal.funcion.Validar_Tabla("CODSUCURSALPRODUCTO", "VENDEDOR", "CODVENDEDOR", Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
						TextBox35.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Conversions.ToString(TextBox35.Tag), Conversions.ToString(Principal.EmpCodigo));
						
						if (cmdGrabar.Enabled & !TextBox7.ReadOnly)
						{
							// A seller Tag of 0 means no seller is selected, so the printer name
							// and number are reset instead.
							if (Conversions.ToBoolean(Operators.NotObject(Operators.CompareObjectEqual(TextBox7.Tag, 0, false))))
							{
								try
								{
									if (Principal.funcion.Validar_Tabla_cod_string("ULTIMO", "RANGOVENDEDOR", "CODCOMPROBANTE = " + Conversions.ToString(codcompro) + " AND CODVENDEDOR", Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo)))
										TextBox4.Text = Principal.funcion.Descripcion_Tabla("ULTIMO", "RANGOVENDEDOR", " CODCOMPROBANTE = " + Conversions.ToString(codcompro) + " AND CODVENDEDOR", Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
									else
										TextBox4.Text = "";

									this.Sucursal = "";
									Ip = "";
									
									if (Operators.CompareString(TextBox4.Text, "", false) != 0)
									{
										// The next number is the last one used plus 1. For
										// example, ULTIMO "44" gives "45". When no ULTIMO row
										// exists, TextBox4 stays empty and the finally block
										// reports that no range is assigned.
										TextBox4.Text = Conversions.ToString(Conversion.Val(TextBox4.Text) + 1.0);
										// For voucher types other than RANGOTICKET, Label61 holds
										// branch, issue point and number, padded to 3, 3 and 7
										// digits. Branch "1", point "2" and number 45 give
										// "0010020000045".
										if (Operators.ConditionalCompareObjectNotEqual(TextBox3.Tag, Principal.RANGOTICKET, false))
										{
											long c;
											string SUC = TextBox17.Text;
											string PTO_E, X;
											if (SUC.Trim().Length < 3)
											{
												long From;
												From = checked(3 - SUC.Trim().Length);
												for (c = 1L; c <= From; c = checked(c + 1L))
												{
													SUC = "0" + SUC;
												}
											}
											this.Sucursal = SUC;
											PTO_E = Principal.funcion.Descripcion_Tabla("PUNTOEXPEDISION", "RANGOVENDEDOR", "CODCOMPROBANTE = " + Conversions.ToString(codcompro) + " AND CODVENDEDOR", Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
											if (PTO_E.Trim().Length < 3)
											{
												long From;
												From = checked(3 - PTO_E.Trim().Length);
												for (c = 1L; c <= From; c = checked(c + 1L))
												{
													PTO_E = "0" + PTO_E;
												}
											}
											Ip = PTO_E;
											X = TextBox4.Text.Trim();
											if (X.Trim().Length < 7)
											{
												long From;
												From = checked(7 - X.Trim().Length);
												for (c = 1L; c <= From; c = checked(c + 1L))
												{
													X = "0" + X;
												}
											}
											Label61.Text = SUC + PTO_E + X;
											// The timbrado number and validity date of this range
											// are stored in Principal for use outside this method.
											Principal.NroTimbrado = Principal.funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", "CODCOMPROBANTE = " + Conversions.ToString(codcompro) + " AND CODVENDEDOR", Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
											Principal.FechaValidez = Principal.funcion.Descripcion_Tabla("convert(varchar,FECHAVALIDEZ,103)", "RANGOVENDEDOR", "CODCOMPROBANTE = " + Conversions.ToString(codcompro) + " AND CODVENDEDOR", Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
										}
										else
										{
											Label61.Text = TextBox4.Text;
										}

										// If a sale with this full number already exists for the
										// company and voucher type, the method returns. The
										// finally block below still runs on that return.
										if (Principal.funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim(), Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Conversions.ToString(Principal.EmpCodigo) + " AND CODCOMPROBANTE = ", TextBox3.Tag), " "))) > 0L)
										{
											Mensajes("Número de Comprobante ya Existe.!!!");
											return;
										}

										// A number past the range's upper bound RANGO2 clears both
										// fields. The finally block then reports it as having no
										// assigned range.
										if (Conversion.Val(TextBox4.Text) > Principal.funcion.Validar_Tabla("RANGO2", "RANGOVENDEDOR", "CODCOMPROBANTE = " + Conversions.ToString(codcompro) + " AND CODVENDEDOR", Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo)))
										{
											TextBox4.Text = "";
											Label61.Text = "";
										}
									}
								}
								catch (Exception exc)
								{
									// Any failure in the lookups resets the seller, number and
									// printer name, so the seller has to be entered again.
									Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante");
									Principal.nomImpresora = "";
									TextBox7.Tag = 0;
									TextBox7.Text = "";
									Label29.Text = "";
									TextBox4.Text = "";
								}
								finally
								{
									// This runs after every outcome of the try. An empty number
									// rejects the seller, and otherwise the number is kept in
									// NumeroSugerido.
									if (Operators.CompareString(TextBox4.Text, "", false) == 0)
									{
										Mensajes("Este comprobante no tiene un rango de número asignado");
										Principal.nomImpresora = "";
										TextBox7.Tag = 0;
										TextBox7.Text = "";
										Label29.Text = "";
										TextBox4.Text = "";
										TextBox7.Focus();
									}
									else
									{
										NumeroSugerido = TextBox4.Text;
										// An empty or "0" printer name is only reported. A named
										// printer is checked with PrinterSettings.IsValid, and the
										// name is cleared if it is not valid.
										if (Operators.CompareString(Principal.nomImpresora, "", false) == 0 | Operators.CompareString(Principal.nomImpresora, "0", false) == 0)
										{
											Mensajes("Esta maquina no tiene definida una impresora válida");
										}
										else
										{
											var @is = new PrintDocument();
											@is.PrinterSettings.PrinterName = Principal.nomImpresora;
											if (!@is.PrinterSettings.IsValid)
											{
												Mensajes("La impresora especificada no es válida");
												Principal.nomImpresora = "";
											}

											@is.Dispose();
										}
									}
								}
							}
							else
							{
								Principal.nomImpresora = "";
								TextBox4.Text = "";
							}
						}
					}
					else
					{
						Mensajes("EL vendedor no pertenece a esta sucursal");
						// Focus returns to the voucher type if it is still empty, otherwise back
						// to the seller field.
						if (Operators.CompareString(TextBox3.Text, "", false) == 0)
						{
							TextBox7.Text = "";
							TextBox3.Focus();
						}
						else
						{
							TextBox7.Text = "";
							TextBox7.Focus();
						}
					}
				}
				else
				{
					Mensajes("El timbrado ya vencio");
					// An expired timbrado clears both the voucher type and the seller, so both
					// must be chosen again.
					TextBox3.Text = "";
					TextBox7.Text = "";
					Label20.Text = "";
					Label29.Text = "";
					TextBox3.Focus();
				}
			}
			else
			{
				Mensajes("El comprobante de este vendedor no tiene fecha de validez");
				TextBox7.Focus();
			}
		}
		
		private void CheckBox1_KeyPress(object sender, KeyPressEventArgs e)
		{
			var KeyAscii = (short) Strings.Asc(e.KeyChar);
			// Enter on the checkbox goes directly to cmdGrabar.
			if (KeyAscii == 13)
			{
				cmdGrabar.Focus();
			}

			if (KeyAscii == 0)
			{
				e.Handled = true;
			}
		}
		
		private void CheckBox1_CheckedChanged(object sender, EventArgs e)
		{
			// CheckBox1 and TextBox8 mirror each other as "1" or "0", and Estado follows the box.
			// Each handler changes the other control only when the value actually changes, so the
			// two handlers stop after one round trip.
			if (CheckBox1.Checked)
			{
				TextBox8.Text = Conversions.ToString(1);
				Estado = 1;
			}
			else
			{
				TextBox8.Text = Conversions.ToString(0);
				Estado = 0;
			}
		}
		
		private void TextBox8_TextChanged(object sender, EventArgs e)
		{
			// Only a trimmed value of 1 checks the box. Any other text, including an empty one,
			// unchecks it.
			if (Conversion.Val(TextBox8.Text.Trim()) == 1.0)
				CheckBox1.Checked = true;
			else
			{
				CheckBox1.Checked = false;
			}
		}

		private void TxtMoneda17_KeyPress(object sender, KeyPressEventArgs e)
		{
			var KeyAscii = (short) Strings.Asc(e.KeyChar);
			// Enter moves from TxtMoneda17 to TextBox2.
			if (KeyAscii == 13)
			{
				TextBox2.Focus();
			}

			if (KeyAscii == 0)
			{
				e.Handled = true;
			}
		}
		
		private void TxtMoneda17_KeyDown(object sender, KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Up:
					TextBox6.Focus();
					break;
				case Keys.Down:
					TextBox2.Focus();
					break;
			}
		}
	
	}
}
