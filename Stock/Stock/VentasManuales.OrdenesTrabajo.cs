/*
 * Loads a sale's detail lines from an existing work order (TextBox39) or an ACR transfer
 * (TextBox40) and replays each one through the form's own entry handlers. For every line it fills
 * the product code, quantity and branch fields, then calls the same Validated and GotFocus
 * handlers a user would trigger. Data passes between these steps through shared form state (dt,
 * control Tags, CantidadAux1, RetornarPrioridad, ASR, MostrarPaneles), so the calls must keep
 * their order. After ACR lines are added, card, SIM and ESN sub-details are attached to each
 * matching line. The file also gates printing and reprint records, captures reference numbers for
 * giros and receipts, and holds a popup helper.
 */
using System;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Stock
{
	public partial class VentasManuales : global::System.Windows.Forms.Form
	{
		/// <summary>
		/// Validates the ACR number typed in TextBox40 and, when it is usable, unlocks the entry
		/// controls and loads its lines through ObtenerDatosASR.
		/// </summary>
		private void TextBox40_Validated(object sender, global::System.EventArgs e)
		{
			// Any existing detail line blocks the load, so ACR lines are never mixed with lines
			// already entered; the input is cleared and focus returns to the product field.
			if (detVentas.Rows.Count > 0)
			{
				string Mensaje = "El detalle de Ventas ya contiene Lineas...Verifique!!!";
				global::WinPopup.WinPopup ventanaspop = default;
				Principal.Mensaje(Mensaje, ref ventanaspop);
				TextBox40.Text = "";
				TextBox9.Focus();
				return;
			}

			// A work order number in TextBox39 takes priority: focus jumps to cmdGrabar and the
			// ACR number is not looked up at all.
			if (TextBox39.Text.Trim().Length > 0)
			{
				cmdGrabar.Focus();
			}
			else if (TextBox40.Text.Trim().Length > 0)
			{
				// The extra condition passed here also requires ASR = 1, so only transfers flagged
				// that way match. The Tag holds the CODTRANSFERENCIA found, and 0 means no match,
				// as the next comparison assumes.
				TextBox40.Tag = Principal.funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox40.Text, $"{Principal.EmpCodigo} AND ASR = 1 ");
				if (Operators.ConditionalCompareObjectEqual(TextBox40.Tag, 0, false))
				{
					Mensajes($"Número de ACR no existe  {Label31.Text}");
					TextBox40.Text = "";
					TextBox40.Focus();
					DesBloquearControles();
				}
				else if (Conversions.ToLong(Principal.funcion.Maximo("CODVENTA", Conversions.ToString($"VENTASASR WHERE CODTRANSFERENCIA = {TextBox40.Tag}"))) > 0L)
				{
					// Maximo runs again so Descripcion_Tabla can turn that CODVENTA into the
					// NUMVENTA shown to the user.
					Mensajes($"Número de ACR ya se encuentra en la Factura Nº {Principal.funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Conversions.ToString(Principal.funcion.Maximo("CODVENTA", Conversions.ToString($"{"VENTASASR WHERE CODTRANSFERENCIA = "}{TextBox40.Tag}"))), Conversions.ToString(Principal.EmpCodigo))}");
					TextBox40.Text = "";
					TextBox40.Focus();
					DesBloquearControles();
				}
				else
				{
					DesBloquearControles();
					ObtenerDatosASR();
				}
			}
			else
			{
				// An empty box resets the Tag to 0, which makes ObtenerDatosASR return at once.
				TextBox40.Tag = 0;
				TextBox9.Focus();
			}
		}

		/// <summary>
		/// Loads the work order rows into the shared dt, then either locks the entry controls and
		/// replays the lines, or reports that the order has no data.
		/// </summary>
		private void ObtenerDatosOT()
		{
			if (Operators.ConditionalCompareObjectEqual(TextBox39.Tag, 0, false))
			{
				return;
			}

			dt = new global::System.Data.DataTable();
			dt.Rows.Clear();
			// The fresh DataTable above is replaced by the table CargarOT returns, so dt always
			// holds this query's rows.
			dt = sentVentas.CargarOT(Conversions.ToLong(TextBox39.Tag), Principal.EmpCodigo);
			if (dt.Rows.Count == 0)
			{
				Mensajes($"La O.T. Nº {TextBox39.Text} no tiene datos Cargados");
				DesBloquearControles();
				TextBox39.Focus();
			}
			else
			{
				// Controls are locked before the replay so the user cannot edit fields while the
				// handlers fill them in code.
				BloquearControles();
				EnlazarDatosOT();
			}
		}

		/// <summary>
		/// Works like ObtenerDatosOT, but for the ACR. On success only TextBox35 is made read-only,
		/// because CargarASR sets the branch from the transfer for every line.
		/// </summary>
		private void ObtenerDatosASR()
		{
			if (Operators.ConditionalCompareObjectEqual(TextBox40.Tag, 0, false))
			{
				return;
			}

			dt = new global::System.Data.DataTable();
			dt.Rows.Clear();
			dt = sentVentas.CargarASR(Conversions.ToLong(TextBox40.Tag), Principal.EmpCodigo);
			if (dt.Rows.Count == 0)
			{
				Mensajes($"ACR Nº {TextBox40.Text} no tiene datos Cargados");
				DesBloquearControles();
				TextBox40.Focus();
			}
			else
			{
				TextBox35.ReadOnly = true;
				EnlazarDatosASR();
			}
		}

		/// <summary>
		/// Copies the customer from dt into TextBox2 (Tag and Text) and Label19, then adds the
		/// labour line followed by the material lines.
		/// </summary>
		private void EnlazarDatosOT()
		{
			TextBox2.DataBindings.Clear();
			Label19.DataBindings.Clear();
			TextBox2.DataBindings.Add(new global::System.Windows.Forms.Binding("Tag", dt, "CODCLIENTE"));
			TextBox2.DataBindings.Add(new global::System.Windows.Forms.Binding("Text", dt, "NUMCLIENTE"));
			Label19.DataBindings.Add(new global::System.Windows.Forms.Binding("Text", dt, "CLIENTE"));
			// The bindings are cleared right after being added. The values taken from dt's current
			// row stay in the controls, but the controls stop following the table.
			TextBox2.DataBindings.Clear();
			Label19.DataBindings.Clear();
			BuscarManoObra();
			BuscarPedidosMateriales();
		}

		private void EnlazarDatosASR()
		{
			CargarASR();
		}

		/// <summary>
		/// Adds one labour line for the work order. sender and e stay null and are passed to
		/// handlers as if the user had edited each field.
		/// </summary>
		private void BuscarManoObra()
		{
			global::System.Data.SqlClient.SqlDataReader objDr = default;
			object sender = default;
			global::System.EventArgs e = default;
			// Runs the customer validation first, so the customer just copied from dt applies
			// before any line is added.
			TextBox2_Validated(RuntimeHelpers.GetObjectValue(sender), e);
			objDr = sentVentas.ObtenerManoObra(Conversions.ToLong(TextBox39.Tag));
			if (objDr.HasRows)
			{
				// The product code becomes the barcode of the product whose code is
				// Principal.MANOOBRA, with a fixed quantity of 1.
				TextBox9.Text = Conversions.ToString(Principal.funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Conversions.ToString(Principal.MANOOBRA), Conversions.ToString(Principal.EmpCodigo)));
				CantidadAux1 = 1m;
				RetornarPrioridad = Conversions.ToLong(TextBox14.Tag);
				// Only the first row is read; its IMPORTE is the labour amount used by the later
				// handlers.
				objDr.Read();
				ImporteManoOBra = Conversions.ToDecimal(objDr["IMPORTE"]);
				// The reader is closed before the handler chain and before the early return, so a
				// zero amount leaves no open reader.
				objDr.Close();
				if (decimal.Compare(ImporteManoOBra, 0m) == 0)
				{
					Mensajes($"La O.T. nro {TextBox39.Text} no  tiene Importe Cargado...");
					TextBox9.Text = "";
					TextBox39.Focus();
					DesBloquearControles();
					return;
				}

				// Order matters: product, then quantity, then the TextBox36, TextBox35 and amount
				// handlers, and only then the two txtFocus calls that add the line.
				TextBox9_Validated(RuntimeHelpers.GetObjectValue(sender), e);
				TxtMoneda3.Text = "1.00";
				TxtMoneda3.TextoSQL(TxtMoneda3.Text);
				TextBox36_Validated(RuntimeHelpers.GetObjectValue(sender), e);
				TextBox35_Validated(RuntimeHelpers.GetObjectValue(sender), e);
				TxtMoneda3_Validated(RuntimeHelpers.GetObjectValue(sender), e);
				txtmoneda4_Validated(RuntimeHelpers.GetObjectValue(sender), e);
				YaMostroPrimerPanel = true;
				// The text set just before each txtFocus_GotFocus call is the only thing that
				// differs between the two calls.
				txtFocus.Text = "linea";
				txtFocus_GotFocus(RuntimeHelpers.GetObjectValue(sender), e);
				txtFocus.Text = "agregarNuevoDetalle()";
				txtFocus_GotFocus(RuntimeHelpers.GetObjectValue(sender), e);
				// With RadioButton1 checked, focus moves to cmdCobro; otherwise Panel1 is shown.
				if (RadioButton1.Checked)
				{
					cmdCobro.Focus();
				}
				else
				{
					Panel1.Visible = true;
				}
			}
			else
			{
				objDr.Close();
			}
		}

		/// <summary>
		/// Adds one line for each material requested on the work order, reduced by the amount
		/// already returned.
		/// </summary>
		private void BuscarPedidosMateriales()
		{
			global::System.Data.SqlClient.SqlDataReader objDr = default;
			object sender = default;
			global::System.EventArgs e = default;
			decimal LoDevuelto = default;
			TextBox2_Validated(RuntimeHelpers.GetObjectValue(sender), e);
			objDr = sentVentas.ObtenerPedidosMateriales(Conversions.ToLong(TextBox39.Tag));
			if (!objDr.HasRows)
			{
				objDr.Close();
				return;
			}

			try
			{
				while (objDr.Read())
				{
					TextBox9.Text = Conversions.ToString(Principal.funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Conversions.ToString(objDr["CODPRODUCTO"]), Conversions.ToString(Principal.EmpCodigo)));
					CantidadAux1 = Conversions.ToDecimal(objDr["CANTIDAD"]);
					RetornarPrioridad = Conversions.ToLong(TextBox14.Tag);
					TextBox9_Validated(RuntimeHelpers.GetObjectValue(sender), e);
					TxtMoneda3.Text = Conversions.ToString(objDr["CANTIDAD"]);
					// Looks up the total quantity of this product already returned against this
					// material order (OTDEVOLUCIONCABECERA/DETALLE). ISNULL makes it 0 when there
					// are no returns.
					LoDevuelto = Conversions.ToDecimal(Principal.funcion.Descripcion_Tabla("'') AS NADA, ISNULL(SUM(DD.CANTIDAD),0", "OTDEVOLUCIONCABECERA DC, OTDEVOLUCIONDETALLE DD ", Conversions.ToString($"{"DD.CODPRODUCTO = "}{objDr["CODPRODUCTO"]}{" AND DC.CODOTPEDIDO = "}{objDr["CODOTPEDIDO"]}{" AND DC.CODOTDEVOLUCION = DD.CODOTDEVOLUCION  "}{" AND DC.CODEMPRESA = "}{Principal.EmpCodigo}{"----"}"), "", Conversions.ToString(Principal.EmpCodigo)));
					// Rows with nothing left are skipped. For example, CANTIDAD 5 with 5 returned
					// is skipped, while 5 with 2 returned adds a line of 3.
					if (decimal.Compare(decimal.Subtract(Conversions.ToDecimal(TxtMoneda3.Text), LoDevuelto), 0m) <= 0)
					{
						continue;
					}

					TxtMoneda3.Text = Conversions.ToString(decimal.Subtract(Conversions.ToDecimal(TxtMoneda3.Text), LoDevuelto));
					TxtMoneda3.TextoSQL(TxtMoneda3.Text);
					TextBox36_Validated(RuntimeHelpers.GetObjectValue(sender), e);
					TextBox35_Validated(RuntimeHelpers.GetObjectValue(sender), e);
					TxtMoneda3_Validated(RuntimeHelpers.GetObjectValue(sender), e);
					txtmoneda4_Validated(RuntimeHelpers.GetObjectValue(sender), e);
					YaMostroPrimerPanel = true;
					txtFocus.Text = "linea";
					txtFocus_GotFocus(RuntimeHelpers.GetObjectValue(sender), e);
					txtFocus.Text = "agregarNuevoDetalle()";
					txtFocus_GotFocus(RuntimeHelpers.GetObjectValue(sender), e);
					if (RadioButton1.Checked)
					{
						cmdCobro.Focus();
					}
					else
					{
						Panel1.Visible = true;
					}
				}
			}
			catch (global::System.Exception ex)
			{
				// Any exception is recorded and cleared, so it quietly ends the loop; lines
				// already added stay in the detail.
				ProjectData.SetProjectError(ex);
				global::System.Exception ex2 = ex;
				ProjectData.ClearProjectError();
			}
			finally
			{
				// The reader is closed on every path, including after an exception.
				objDr.Close();
			}
		}

		/// <summary>
		/// Replays each row of dt (the ACR lines) with ASR = 1 and MostrarPaneles = false, then
		/// attaches sub-details.
		/// </summary>
		private void CargarASR()
		{
			MostrarPaneles = false;
			ASR = 1;
			object sender = default;
			global::System.EventArgs e = default;
			try
			{
				// The checked arithmetic gives loopTo = -1 for an empty table, so the loop body
				// never runs.
				long loopTo = checked(dt.Rows.Count - 1);
				for (long i = 0L; i <= loopTo; i = checked(i + 1L))
				{
					TextBox9.Text = Conversions.ToString(dt.Rows[(int)i]["CODIGOBARRA"]);
					CantidadAux1 = Conversions.ToDecimal(dt.Rows[(int)i]["CANTIDAD"]);
					RetornarPrioridad = Conversions.ToLong(TextBox14.Tag);
					TextBox9_Validated(RuntimeHelpers.GetObjectValue(sender), e);
					TxtMoneda3.Text = Conversions.ToString(dt.Rows[(int)i]["CANTIDAD"]);
					// Lines with quantity 0 or less are not added, but the panels below are still
					// hidden for them.
					if (decimal.Compare(Conversions.ToDecimal(TxtMoneda3.Text), 0m) > 0)
					{
						TxtMoneda3.Text = Conversions.ToString(Conversions.ToDecimal(TxtMoneda3.Text));
						TxtMoneda3.TextoSQL(TxtMoneda3.Text);
						TextBox36_Validated(RuntimeHelpers.GetObjectValue(sender), e);
						// The branch is the transfer's SUCURSALDESTINO. The visible TextBox35 then
						// shows that branch's NUMSUCURSAL.
						TextBox35.Tag = Principal.funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", Conversions.ToString(TextBox40.Tag), Conversions.ToString(Principal.EmpCodigo));
						TextBox35.Text = Conversions.ToString(Principal.funcion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Conversions.ToString(TextBox35.Tag), Conversions.ToString(Principal.EmpCodigo)));
						TextBox35_Validated(RuntimeHelpers.GetObjectValue(sender), e);
						TxtMoneda3_Validated(RuntimeHelpers.GetObjectValue(sender), e);
						txtmoneda4_Validated(RuntimeHelpers.GetObjectValue(sender), e);
						YaMostroPrimerPanel = true;
						txtFocus.Text = "linea";
						txtFocus_GotFocus(RuntimeHelpers.GetObjectValue(sender), e);
						txtFocus.Text = "agregarNuevoDetalle()";
						txtFocus_GotFocus(RuntimeHelpers.GetObjectValue(sender), e);
						if (RadioButton1.Checked)
						{
							cmdCobro.Focus();
						}
						else
						{
							Panel1.Visible = true;
						}
					}

					// Panels 4, 8 and 9 are hidden after every row, including rows that were
					// skipped.
					Panel4.Visible = false;
					Panel8.Visible = false;
					Panel9.Visible = false;
				}
			}
			catch (global::System.Exception ex)
			{
				ProjectData.SetProjectError(ex);
				global::System.Exception ex2 = ex;
				ProjectData.ClearProjectError();
			}
			finally
			{
				// The finally block restores both flags even if a row throws, and
				// VerificarSubDetalles then runs with them restored.
				MostrarPaneles = true;
				ASR = 0;
			}

			VerificarSubDetalles();
		}

		/// <summary>
		/// For each detail line, loads the ACR sub-details that match its line type and feeds them
		/// to the matching loader: kind 0 for TARJETAS, 1 for SIMCARD, 2 for ESN. CapturarRangos
		/// runs after all lines.
		/// </summary>
		private void VerificarSubDetalles()
		{
			CantidadAux = 0m;
			global::System.Data.SqlClient.SqlDataReader objDr = default;
			object sender = default;
			global::System.EventArgs e = default;
			var loopTo = checked(detVentas.Rows.Count - 1);
			for (long i = 0L; i <= loopTo; i = checked(i + 1L))
			{
				if (Operators.ConditionalCompareObjectEqual(detVentas.Rows[(int)i]["CodLinea"], Principal.TARJETAS, false))
				{
					objDr = sentVentas.ObtenerSubDetalles(Conversions.ToLong(TextBox40.Tag), 0, Conversions.ToLong(detVentas.Rows[(int)i]["CodProducto"]));
					if (objDr.HasRows)
					{
						while (objDr.Read())
						{
							// Each card sub-row sets the product, range fields and quantity, then
							// triggers cmdAceptarTarjeta_Click. Fields are reset to 0 or empty
							// after each row.
							EstadoDetalle3 = 0;
							TextBox9.Tag = RuntimeHelpers.GetObjectValue(objDr["CODPRODUCTO"]);
							// The branch Tag comes from TextBox17.Tag, not from the transfer.
							TextBox35.Tag = RuntimeHelpers.GetObjectValue(TextBox17.Tag);
							TextBox5.Text = Conversions.ToString(objDr["RANGO1"]);
							TextBox20.Text = Conversions.ToString(objDr["RANGO2"]);
							TxtMoneda3.Text = Conversions.ToString(objDr["CANTIDAD"]);
							TxtMoneda3.TextoSQL(TxtMoneda3.Text);
							// CantidadAux adds up across the card sub-rows of one line. Quantities
							// 10 and 5 give 10 at the first click and 15 at the second; it returns
							// to 0 after the reader closes.
							CantidadAux = (decimal)(Convert.ToDouble(CantidadAux) + Conversions.ToDouble(TxtMoneda3.Text));
							cmdAceptarTarjeta_Click(RuntimeHelpers.GetObjectValue(sender), e);
							TextBox9.Tag = 0;
							TextBox9.Text = "";
							TextBox35.Tag = 0;
							TextBox35.Text = "";
						}

						objDr.Close();
						CantidadAux = 0m;
					}
					else
					{
						objDr.Close();
					}

					// A line matches at most one type, so the later checks are skipped.
					continue;
				}

				if (Operators.ConditionalCompareObjectEqual(detVentas.Rows[(int)i]["CodLinea"], Principal.SIMCARD, false))
				{
					objDr = sentVentas.ObtenerSubDetalles(Conversions.ToLong(TextBox40.Tag), 1, Conversions.ToLong(detVentas.Rows[(int)i]["CodProducto"]));
					if (objDr.HasRows)
					{
						// For SIM and ESN lines, CantidadAux starts at the detail line's own
						// quantity before each loader runs.
						CantidadAux = Conversions.ToDecimal(detVentas.Rows[(int)i]["Cantidad"]);
						while (objDr.Read())
						{
							EstadoDetalle7 = 0;
							TextBox9.Tag = RuntimeHelpers.GetObjectValue(objDr["CODPRODUCTO"]);
							TextBox19.Text = Conversions.ToString(objDr["NUMSIMCARD"]);
							TextBox37.Text = "";
							TextBox10.Text = "";
							TextBox19.Tag = RuntimeHelpers.GetObjectValue(objDr["CODSIMCARD"]);
							CargarSimCard();
							TextBox9.Tag = 0;
							TextBox19.Text = "";
							TextBox19.Tag = 0;
						}

						objDr.Close();
					}
					else
					{
						objDr.Close();
					}

					continue;
				}

				if (Operators.ConditionalCompareObjectEqual(detVentas.Rows[(int)i]["CodLinea"], Principal.ESN, false))
				{
					objDr = sentVentas.ObtenerSubDetalles(Conversions.ToLong(TextBox40.Tag), 2, Conversions.ToLong(detVentas.Rows[(int)i]["CodProducto"]));
					if (objDr.HasRows)
					{
						CantidadAux = Conversions.ToDecimal(detVentas.Rows[(int)i]["Cantidad"]);
						while (objDr.Read())
						{
							EstadoDetalle6 = 0;
							TextBox9.Tag = RuntimeHelpers.GetObjectValue(objDr["CODPRODUCTO"]);
							TextBox21.Text = Conversions.ToString(objDr["ESN"]);
							TextBox21.Tag = RuntimeHelpers.GetObjectValue(objDr["CODEQUIPO"]);
							TextBox10.Text = "";
							CargarDsn();
							TextBox9.Tag = 0;
							TextBox21.Text = "";
							TextBox21.Tag = 0;
						}

						objDr.Close();
					}
					else
					{
						objDr.Close();
					}
				}
			}

			CapturarRangos();
		}

		/// <summary>
		/// Makes the product, TextBox10, branch, TextBox36 and quantity inputs read-only during a
		/// replay; DesBloquearControles below undoes exactly these five.
		/// </summary>
		private void BloquearControles()
		{
			TextBox9.ReadOnly = true;
			TextBox10.ReadOnly = true;
			TextBox35.ReadOnly = true;
			TextBox36.ReadOnly = true;
			TxtMoneda3.ReadOnly = true;
		}

		private void DesBloquearControles()
		{
			TextBox9.ReadOnly = false;
			TextBox10.ReadOnly = false;
			TextBox35.ReadOnly = false;
			TextBox36.ReadOnly = false;
			TxtMoneda3.ReadOnly = false;
		}

		/// <summary>
		/// Shows a popup with a fixed title that appears, fades and hides by itself. The exact text
		/// "0" shows nothing.
		/// </summary>
		private void Mensajes(string mensaje_desplegar)
		{
			if (Operators.CompareString(mensaje_desplegar, "0", false) != 0)
			{
				WinPopup1.WinPopupTitulo = "ElriVo";
				WinPopup1.WinPopupMensaje = mensaje_desplegar;
				WinPopup1.WinPopupAutoHide = true;
				WinPopup1.WinPopupGosthSpeed = 25;
				WinPopup1.WinPopupAutoShow = true;
				WinPopup1.WinPopupGosth = true;
			}
		}
		/// <summary>
		/// Closes the save confirmation panel and readies the form for a new sale.
		/// </summary>
		private void cmdAceptarGrabacion_Click(object sender, global::System.EventArgs e)
		{
			Panel12.Visible = false;
			Label86.Text = "";
			cmdNuevo.Focus();
		}

		private void cmdModificar_Click(object sender, global::System.EventArgs e)
		{
			Modificar();
		}

		/// <summary>
		/// Printing is refused when the form Tag is 10, skipped silently when it is 1 or 3, and
		/// otherwise allowed only when CheckBox2 is checked.
		/// </summary>
		private void CmdImprimir_Click(object sender, global::System.EventArgs e)
		{
			if (Operators.ConditionalCompareObjectEqual(Tag, 10, false))
			{
				Mensajes("En esta pantalla no puede imprimir Comprobantes");
			}
			else if (Conversions.ToBoolean(Operators.AndObject(Operators.CompareObjectNotEqual(Tag, 1, false), Operators.CompareObjectNotEqual(Tag, 3, false))))
			{
				if ((Operators.CompareString(TextBox3.Text, "CON", false) == 0) | (Operators.CompareString(TextBox3.Text, "FCR", false) == 0))
				{
					// Only CON and FCR documents set TipoImpresion; other types print with
					// whatever value it already holds.
					TipoImpresion = "Factura";
					if (!CheckBox2.Checked)
					{
						Mensajes("Esta factura no está habilitada para imprimirse");
						return;
					}

					// Each print is followed by recording the reprint and then disabling further
					// reprints, in that order.
					ImprimirComprobante();
					Grabar_reimpresion();
					Deshabilitar_Reimpresion();
				}
				else if (!CheckBox2.Checked)
				{
					Mensajes("Esta factura no está habilitada para imprimirse");
				}
				else
				{
					ImprimirComprobante();
					Grabar_reimpresion();
					Deshabilitar_Reimpresion();
				}
			}
		}

		/// <summary>
		/// Handles the reference number for giros (GIRC, only when the form Tag is 3) and receipts
		/// (RC). If a reference is already stored, it asks for confirmation and then prints;
		/// otherwise it asks for the number, saves it and prints.
		/// </summary>
		private void GIROSTIGO()
		{
			string nro_recibo = "";
			if (Operators.ConditionalCompareObjectEqual(Tag, 3, false))
			{
				if (Operators.CompareString(TextBox3.Text, "GIRC", false) == 0)
				{
					if (Operators.CompareString(TextBox18.Text.Trim(), "", false) != 0)
					{
						var frm_msn = new frmMensaje();
						frm_msn.lblMensaje.Text = TextBox18.Text;
						frm_msn.ShowDialog();
						if (frm_msn.DialogResult == global::System.Windows.Forms.DialogResult.Yes)
						{
							ImprimirComprobantegiros();
						}
					}
					else if (Operators.CompareString(TextBox18.Text.Trim(), "", false) == 0)
					{
						nro_recibo = "";
						// InputBox returns an empty string on Cancel, so cancelling changes
						// nothing.
						nro_recibo = Interaction.InputBox("Ingrese el Nro de Referencia de la Transaccion");
						if (Operators.CompareString(nro_recibo, "", false) != 0)
						{
							TextBox18.Text = "NºRef.Trans.: " + nro_recibo;
							// A result of -1 is treated as saved; any other value shows the
							// failure message and nothing prints.
							if (sentVentas.MODIFICAR_GIROS(Conversions.ToLong(TextBox1.Text), Principal.UsuCodigo, Principal.EmpCodigo, Conversions.ToInteger(TextBox17.Tag), detCobranza, ref dtFormaCobro, ref dtCheque, dtTarjeta, dtNotaCredito, TextBox13.Text, Conversions.ToInteger(TextBox3.Tag), Label61.Text, Conversions.ToDate(Fecha1.FechaCadena), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Conversions.ToLong(TextBox6.Tag), Conversions.ToString(vuelto), Principal.NumCaja, TextBox18.Text) == -1L)
							{
								string Mensaje = " Referencia de Transaccion Guardado con Nro" + nro_recibo;
								global::WinPopup.WinPopup ventanaspop = default;
								Principal.Mensaje(Mensaje, ref ventanaspop);
								ImprimirComprobantegiros();
							}
							else
							{
								string Mensaje = " Referencia de Transaccion No guardado Consulte con Administrador!! ";
								global::WinPopup.WinPopup ventanaspop = default;
								Principal.Mensaje(Mensaje, ref ventanaspop);
								return;
							}
						}
					}
				}
			}

			// The RC check runs whatever the form Tag is, after the GIRC block.
			if (Operators.CompareString(TextBox3.Text, "RC", false) == 0)
			{
				if (Operators.CompareString(TextBox18.Text.Trim(), "", false) != 0)
				{
					var frm_msn = new frmMensaje();
					frm_msn.lblMensaje.Text = TextBox18.Text;
					frm_msn.ShowDialog();
					if (frm_msn.DialogResult == global::System.Windows.Forms.DialogResult.Yes)
					{
						ImprimirComprobantegiros_recibo();
					}
				}
				else
				{
					nro_recibo = "";
					nro_recibo = Interaction.InputBox("Ingrese el Id operacion");
					if (Operators.CompareString(nro_recibo, "", false) != 0)
					{
						TextBox18.Text = "NºOperacion : " + nro_recibo;
						if (sentVentas.MODIFICAR_GIROS(Conversions.ToLong(TextBox1.Text), Principal.UsuCodigo, Principal.EmpCodigo, Conversions.ToInteger(TextBox17.Tag), detCobranza, ref dtFormaCobro, ref dtCheque, dtTarjeta, dtNotaCredito, TextBox13.Text, Conversions.ToInteger(TextBox3.Tag), Label61.Text, Conversions.ToDate(Fecha1.FechaCadena), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Conversions.ToLong(TextBox6.Tag), Conversions.ToString(vuelto), Principal.NumCaja, TextBox18.Text) == -1L)
						{
							string Mensaje = " Operacion Guardada con Nro" + nro_recibo;
							global::WinPopup.WinPopup ventanaspop = default;
							Principal.Mensaje(Mensaje, ref ventanaspop);
							ImprimirComprobantegiros_recibo();
						}
						else
						{
							string Mensaje = " Operacion no guardada Consulte con Administrador!! ";
							global::WinPopup.WinPopup ventanaspop = default;
							Principal.Mensaje(Mensaje, ref ventanaspop);
						}
					}
				}
			}
		}
		private void Label31_Click(object sender, global::System.EventArgs e)
		{

		}

		private void TextBox21_TextChanged(object sender, global::System.EventArgs e)
		{

		}

		private void cmdimpgiros_Click(object sender, global::System.EventArgs e)
		{
			GIROSTIGO();
		}

		private void TextBox23_TextChanged(object sender, global::System.EventArgs e)
		{

		}

		private void TextBox49_TextChanged(object sender, global::System.EventArgs e)
		{

		}

		/// <summary>
		/// Keeps TextBox42 and CheckBox2 in step: Val 0 checks the box. Starting checked, typing
		/// "2" unchecks it; CheckedChanged writes "1", which again gives unchecked, so the events
		/// stop there.
		/// </summary>
		private void TextBox42_TextChanged(object sender, global::System.EventArgs e)
		{
			if (Conversion.Val(TextBox42.Text.Trim()) == 0d)
			{
				CheckBox2.Checked = true;
			}
			else
			{
				CheckBox2.Checked = false;
			}
		}

		private void TextBox48_TextChanged(object sender, global::System.EventArgs e)
		{

		}

		/// <summary>
		/// Writes 0 or 1 back into TextBox42. Its TextChanged sets the same state again, so no
		/// further change event fires.
		/// </summary>
		private void CheckBox2_CheckedChanged(object sender, global::System.EventArgs e)
		{
			if (CheckBox2.Checked)
			{
				TextBox42.Text = Conversions.ToString(0);
			}
			else
			{
				TextBox42.Text = Conversions.ToString(1);
			}
		}

		/// <summary>
		/// Val parses the leading number in TextBox1, and Round plus the checked cast throws if it
		/// is outside the long range.
		/// </summary>
		private void Deshabilitar_Reimpresion()
		{
			sentVentas.Deshabilitar_Reimpresion(checked((long)Math.Round(Conversion.Val(TextBox1.Text))), Principal.SucCodigo, Conversions.ToLong(TextBox3.Tag), Principal.EmpCodigo, Principal.UsuCodigo);
		}
		/// <summary>
		/// Records the reprint. The -1 result is compared but not acted on in either case.
		/// </summary>
		private void Grabar_reimpresion()
		{
			if (checked(sentVentas.Insertar_reimpresion_venta((long)Math.Round(Conversion.Val(TextBox1.Text)), Principal.UsuCodigo, Principal.EmpCodigo, (int)Principal.SucCodigo, Conversions.ToInteger(TextBox3.Tag), TextBox1.Text)) == -1L)
			{
			}
		}

		private void Panel9_Paint(object sender, global::System.Windows.Forms.PaintEventArgs e)
		{

		}

		private void TextBox4_Click(object sender, global::System.EventArgs e)
		{

		}

		private void TxtMoneda28_TextChanged(object sender, global::System.EventArgs e)
		{

		}

		private void dgRetencion_Navigate(object sender, global::System.Windows.Forms.NavigateEventArgs ne)
		{

		}

		private void TextBox7_TextChanged(object sender, global::System.EventArgs e)
		{

		}

		private void TextBox9_TextChanged(object sender, global::System.EventArgs e)
		{

		}

		private void Label41_Click(object sender, global::System.EventArgs e)
		{

		}

		private void Panel3_Paint(object sender, global::System.Windows.Forms.PaintEventArgs e)
		{

		}

		private void TextBox3_TextChanged(object sender, global::System.EventArgs e)
		{

		}

		/// <summary>
		/// Checks the date only while cmdAceptaFormaCobro is enabled. A non-empty text that is not
		/// a date is cleared after a message; WinPopup1 is passed by reference and stored back.
		/// </summary>
		private void TextBox49_Validated(object sender, global::System.EventArgs e)
		{
			if (cmdAceptaFormaCobro.Enabled)
			{
				if (Operators.CompareString(TextBox49.Text.Trim(), "", false) != 0)
				{
					if (!Information.IsDate(TextBox49.Text.Trim()))
					{
						string s = "La fecha esta mal escrita";
						global::WinPopup.WinPopup t = WinPopup1;
						Principal.Mensaje(s, ref t);
						WinPopup1 = t;
						TextBox49.Text = "";
					}
				}
			}
		}
	}
}
