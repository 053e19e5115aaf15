/*
 * Handles the buttons and field events of a manual sales form. cmdGrabar_Click validates the
 * voucher header, then checks each detail line against its card, ESN and SIM detail tables, the
 * allowed date window and the client's limit. It ends either by showing Panel1 after
 * PrimerVencimiento or by calling Grabar. EliminarDetalle removes the selected line and every
 * card, SIM and ESN row for the same product, then renumbers "Lin" and recomputes totals. The
 * other handlers pass work to navigation methods, swap hover images in pairs, and report focus
 * changes to MoverLinea.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Stock {
	
	public partial class VentasManuales : System.Windows.Forms.Form {
		#region Event handlers
		/// <summary>
		/// The checks run in a fixed order and the first one that fails shows a message and stops.
		/// Most failures also focus the offending control, but a bad date does not.
		/// </summary>
		private void cmdGrabar_Click(object sender, System.EventArgs e)
		{
			// CompareString with false is a case-sensitive text compare that returns 0 on
			// equality, so this tests for an empty box.
			if (Operators.CompareString(this.TextBox3.Text, "", false) == 0) {
				Mensajes("Ingrese un Comprobante");
				this.TextBox3.Focus();
			}
			else if (Operators.CompareString(this.TextBox4.Text, "", false) == 0) {
				Mensajes("Ingrese un Numero");
				this.TextBox4.Focus();
			}
			else if (!Information.IsDate(this.Fecha1.FechaCadena))
				Mensajes("Ingrese una fecha");
			else if (Operators.CompareString(this.TextBox6.Text, "", false) == 0) {
				Mensajes("Ingrese una Moneda");
				this.TextBox6.Focus();
			}
			else if (Operators.CompareString(this.TxtMoneda1.Text, "", false) == 0) {
				Mensajes("Ingrese una Cotizacion");
				this.TxtMoneda1.Focus();
			}
			else if (Conversion.Val(this.TxtMoneda1.Text) == 0d) {
				Mensajes("La cotizacion no puede ser 0");
				this.TxtMoneda1.Focus();
			}
			else if (Operators.CompareString(this.TxtMoneda2.Text, "", false) == 0) {
				Mensajes("Ingrese una Cotizacion");
				this.TxtMoneda2.Focus();
			}
			else if (Conversion.Val(this.TxtMoneda2.Text) == 0d) {
				Mensajes("La cotizacion no puede ser 0");
				this.TxtMoneda2.Focus();
			}
			else {
				// An empty total is filled with VentasMinimo + 100 so it lands above the minimum
				// and forces a client. With VentasMinimo 500 it becomes 600, which is above 500,
				// so a client is required.
				if (Operators.CompareString(this.TxtMoneda12.Text, "", false) == 0)
					this.TxtMoneda12.Text = Conversions.ToString(Decimal.Add(VentasMinimo, new decimal(100L)));
				// Totals above VentasMinimo need an explicit client. At or below the minimum, an
				// empty client box gets CodClienteGeneral in its Tag instead.
				if (Decimal.Compare(Conversions.ToDecimal(this.TxtMoneda12.Text), VentasMinimo) > 0) {
					if (Operators.CompareString(this.TextBox2.Text, "", false) == 0) {
						Mensajes("Ingrese un Cliente...");
						this.TextBox2.Focus();
						return;
					}
				}
				else if (this.TextBox2.Text.Trim().Length == 0)
					this.TextBox2.Tag = this.CodClienteGeneral;
				// The seller check comes after the client fallback, so TextBox2.Tag may already be
				// set when this check fails.
				if (this.TextBox7.Text.Length == 0) {
					Mensajes("Ingrese un Vendedor");
					this.TextBox7.Focus();
				}
				else {
					// For voucher type GIRC, a transaction reference is stored in TextBox18 behind
					// a fixed prefix. The user is prompted only when the box is empty.
					if (Operators.CompareString(this.TextBox3.Text, "GIRC", false) == 0) {
						string @Variable = "";
						if (this.TextBox18.Text.Length == 0) {
							@Variable = Interaction.InputBox("Ingrese el Nro de Referencia de la Transaccion", "", "", -1, -1);
							this.TextBox18.Text = "NºRef.Trans.: " + @Variable;
						}
						// The loop re-prompts while the reference text equals the bare prefix,
						// i.e. the user confirmed an empty InputBox. The compare is case-insensitive,
						// so the prefix matches the stored mixed-case text.
						for (string @Vacio = "NºREF.TRANS.: "; Operators.CompareString(this.TextBox18.Text, @Vacio, true) == 0; this.TextBox18.Text = "NºRef.Trans.: " + @Variable) @Variable = Interaction.InputBox("Ingrese el Nro de Referencia de la Transaccion", "", "", -1, -1);
					}
					// For voucher type RC, an operation number is stored the same way, with its
					// own prefix.
					if (Operators.CompareString(this.TextBox3.Text, "RC", false) == 0) {
						string @Variable = "";
						if (this.TextBox18.Text.Length == 0) {
							@Variable = Interaction.InputBox("Ingrese el Nro de Operación", "", "", -1, -1);
							this.TextBox18.Text = "NºOperacion.: " + @Variable;
						}
						// Same re-prompt loop as the GIRC branch, with the operation-number
						// prefix. The case-insensitive comparison applies here too.
						for (string @Vacio = "NºOPERACION.: "; Operators.CompareString(this.TextBox18.Text, @Vacio, true) == 0; this.TextBox18.Text = "NºOperacion.: " + @Variable) @Variable = Interaction.InputBox("Ingrese el Nro de Operación", "", "", -1, -1);
					}
					// A voucher with no detail lines cannot be saved.
					if (this.detVentas.Rows.Count == 0) {
						Mensajes("El comprobante número " + this.TextBox4.Text + " no contiene lineas de Detalle ");
						this.TextBox9.Focus();
					}
					else {
						// The line, date and limit checks below run only when the button caption
						// is "&Grabar". Any other caption goes straight to Grabar.
						if (Operators.CompareString(this.cmdGrabar.Text, "&Grabar", false) == 0) {
							long i;
							long ultimaTarjeta = this.detVentas.Rows.Count - 1;
							for (i = 0L; i <= ultimaTarjeta; i += 1L) {
								// First pass: every card-line row, except the CARGAEXPRES product,
								// needs at least one detTarjeta row for its product. The filter is
								// cleared before returning so the view is not left filtered.
								if (Conversions.ToBoolean(checked(Operators.AndObject(Operators.CompareObjectEqual(this.detVentas.Rows[(int)i]["CodLinea"], this.CodLineaTarjeta, false), Operators.CompareObjectNotEqual(this.detVentas.Rows[(int)i]["CodProducto"], Principal.CARGAEXPRES, false))))) {
									this.detTarjeta.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject("CodProducto = ", this.detVentas.Rows[(int)i]["CodProducto"]));
									if (this.detTarjeta.DefaultView.Count == 0) {
										Mensajes(Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject((object)"El Producto ", this.detVentas.Rows[(int)i]["Descripcion"]), (object)" es de la Linea Tarjeta y no Tiene Detalle de TPY Cargado..")));
										this.detTarjeta.DefaultView.RowFilter = "";
										this.dgDetalle.Select((int)i);
										return;
									}
									this.detTarjeta.DefaultView.RowFilter = "";
								}
							}
							// Same existence check for lines of the DSN line against detDsn.
							long ultimaDsn = this.detVentas.Rows.Count - 1;
							for (i = 0L; i <= ultimaDsn; i += 1L) {
								if (Conversions.ToBoolean(Operators.ConditionalCompareObjectEqual(this.detVentas.Rows[(int)i]["CodLinea"], this.CodLineaDsn, false))) {
									this.detDsn.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject("CodProducto = ", this.detVentas.Rows[(int)i]["CodProducto"]));
									if (this.detDsn.DefaultView.Count == 0) {
										Mensajes(Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject((object)"El Producto ", this.detVentas.Rows[(int)i]["Descripcion"]), (object)" es de la Linea Aparatos y no Tiene Detalle de ESN generado..")));
										this.detDsn.DefaultView.RowFilter = "";
										this.dgDetalle.Select((int)i);
										return;
									}
									this.detDsn.DefaultView.RowFilter = "";
								}
							}
							// Same existence check for SIM-card lines against detSimcard.
							long ultimaSimcard = this.detVentas.Rows.Count - 1;
							for (i = 0L; i <= ultimaSimcard; i += 1L) {
								if (Conversions.ToBoolean(Operators.ConditionalCompareObjectEqual(this.detVentas.Rows[(int)i]["CodLinea"], this.CodLineaSimCard, false))) {
									this.detSimcard.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject("CodProducto = ", this.detVentas.Rows[(int)i]["CodProducto"]));
									if (this.detSimcard.DefaultView.Count == 0) {
										Mensajes(Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject((object)"El Producto ", this.detVentas.Rows[(int)i]["Descripcion"]), (object)" es de la Linea SIMCARD y no Tiene Detalle de Números")));
										this.detSimcard.DefaultView.RowFilter = "";
										this.dgDetalle.Select((int)i);
										return;
									}
									this.detSimcard.DefaultView.RowFilter = "";
								}
							}
							// This pass sums the Cantidad of every detTarjeta row for the product
							// and compares the sum with the sale line's quantity. Ranges of 10 and
							// 15 against a line of 25 pass, while a line of 20 is rejected.
							decimal cantidad = 0m;
							long ultimaCantidadTarjeta = this.detVentas.Rows.Count - 1;
							for (i = 0L; i <= ultimaCantidadTarjeta; i += 1L) {
								cantidad = 0m;
								if (Conversions.ToBoolean(checked(Operators.AndObject(Operators.CompareObjectEqual(this.detVentas.Rows[(int)i]["CodLinea"], this.CodLineaTarjeta, false), Operators.CompareObjectNotEqual(this.detVentas.Rows[(int)i]["CodProducto"], Principal.CARGAEXPRES, false))))) {
									long ultimoDetalle = this.detTarjeta.Rows.Count - 1;
									for (long j = 0L; j <= ultimoDetalle; j += 1L) {
										if (Conversions.ToBoolean(Operators.ConditionalCompareObjectEqual(this.detTarjeta.Rows[(int)j]["CodProducto"], this.detVentas.Rows[(int)i]["CodProducto"], false)))
											cantidad = Conversions.ToDecimal(Operators.AddObject(cantidad, this.detTarjeta.Rows[(int)j]["Cantidad"]));
									}
									if (Conversions.ToBoolean(Operators.ConditionalCompareObjectNotEqual(cantidad, this.detVentas.Rows[(int)i]["Cantidad"], false))) {
										Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Venta...");
										this.dgDetalle.Select((int)i);
										return;
									}
								}
							}
							// Each detDsn row counts as one unit, so the filtered row count must
							// equal the line's Cantidad.
							long ultimaCantidadDsn = this.detVentas.Rows.Count - 1;
							for (i = 0L; i <= ultimaCantidadDsn; i += 1L) {
								if (Conversions.ToBoolean(Operators.ConditionalCompareObjectEqual(this.detVentas.Rows[(int)i]["CodLinea"], this.CodLineaDsn, false))) {
									this.detDsn.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject(" CodProducto = ", this.detVentas.Rows[(int)i]["CodProducto"]));
									if (Conversions.ToBoolean(Operators.ConditionalCompareObjectNotEqual(this.detDsn.DefaultView.Count, this.detVentas.Rows[(int)i]["Cantidad"], false))) {
										Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Venta...");
										this.detDsn.DefaultView.RowFilter = "";
										this.dgDetalle.Select((int)i);
										return;
									}
									this.detDsn.DefaultView.RowFilter = "";
								}
							}
							// Same count-equals-quantity rule for SIM numbers in detSimcard.
							long ultimaCantidadSimcard = this.detVentas.Rows.Count - 1;
							for (i = 0L; i <= ultimaCantidadSimcard; i += 1L) {
								if (Conversions.ToBoolean(Operators.ConditionalCompareObjectEqual(this.detVentas.Rows[(int)i]["CodLinea"], this.CodLineaSimCard, false))) {
									this.detSimcard.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject(" CodProducto = ", this.detVentas.Rows[(int)i]["CodProducto"]));
									if (Conversions.ToBoolean(Operators.ConditionalCompareObjectNotEqual(this.detSimcard.DefaultView.Count, this.detVentas.Rows[(int)i]["Cantidad"], false))) {
										Mensajes("Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de la Venta...");
										this.detSimcard.DefaultView.RowFilter = "";
										this.dgDetalle.Select((int)i);
										return;
									}
									this.detSimcard.DefaultView.RowFilter = "";
								}
							}
							// The date window is skipped when CondicionGrabar is set or the user
							// level is 1. Because the else branch clears CondicionGrabar, that
							// flag bypasses the check for one save only.
							if (!this.CondicionGrabar & !(Principal.UsuNivel == 1)) {
								// Past date: the gap in whole days is compared with FechaMenor. A
								// date three days back with FechaMenor 2 gives 3 > 2, so the save
								// is refused.
								if (DateTime.Compare(this.FechaActual, Conversions.ToDate(this.Fecha1.FechaCadena)) > 0) {
									long dias = this.FechaActual.Subtract(this.Fecha1.FechaDate).Days;
									if (dias > this.FechaMenor) {
										_ = Interaction.MsgBox("No se puede Facturar con diferencia de fecha menor a " + Conversions.ToString(this.FechaMenor) + " dia/s....\r\n¡¡¡Consulte con el Administrador!!!..", Microsoft.VisualBasic.MsgBoxStyle.Critical, "Advertencia");
										this.Fecha1.Focus();
										return;
									}
								}
								else if (DateTime.Compare(this.FechaActual, Conversions.ToDate(this.Fecha1.FechaCadena)) < 0) {
									// Future date: the days ahead are compared with FechaMayor in
									// the same way.
									long dias = Conversions.ToDate(this.Fecha1.FechaCadena).Subtract(this.FechaActual).Days;
									if (dias > this.FechaMayor) {
										_ = Interaction.MsgBox("No se puede Facturar con diferencia de fecha mayor a " + Conversions.ToString(this.FechaMayor) + " dia/s....\r\n¡¡¡Consulte con el Administrador!!! ", Microsoft.VisualBasic.MsgBoxStyle.Critical, "Advertencia");
										this.Fecha1.Focus();
										return;
									}
								}
							}
							else {
								this.CondicionGrabar = false;
							}
							// A value of 1 in TextBox13 leads to the limit check and Panel1. Any
							// other value saves directly through Grabar.
							if (Conversions.ToDouble(this.TextBox13.Text) == 1d) {
								// When CONTROLLIMITE is 1, the total times the rate is compared
								// with LimiteCredito. A total of 100 at rate 7.5 gives 750, which
								// is refused against a limit of 700.
								if (Principal.CONTROLLIMITE == 1L) {
									decimal cotizacion = Conversions.ToDecimal(this.TxtMoneda1.Text);
									decimal importe = new decimal(Conversions.ToDouble(this.TxtMoneda12.Text) * Convert.ToDouble(cotizacion));
									decimal limite = this.LimiteCredito;
									if (Decimal.Compare(limite, importe) < 0) {
										_ = MessageBox.Show("Este cliente supera su límite de crédito definido!!\r\nConsulte con el Administrador.", this.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
										return;
									}
								}
								// This path does not call Grabar. It prepares the first due date,
								// shows Panel1 and moves focus to btAceptar.
								PrimerVencimiento();
								this.Panel1.Visible = true;
								this.btAceptar.Focus();
							}
							else {
								Grabar();
							}
						}
						else {
							Grabar();
						}
					}
				}
			}
		}

		private void cmdCancelar_Click(object sender, System.EventArgs e)
		{
			Cancelar();
		}

		private void cmdEliminar_Click(object sender, System.EventArgs e)
		{
			Eliminar();
		}

		/// <summary>
		/// The navigation buttons only delegate to the record-moving methods.
		/// </summary>
		private void cmdPrimero_Click(object sender, System.EventArgs e)
		{
			Primero();
		}

		private void cmdAnterior_Click(object sender, System.EventArgs e)
		{
			Anterior();
		}

		private void cmdSiguiente_Click(object sender, System.EventArgs e)
		{
			Siguiente();
		}

		private void cmdUltimo_Click(object sender, System.EventArgs e)
		{
			Ultimo();
		}

		/// <summary>
		/// Sets the txtFocus text to "linea" and then focuses it. Nuevo2_Click uses the same
		/// pattern with a different text.
		/// </summary>
		private void Volcar2_Click(object sender, System.EventArgs e)
		{
			txtFocus.Text = "linea";
			txtFocus.Focus();
		}

		/// <summary>
		/// Runs buscar and returns focus to the product box TextBox9.
		/// </summary>
		private void Zoom2_Click(object sender, System.EventArgs e)
		{
			buscar();
			TextBox9.Focus();
		}

		/// <summary>
		/// Linea holds the selected line as a 1-based number, and 0 means none. With 0, only the
		/// grid refresh and focus at the end run.
		/// </summary>
		private void EliminarDetalle()
		{
			if (Linea != 0)
			{
				frmMensaje confirmacion = new frmMensaje();
				confirmacion.lblMensaje.Text = "Desea eliminar el detalle del comprobante";
				// The dialog's own DialogResult is read after it closes; only Yes deletes.
				confirmacion.ShowDialog();
				if (confirmacion.DialogResult == DialogResult.Yes)
				{
					// The row index is taken before Linea is cleared, so Linea 3 removes row 2,
					// and no line stays selected afterwards.
					int fila = Linea - 1;
					Linea = 0;
					try
					{
						detVentas.Rows[fila].Delete();

						// Filters by the product code in TextBox9.Tag. The count is taken first
						// and index 0 is deleted repeatedly, because each deleted row drops out of
						// the view and the rest shift down; three matches mean three Delete(0)
						// calls.
						detTarjeta.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject("CodProducto = ", TextBox9.Tag), " "));
						int pendientes = detTarjeta.DefaultView.Count;
						for (int k = 0; k < pendientes; k++)
							detTarjeta.DefaultView.Delete(0);
						detTarjeta.DefaultView.RowFilter = "";
						// With no card rows left, both card grids are unbound and detTpy is
						// emptied. Otherwise detTpy is rebuilt by calling CargarTarjetas for each
						// remaining range, while Lin is renumbered 1..n.
						if (detTarjeta.Rows.Count == 0)
						{
							dgtarjetas.DataSource = null;
							detTpy.Rows.Clear();
							dgTpy.DataSource = null;
						}
						else
						{
							detTpy.Rows.Clear();
							int ultimaTarjeta = detTarjeta.Rows.Count - 1;
							for (int k = 0; k <= ultimaTarjeta; k++)
							{
								detTarjeta.Rows[k]["Lin"] = k + 1;
								CargarTarjetas(Conversions.ToLong(detTarjeta.Rows[k]["CodProducto"]),
									Conversions.ToString(detTarjeta.Rows[k]["DesdeCodigo"]),
									Conversions.ToString(detTarjeta.Rows[k]["HastaCodigo"]),
									Conversions.ToLong(detTarjeta.Rows[k]["Cantidad"]),
									Conversions.ToLong(TextBox35.Tag));
							}
						}

						// Same cascade for SIM numbers. Renumbering skips rows whose state is
						// Deleted.
						detSimcard.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject("CodProducto = ", TextBox9.Tag), " "));
						pendientes = detSimcard.DefaultView.Count;
						for (int k = 0; k < pendientes; k++)
							detSimcard.DefaultView.Delete(0);
						detSimcard.DefaultView.RowFilter = "";
						if (detSimcard.Rows.Count == 0)
							dgSimcard.DataSource = null;
						else
						{
							int ultimaSimcard = detSimcard.Rows.Count - 1;
							for (int k = 0; k <= ultimaSimcard; k++)
								if (detSimcard.Rows[k].RowState != System.Data.DataRowState.Deleted)
									detSimcard.Rows[k]["Lin"] = k + 1;
						}

						// Same cascade for ESN rows. When none remain, both dgDsn and dgEsn are
						// unbound.
						detDsn.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject("CodProducto = ", TextBox9.Tag), " "));
						pendientes = detDsn.DefaultView.Count;
						for (int k = 0; k < pendientes; k++)
							detDsn.DefaultView.Delete(0);
						detDsn.DefaultView.RowFilter = "";
						if (detDsn.Rows.Count == 0)
						{
							dgDsn.DataSource = null;
							dgEsn.DataSource = null;
						}
						else
						{
							int ultimaDsn = detDsn.Rows.Count - 1;
							for (int k = 0; k <= ultimaDsn; k++)
								detDsn.Rows[k]["Lin"] = k + 1;
						}
					}
					catch (Exception ex)
					{
						// Any error in the cascade is only shown. Renumbering, totals and UI
						// updates still run afterwards.
						_ = Interaction.MsgBox(ex.ToString(), Microsoft.VisualBasic.MsgBoxStyle.OkOnly, null);
					}
					// Sale lines are renumbered 1..n so that Lin again matches grid position.
					int ultimaVenta = detVentas.Rows.Count - 1;
					for (int k = 0; k <= ultimaVenta; k++)
						detVentas.Rows[k]["Lin"] = k + 1;
					// EstadoDetalle is reset before MakeTotales recomputes the totals without the
					// removed line.
					EstadoDetalle = 0;
					MakeTotales();
					// An empty voucher unlocks the header groups and the currency box. While lines
					// exist, the currency cannot be changed.
					if (detVentas.Rows.Count == 0)
					{
						GroupBox2.Enabled = true;
						GroupBox7.Enabled = true;
						TextBox6.Enabled = true;
					}
					else
					{
						TextBox6.Enabled = false;
					}
					// The payment-method button is usable only with lines present, and
					// CalcularVuelto then recomputes the change.
					cmdAceptaFormaCobro.Enabled = detVentas.Rows.Count != 0;
					CalcularVuelto();
				}
				else
				{
					// On refusal, the grid row is unselected and editing returns to the product
					// box.
					dgDetalle.UnSelect(dgDetalle.CurrentRowIndex);
					TextBox9.Focus();
				}
				// The detail entry fields are cleared whatever the answer, and the dialog is
				// disposed.
				limpiarDetalle();
				confirmacion.Dispose();
			}
			// These steps also run when Linea was 0. The seller box becomes editable again only
			// when no lines remain.
			if (detVentas.Rows.Count == 0)
				TextBox7.ReadOnly = false;
			if (detVentas.Rows.Count != 0)
			{
				// With lines, the grid is rebound and the cursor moves to the last row. When
				// empty, table styles and the data source are cleared.
				dgDetalle.DataSource = detVentas;
				dgDetalle.CurrentCell = new DataGridCell(detVentas.Rows.Count - 1, 0);
			}
			else
			{
				dgDetalle.TableStyles.Clear();
				dgDetalle.DataSource = null;
			}
			TextBox9.Focus();
		}

		/// <summary>
		/// Each button is a pair of images: MouseMove on the "1" image shows the "2" image, and
		/// MouseLeave on "2" restores "1". Click handlers sit on the "2" controls, which are the
		/// visible ones under the mouse.
		/// </summary>
		private void Nuevo1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			Nuevo1.Visible = false;
			Nuevo2.Visible = true;
		}

		private void Nuevo2_MouseLeave(object sender, System.EventArgs e)
		{
			Nuevo1.Visible = true;
			Nuevo2.Visible = false;
		}

		private void Zoom1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			Zoom1.Visible = false;
			Zoom2.Visible = true;
		}

		private void Zoom2_MouseLeave(object sender, System.EventArgs e)
		{
			Zoom1.Visible = true;
			Zoom2.Visible = false;
		}

		private void Volcar1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			Volcar1.Visible = false;
			Volcar2.Visible = true;
		}

		private void Volcar2_MouseLeave(object sender, System.EventArgs e)
		{
			Volcar1.Visible = true;
			Volcar2.Visible = false;
		}

		private void Borrar1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			Borrar1.Visible = false;
			Borrar2.Visible = true;
		}

		private void Borrar2_MouseLeave(object sender, System.EventArgs e)
		{
			Borrar1.Visible = true;
			Borrar2.Visible = false;
		}

		private void Copiar1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			Copiar1.Visible = false;
			Copiar2.Visible = true;
		}

		private void Copiar2_MouseLeave(object sender, System.EventArgs e)
		{
			Copiar1.Visible = true;
			Copiar2.Visible = false;
		}

		private void TextBox9_GotFocus(object sender, System.EventArgs e)
		{
			// The product box reports focus as editable only when it is not read-only. The other
			// boxes below pass true.
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), !TextBox9.ReadOnly);
		}

		private void TextBox10_GotFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), true);
		}

		private void TextBox35_GotFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), true);
			// An empty TextBox35 defaults to the Tag and Text of TextBox17.
			if (TextBox35.Text.Trim().Length == 0)
			{
				TextBox35.Tag = RuntimeHelpers.GetObjectValue(TextBox17.Tag);
				TextBox35.Text = TextBox17.Text;
			}
		}

		private void TextBox36_GotFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), true);
			if (TextBox36.Text.Trim().Length == 0)
            {
				// An empty priority box takes RetornarPrioridad, and its description is looked up
				// through Descripcion_Tabla. If that code is 0, the box falls back to
				// TextBox14.Tag and looks the description up again.
				TextBox36.Tag = RetornarPrioridad;
				TextBox36.Text = Principal.funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD",
					Conversions.ToString(TextBox36.Tag), Conversions.ToString(Principal.EmpCodigo));
				if (Operators.ConditionalCompareObjectEqual(TextBox36.Tag, 0, false))
				{
					TextBox36.Tag = RuntimeHelpers.GetObjectValue(TextBox14.Tag);
					TextBox36.Text = Principal.funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", 
						Conversions.ToString(TextBox36.Tag), Conversions.ToString(Principal.EmpCodigo));
				}
			}
		}

		private void txtmoneda3_GotFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), true);
		}

		private void txtmoneda4_GotFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), true);
		}

		private void txtmoneda5_GotFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), true);
		}

		private void txtmoneda6_GotFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), true);
		}

		private void TextBox9_LostFocus(object sender, System.EventArgs e)
		{
			// Every LostFocus handler reports false to MoverLinea.
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), false);
		}

		private void TextBox10_LostFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), false);
		}

		private void TextBox35_LostFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), false);
		}

		private void TextBox36_LostFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), false);
		}

		private void txtmoneda3_LostFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), false);
		}

		private void txtmoneda4_LostFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), false);
		}

		private void txtmoneda5_LostFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), false);
		}

		private void txtmoneda6_LostFocus(object sender, System.EventArgs e)
		{
			MoverLinea(RuntimeHelpers.GetObjectValue(sender), false);
		}

		private void Nuevo2_Click(object sender, System.EventArgs e)
		{
			// Sets txtFocus text to "agregarNuevoDetalle()" and focuses it, following the same
			// pattern as Volcar2_Click.
			txtFocus.Text = "agregarNuevoDetalle()";
			txtFocus.Focus();
		}

		private void Borrar2_Click(object sender, System.EventArgs e)
		{
			// The delete button runs EliminarDetalle for the line held in Linea.
			EliminarDetalle();
		}
		#endregion
	}
}
