using System;
using System.Data;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Stock{
		partial class VentasManuales{

			private void dgCheque_MouseUp(System.Object sender, System.Windows.Forms.MouseEventArgs e){
				if (cmdGrabar.Enabled) {
				try {

                        }catch(Exception ex){
						
                        }finally{
						TextBox30.Focus();
						}
				}
				else {
				TextBox30.Focus();
				}
			}

			private void dgTarjeta_MouseUp(System.Object sender, System.Windows.Forms.MouseEventArgs e){
				if (cmdGrabar.Enabled) {
				try {

                        }catch(Exception ex){
						
                        }finally{
						TextBox32.Focus();
						}
				}
				else {
				TextBox32.Focus();
				}
			}

			private void dgNotaCredito_MouseUp(System.Object sender, System.Windows.Forms.MouseEventArgs e){
				if (cmdGrabar.Enabled) {
				try {

                        }catch(Exception ex){
						
                        }finally{
						TextBox33.Focus();
						}
				}
				else {
				TextBox33.Focus();
				}
			}

			public void LimpiarFormaCobro(){
				TextBox23.Text = "";
				TextBox24.Text = "";
				TxtMoneda30.Text = "";
				TxtMoneda29.Text = "";
				TxtMoneda28.Text = "";
				Label48.Text = "";
				Label45.Text = "";
			}

			public void LimpiarCheque(){
				TextBox30.Text = "";
				TextBox27.Text = "";
				TextBox29.Text = "";
				TextBox26.Text = "";
				TextBox28.Text = "";
				Label55.Text = "";
				Label51.Text = "";
			}

			public void LimpiarTarjeta(){
				TextBox32.Text = "";
				TextBox31.Text = "";
				Label56.Text = "";
			}

			public void LimpiarNotaCredito(){
				TextBox33.Text = "";
			}

			private void TabControl1_SelectedIndexChanged(System.Object sender, System.EventArgs e){
				MostrarDataGridCaja();
				switch (TabControl1.SelectedIndex) {
					case 0:
						TextBox23.Focus();
						break;
					case 1:
						TextBox30.Focus();
						break;
					case 2:
						TextBox32.Focus();
						break;
					case 3:
						TextBox33.Focus();
						break;
				}
			}

			private void DecimalMonedaCobro() {
				decimales = Conversions.ToInteger(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", this.Moneda, Conversions.ToString(Principal.EmpCodigo)));
				if (decimales == 0) {
					canDecimalesFormaCobro = 0;
				}
				else {
					canDecimalesFormaCobro = Conversions.ToInteger(Principal.CANDECIMALESIMPORTE);
				}
				importeFormaCobro.TxtMonedaDecimales = Conversions.ToString(canDecimalesFormaCobro);
				TxtMoneda28.TxtMonedaDecimales = Conversions.ToString(canDecimalesFormaCobro);
			}

			private void CalcularVuelto(){
				if (Conversion.Val(TextBox13.Text) == 0.0 & Conversion.Val(TextBox8.Text)== 0.0) {
					vuelto = (importeIngresado - (decimal)importeTotal);
					diferencia = (importeTotal - importeIngresado);
				}
				else {
					vuelto = 0m;
					diferencia = (importeTotal - importeIngresado);
				}

				TxtMoneda27.Text = Conversions.ToString(vuelto);
				TxtMoneda27.TextoSQL(TxtMoneda27.Text);
				Label37.Text = TxtMoneda27.Text;

				if (vuelto >= 0) {
					diferencia = 0;
				}
			}

			private void MostrarDataGridCaja(){
				
                try {
                        dgFormaCobro.DataSource = null;
                        dgCheque.DataSource = null;
                        dgTarjeta.DataSource = null;
                        dgNotaCredito.DataSource = null;
                        switch (TabControl1.SelectedIndex) {

                                case 0://Forma Cobro
                                        if (dtFormaCobro.Rows.Count != 0) {
                                                dgFormaCobro.DataSource = dtFormaCobro;
                                                int Current = dtFormaCobro.Rows.Count - 1;
                                                System.Windows.Forms.DataGridCell myDataGridCell = new System.Windows.Forms.DataGridCell(Current, 0);
                                                dgFormaCobro.CurrentCell = myDataGridCell;
                                        }
                                        else {
                                                dgFormaCobro.TableStyles.Clear();
                                                dgFormaCobro.DataSource = null;
                                        }
                                        TextBox23.Focus();
                                        break;
                                case 1://Cheque
                                        if (dtCheque.Rows.Count != 0) {
                                                dgCheque.DataSource = dtCheque;
                                                int Current = dtCheque.Rows.Count - 1;
                                                System.Windows.Forms.DataGridCell myDataGridCell = new System.Windows.Forms.DataGridCell(Current, 0);
                                                dgCheque.CurrentCell = myDataGridCell;
                                        }
                                        else {
                                                dgCheque.TableStyles.Clear();
                                                dgCheque.DataSource = null;
                                        }
                                        break;
                                case 2://Tarjeta
                                        if (dtTarjeta.Rows.Count != 0) {
                                                dgTarjeta.DataSource = dtTarjeta;
                                                int Current = dtTarjeta.Rows.Count - 1;
                                                System.Windows.Forms.DataGridCell myDataGridCell = new System.Windows.Forms.DataGridCell(Current, 0);
                                                dgTarjeta.CurrentCell = myDataGridCell;
                                        }
                                        else {
                                                dgTarjeta.TableStyles.Clear();
                                                dgTarjeta.DataSource = null;
                                        }
                                        break;
                                case 3://Nota de Credito
                                        if (dtNotaCredito.Rows.Count != 0) {
                                                dgNotaCredito.DataSource = dtNotaCredito;
                                                int Current = dtNotaCredito.Rows.Count - 1;
                                                System.Windows.Forms.DataGridCell myDataGridCell = new System.Windows.Forms.DataGridCell(Current, 0);
                                                dgNotaCredito.CurrentCell = myDataGridCell;
                                        }
                                        else {
                                                dgNotaCredito.TableStyles.Clear();
                                                dgNotaCredito.DataSource = null;
                                        }
                                        break;
                                case 4://Retencion
                                        if (dtRetencion.Rows.Count != 0) {
                                                dgRetencion.DataSource = dtRetencion;
                                                int Current = dtRetencion.Rows.Count - 1;
                                                System.Windows.Forms.DataGridCell myDataGridCell = new System.Windows.Forms.DataGridCell(Current, 0);
                                                dgRetencion.CurrentCell = myDataGridCell;
                                        }
                                        else {
                                                dgRetencion.TableStyles.Clear();
                                                dgRetencion.DataSource = null;
                                        }
                                        break;
                        }
                }catch(Exception ex){
						
				}
			}

			private void CargarFormaCobro(){

				MakeTableFormaCobro();
				dtFormaCobro.Rows.Clear();

				System.Data.SqlClient.SqlDataReader sqlReader = sentVentasPunto.DsRecorrerFormasCobro(Principal.funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " + Conversions.ToString(Conversion.Val(TextBox1.Text)) + " --", Conversions.ToString(Conversion.Val(TextBox1.Text)), Conversions.ToString(Principal.EmpCodigo)));
				try{
				importeIngresado = 0;

				while (sqlReader.Read()) {
					lineaCobro = Conversions.ToInteger(sqlReader["CODFORMACOBRO"]);
					codForCobro = Conversions.ToLong(sqlReader["CODFORCOBRO"]);
					FormaCobro = Conversions.ToString(sqlReader["NUMFORCOBRO"]);
					codmoneda = Conversions.ToLong(sqlReader["CODMONEDA"]);
					Moneda = Conversions.ToString(sqlReader["MONEDA"]);
					DecimalMonedaCobro();
					cotizacion1.Text = Conversions.ToString(sqlReader["COTIZACION1"]);
					cotizacion1.TextoSQL(cotizacion1.Text);
					cotizacion2.Text = Conversions.ToString(sqlReader["COTIZACION2"]);
					cotizacion2.TextoSQL(cotizacion2.Text);
					importeFormaCobro.Text = Conversions.ToString(sqlReader["IMPORTEFORMACOBRO"]);
					importeFormaCobro.TextoSQL(importeFormaCobro.Text);
					importeCobro = Conversions.ToDecimal(importeFormaCobro.Text);
					if ((Operators.CompareString(Moneda, TextBox6.Text, false) == 0)) {
						importeIngresado += Math.Round(importeCobro, this.canDecimalesRedondeo);
						
					}
					else {
						
						aux = Conversions.ToDecimal(cotizacion1.Text);
						importeAuxiliar = importeCobro * Conversions.ToDecimal(aux);
						aux = Conversions.ToDecimal(TxtMoneda1.Text);
						importeIngresado += Math.Round(importeAuxiliar / Conversions.ToDecimal(aux), this.canDecimalesRedondeo);

					}
					MakeDatasetFormaCobro();
				}
				TxtMoneda25.Text = Conversions.ToString(importeIngresado);
				TxtMoneda25.TextoSQL(TxtMoneda25.Text);

                        dgFormaCobro.CaptionText = "Formas de Cobro";
                }catch(Exception ex){
				Interaction.MsgBox(ex.ToString());
				}finally{
					sqlReader.Close();
					MakeStyleFormaCobro();
				}

			}

			private void MakeTableFormaCobro(){

				dtFormaCobro = new System.Data.DataTable("dtFormaCobro");
				dtFormaCobro.Clear();

				// Define DataColumn objects.
				System.Data.DataColumn[] listKeys = new System.Data.DataColumn[2];
				System.Data.DataColumn Linea = new System.Data.DataColumn("Linea", typeof(int));
				System.Data.DataColumn CodForCobro = new System.Data.DataColumn("CodForCobro", typeof(int));
				System.Data.DataColumn FormaCobro = new System.Data.DataColumn("FormaCobro", Type.GetType("System.String"));
				System.Data.DataColumn CodMoneda = new System.Data.DataColumn("CodMoneda", typeof(int));
				System.Data.DataColumn Moneda = new System.Data.DataColumn("Moneda", Type.GetType("System.String"));
				System.Data.DataColumn Cotizacion1 = new System.Data.DataColumn("Cotizacion1", Type.GetType("System.String"));
				System.Data.DataColumn Cotizacion2 = new System.Data.DataColumn("Cotizacion2", Type.GetType("System.String"));
				System.Data.DataColumn ImporteFormaCobro = new System.Data.DataColumn("ImporteFormaCobro", Type.GetType("System.String"));


				// Add DataColumn objects to DataTable.
				dtFormaCobro.Columns.Add(Linea);
				listKeys[0] = Linea;
				dtFormaCobro.PrimaryKey = listKeys;
				dtFormaCobro.Columns.Add(CodForCobro);
				dtFormaCobro.Columns.Add(FormaCobro);
				dtFormaCobro.Columns.Add(CodMoneda);
				dtFormaCobro.Columns.Add(Moneda);
				dtFormaCobro.Columns.Add(Cotizacion1);
				dtFormaCobro.Columns.Add(Cotizacion2);
				dtFormaCobro.Columns.Add(ImporteFormaCobro);

			}

			private void MakeDatasetFormaCobro(){

				if (modificarFormaCobro) {
					dtFormaCobro.Rows[this.Linea]["CodForCobro"] = codForCobro;
					dtFormaCobro.Rows[this.Linea]["FormaCobro"] = FormaCobro;
					dtFormaCobro.Rows[this.Linea]["CodMoneda"] = codmoneda;
					dtFormaCobro.Rows[this.Linea]["Moneda"] = Moneda;
					dtFormaCobro.Rows[this.Linea]["Cotizacion1"] = cotizacion1.Text;
					dtFormaCobro.Rows[this.Linea]["Cotizacion2"] = cotizacion2.Text;
					dtFormaCobro.Rows[this.Linea]["ImporteFormaCobro"] = importeFormaCobro.Text;

					modificarFormaCobro = false;
					modificarCheque = false;
					modificarTarjeta = false;
					modificarNotaCredito = false;

				}
				else {
					// Create new DataRow Objects
					System.Data.DataRow Row;
					int Linea = dtFormaCobro.Rows.Count + 1;
					Row = dtFormaCobro.NewRow();
					Row["Linea"] = this.lineaCobro;
					dtFormaCobro.Rows.Add(Row);

					dtFormaCobro.Rows[Linea -1]["CodForCobro"] = codForCobro;
					dtFormaCobro.Rows[Linea - 1]["FormaCobro"] = FormaCobro;
					dtFormaCobro.Rows[Linea - 1]["CodMoneda"] = codmoneda;
					dtFormaCobro.Rows[Linea - 1]["Moneda"] = Moneda;
					dtFormaCobro.Rows[Linea - 1]["Cotizacion1"] = cotizacion1.Text;
					dtFormaCobro.Rows[Linea - 1]["Cotizacion2"] = cotizacion2.Text;
					dtFormaCobro.Rows[Linea - 1]["ImporteFormaCobro"] = importeFormaCobro.Text;

				}

			}

			private void MakeStyleFormaCobro(){
				System.Windows.Forms.DataGridTableStyle TableStyleFormaCobro = new System.Windows.Forms.DataGridTableStyle();
				TableStyleFormaCobro.MappingName = "dtFormaCobro";
				TableStyleFormaCobro.AlternatingBackColor = System.Drawing.Color.LightGray;

				System.Windows.Forms.DataGridTextBoxColumn columna;
				columna = new System.Windows.Forms.DataGridTextBoxColumn();
				columna.MappingName = "Linea";
				columna.HeaderText = "Linea";
				columna.Width = 0;
				TableStyleFormaCobro.GridColumnStyles.Add(columna);

				columna = new System.Windows.Forms.DataGridTextBoxColumn();
				columna.MappingName = "FormaCobro";
				columna.HeaderText = "Tipo";
				columna.Width = 60;
				TableStyleFormaCobro.GridColumnStyles.Add(columna);

				columna = new System.Windows.Forms.DataGridTextBoxColumn();
				columna.MappingName = "Moneda";
				columna.HeaderText = "Moneda";
				columna.Width = 80;
				TableStyleFormaCobro.GridColumnStyles.Add(columna);

				columna = new System.Windows.Forms.DataGridTextBoxColumn();
				columna.MappingName = "ImporteFormaCobro";
				columna.HeaderText = "Importe";
				columna.Width = 125;
				TableStyleFormaCobro.GridColumnStyles.Add(columna);

				TableStyleFormaCobro.SelectionBackColor = System.Drawing.Color.PaleGreen;

				dgFormaCobro.ReadOnly = true;
				dgFormaCobro.TableStyles.Clear();
				dgFormaCobro.TableStyles.Add(TableStyleFormaCobro);

			}

			private void AgregarFormaCobro(){
				if (TextBox23.Text.Trim().CompareTo("")== 0) {
					Mensajes("Ingrese una Forma de cobro");
					TextBox23.Focus();
				}
				else {
					if (TextBox24.Text.Trim().CompareTo("")== 0) {
						Mensajes("Ingrese una Moneda");
						TextBox24.Focus();
					}
					else {
						if (Conversions.ToDecimal(TxtMoneda30.Text.Trim())== 0) {
							Mensajes("Ingrese una cotizacion");
							TxtMoneda30.Focus();
						}
						else {
							if (Conversions.ToDecimal(TxtMoneda29.Text.Trim())== 0) {
								Mensajes("Ingrese una cotizacion");
								TxtMoneda29.Focus();
							}
							else {
								if (Conversions.ToDecimal(TxtMoneda28.Text.Trim())== 0) {
									Mensajes("Ingrese un Importe");
									TxtMoneda28.Focus();
								}
								else {

                                    if (!this.modificarFormaCobro) {
                                        this.lineaCobro = this.dtFormaCobro.Rows.Count + 1;
                                    }
                                        
                                    cotizacion1.Text = TxtMoneda30.Text;
									cotizacion2.Text = TxtMoneda29.Text;
									importeFormaCobro.Text = TxtMoneda28.Text;

									aceptar = true;

									switch (TextBox23.Text) {

										case "CHE":
											AgregarCheque();
											break;
										case "TAR":
											AgregarTarjeta();
											break;
										case "NC":
											AgregarNotaCredito();
											break;
										case "RET":
											AgregarRetencion();
											modificarRetencion = false;
											break;
									}

									if (!aceptar) {
										return;
									}

									importeCobro = Conversions.ToDecimal(importeFormaCobro.Text);
									if ((Operators.CompareString(Moneda, TextBox6.Text, false) == 0)) {
										importeIngresado += Math.Round(importeCobro, this.canDecimalesRedondeo);
									}
									else {
                                        aux = Conversions.ToDecimal(cotizacion1.Text);
										importeAuxiliar = importeCobro * Conversions.ToDecimal(aux);
										aux = Conversions.ToDecimal(TxtMoneda1.Text);
                                        importeIngresado += Math.Round(importeAuxiliar / Conversions.ToDecimal(aux), this.canDecimalesRedondeo);

                                    }

                                    TxtMoneda25.Text = Conversions.ToString(importeIngresado);
									TxtMoneda25.TextoSQL(TxtMoneda25.Text);

									cmdEliminaFormaCobro.Enabled = false;

									LimpiarFormaCobro();
									MakeDatasetFormaCobro();
									MakeStyleFormaCobro();

									MostrarDataGridCaja();
									CalcularVuelto();

									TextBox23.Focus();

								}
							}
						}
					}
				}

			}

			private void AgregarRetencion(){
				WinPopup.WinPopup popup;

				if (TextBox48.Text.Trim().CompareTo("")== 0) {
					TabControl1.SelectedTab = TabPage1;
					popup = WinPopup1;
					Principal.Mensaje("Ingrese un Numero", ref popup);
					WinPopup1 = popup;
					aceptar = false;
					TextBox48.Focus();
				}
				else {
					if (TextBox49.Text.Trim().CompareTo("")== 0) {
						TabControl1.SelectedTab = TabPage1;
						popup = WinPopup1;
						Principal.Mensaje("Ingrese una Fecha", ref popup);
						WinPopup1 = popup;
						aceptar = false;
						TextBox49.Focus();
					}
					else {
						NumRetencion = TextBox48.Text;
						FechaRet = TextBox49.Text;

						//'Verificamos si el numero ya fue usado'
						int i;
						for (i = 0; i <= dtRetencion.Rows.Count - 1; i++) {
							if (Conversions.ToBoolean(Operators.CompareObjectEqual(NumRetencion, dtRetencion.Rows[i]["Numero"], false)) && (!modificarFormaCobro || Conversions.ToBoolean(Operators.CompareObjectNotEqual(dtFormaCobro.Rows[lineaCobro]["LINEA"], dtRetencion.Rows[i]["LINEA"], false)))) {
								TabControl1.SelectedTab = TabPage1;
								popup = WinPopup1;
								Principal.Mensaje("Ya ha ingresado este Número", ref popup);
								WinPopup1 = popup;
								aceptar = false;
								TextBox48.Focus();
								return;
							}
						}

						LimpiarRetencion();
						MakeDatasetRetencion();
						MakeStyleRetencion();
						MostrarDataGridCaja();

					}
				}
			}

			public void LimpiarRetencion(){
				TextBox48.Text = "";
				TextBox49.Text = "";
			}

			private void MakeDatasetRetencion(){
                int i;

                if (this.modificarRetencion) {
                    int num = this.dtRetencion.Rows.Count - 1;
                    for (i = 0; i <= num; i++) {
                        if (Operators.ConditionalCompareObjectEqual(this.dtFormaCobro.Rows[this.lineaCobro]["LINEA"], this.dtRetencion.Rows[i]["Linea"], false)) {
                            this.dtRetencion.Rows[i]["Numero"] = this.NumRetencion;
                            break;
                        }
                    }
                }
                else {
                    DataRow row;
                    int num2 = this.dtRetencion.Rows.Count + 1;
                    row = this.dtRetencion.NewRow();
                    row["Linea"] = this.lineaCobro;
                    this.dtRetencion.Rows.Add(row);
                    this.dtRetencion.Rows[num2 - 1]["Linea"] = this.lineaCobro;
                    this.dtRetencion.Rows[num2 - 1]["Numero"] = this.NumRetencion;
                    this.dtRetencion.Rows[num2 - 1]["FechaRet"] = this.FechaRet;
                }
            }

			private void MakeStyleRetencion(){
				System.Windows.Forms.DataGridTableStyle TableStyleRetencion = new System.Windows.Forms.DataGridTableStyle();
				TableStyleRetencion.MappingName = "dtRetencion";
				TableStyleRetencion.AlternatingBackColor = System.Drawing.Color.LightGray;

				System.Windows.Forms.DataGridTextBoxColumn columna;
				columna = new System.Windows.Forms.DataGridTextBoxColumn();
				columna.MappingName = "Linea";
				columna.HeaderText = "Linea";
				columna.Width = 0;
				TableStyleRetencion.GridColumnStyles.Add(columna);

				columna = new System.Windows.Forms.DataGridTextBoxColumn();
				columna.MappingName = "Numero";
				columna.HeaderText = "Numero";
				columna.Width = 300;
				TableStyleRetencion.GridColumnStyles.Add(columna);

				columna = new System.Windows.Forms.DataGridTextBoxColumn();
				columna.MappingName = "FechaRet";
				columna.HeaderText = "FechaRet";
				columna.Width = 300;
				TableStyleRetencion.GridColumnStyles.Add(columna);

				TableStyleRetencion.SelectionBackColor = System.Drawing.Color.PaleGreen;

				dgRetencion.ReadOnly = true;
				dgRetencion.TableStyles.Clear();
				dgRetencion.TableStyles.Add(TableStyleRetencion);
			}

			private void EliminarFormaCobro(){
				int i;

				if (this.lineaCobro < 0) {
				}
				else {
					//'-----------------------------------------'
					//'PREGUNTAMOS SI DESEA ELIMINAR EL FORMA DE COBRO'
					//'-----------------------------------------'
					if (Interaction.MsgBox("¿Esta seguro de eliminar esta Forma de Cobro?", MsgBoxStyle.YesNo | MsgBoxStyle.Question, "Eliminar Factura ingresada") != MsgBoxResult.Yes) {

						dgFormaCobro.UnSelect(this.Linea);
					}
					else {

						object objectValue = dtFormaCobro.Rows[lineaCobro]["FormaCobro"];

						if (Operators.ConditionalCompareObjectEqual(objectValue, "CHE", false)) {
							EliminaCheque();
						}
						else {
							if (Operators.ConditionalCompareObjectEqual(objectValue, "TAR", false)) {
								EliminaTarjeta();
							}
							else {
								if (Operators.ConditionalCompareObjectEqual(objectValue, "NC", false)) {
									EliminaNotaCredito();
								}
								else {
									if (Operators.ConditionalCompareObjectEqual(objectValue, "RET", false)) {
										EliminaRetencion();
									}
								}
							}
						}

						dtFormaCobro.Rows[lineaCobro].Delete();

						importeIngresado = 0;
						int num = dtFormaCobro.Rows.Count - 1;
						for (i = 0; i <= num; i++) {
							cotizacion1.Text = Conversions.ToString(dtFormaCobro.Rows[i]["Cotizacion1"]);
							importeFormaCobro.Text = Conversions.ToString(dtFormaCobro.Rows[i]["ImporteFormaCobro"]);
							importeIngresado = (decimal)(Convert.ToDouble(importeIngresado) + Math.Round(Conversions.ToDouble(importeFormaCobro.Text) * Conversions.ToDouble(cotizacion1.Text) / Conversions.ToDouble(TxtMoneda1.Text), this.canDecimalesRedondeo));
                        }

                        TxtMoneda25.Text = Conversions.ToString(importeIngresado);
						TxtMoneda25.TextoSQL(TxtMoneda25.Text);
						CalcularVuelto();
						
					}

					modificarFormaCobro = false;
					modificarCheque = false;
					modificarTarjeta = false;
					modificarNotaCredito = false;
					LimpiarFormaCobro();
					LimpiarCheque();
					LimpiarTarjeta();

				}

				MostrarDataGridCaja();

				if (detVentas.Rows.Count != 0) {
					cmdAceptaFormaCobro.Enabled = true;
				}
				else {
					cmdAceptaFormaCobro.Enabled = false;
				}

				TextBox23.Focus();
				cmdEliminaFormaCobro.Enabled = false;
			}
		}

}
