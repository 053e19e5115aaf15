/*
 * Event handlers for the purchase form's entry fields: arrow keys move focus between fields, and
 * each field's Validated handler checks the entered code through Principal.funcion, shows the
 * returned text with Principal.Mensaje and fills linked labels and fields. Several handlers branch
 * on cmdGrabar: while it is enabled its caption picks new-record or edit behaviour, and while it
 * is disabled the receipt number field searches for an existing purchase instead. The product
 * handler loads the product's data by binding, converts its costs to the invoice currency, adds
 * tax and fills the line amounts. Company scoping comes from Principal.EmpCodigo in every lookup.
 */
using Funcion;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Stock
{
    public partial class CompraFennobex
    {
        /// <summary>
        /// Up and Down both send focus to TextBox18, so this field has a single neighbour in either
        /// direction.
        /// </summary>
        private void TxtMoneda22_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            // up = 38
            // down = 40
            if (e.KeyCode == System.Windows.Forms.Keys.Up)
            {
                TextBox18.Focus();
            }
            else if (e.KeyCode == System.Windows.Forms.Keys.Down)
            {
                TextBox18.Focus();
            }
        }

        private void TxtMoneda23_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            // up = 38
            // down = 40
            if (e.KeyCode == System.Windows.Forms.Keys.Up)
            {
                TxtMoneda2.Focus();
            }
            else if (e.KeyCode == System.Windows.Forms.Keys.Down)
            {
                TextBox23.Focus();
            }
        }

        /// <summary>
        /// Up goes back to TxtMoneda23 and Down goes on to TextBox9, which continues the chain that
        /// TxtMoneda23_KeyDown starts.
        /// </summary>
        private void _KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            // up = 38
            // down = 40
            if (e.KeyCode == System.Windows.Forms.Keys.Up)
            {
                TxtMoneda23.Focus();
            }
            else if (e.KeyCode == System.Windows.Forms.Keys.Down)
            {
                TextBox9.Focus();
            }
        }

        private void Fecha1_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            // up = 38
            // down = 40
            if (e.KeyCode == System.Windows.Forms.Keys.Up)
            {
                TextBox3.Focus();
            }
            else if (e.KeyCode == System.Windows.Forms.Keys.Down)
            {
                TextBox7.Focus();
            }
        }

        /// <summary>
        /// Both arrow keys go to Fecha2, so the arrows move focus instead of changing the spinner
        /// value.
        /// </summary>
        private void NumericUpDown1_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            // up = 38
            // down = 40
            if (e.KeyCode == System.Windows.Forms.Keys.Up)
            {
                Fecha2.Focus();
            }
            else if (e.KeyCode == System.Windows.Forms.Keys.Down)
            {
                Fecha2.Focus();
            }
        }

        /// <summary>
        /// Only the Delete key is handled, and only after the user confirms the Yes/No prompt.
        /// </summary>
        private void dgDetalle_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            if (e.KeyCode == System.Windows.Forms.Keys.Delete)
            {
                // Any answer other than Yes, including closing the box, leaves the grid untouched.
                if (Interaction.MsgBox("Desea eliminar la linea del Detalle?", Constants.vbYesNo) == MsgBoxResult.Yes)
                {
                    // The only action on Yes is the "Borrando" popup message.
                    Principal.Mensaje("Borrando", ref WinPopup1);
                }
            }
        }

        /// <summary>
        /// Validates the branch code and then picks the branch's cost centre for TextBox12.
        /// </summary>
        private void TextBox8_Validated(object sender, System.EventArgs e)
        {
            Funcion.Funcion @static = Principal.funcion;
            string text = @static.validacion_codigo_tabla_dependiente(this.cmdGrabar, TextBox8, Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo);

            Principal.Mensaje(text, ref WinPopup1);
            // Reads cmdGrabar.Enabled as it stands after the validation call, so a failed
            // validation that leaves it disabled skips the cost centre lookup.
            if (this.cmdGrabar.Enabled)
            {
                // The filter is appended to the table argument, so Maximo runs over the chosen
                // branch's cost centres only. Val turns a non-numeric tag into 0, which gives the
                // filter CODSUCURSAL = 0.
                TextBox12.Tag = Principal.funcion.Maximo("CODCENTRO", "CENTROCOSTO WHERE CODSUCURSAL = " + Conversions.ToString(Conversion.Val(TextBox8.Tag)) + " ");
                // A result of 0 means no cost centre was found for the branch, and the default
                // cost centre is used instead.
                if (Conversion.Val(TextBox12.Tag) != 0.0)
                {
                    // The number and the description both come from the same CODCENTRO held in
                    // TextBox12.Tag.
                    TextBox12.Text = Principal.funcion.Descripcion_Tabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", Conversions.ToString(Conversion.Val(TextBox12.Tag)), Conversions.ToString(Principal.EmpCodigo));
                    Label32.Text = Principal.funcion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", Conversions.ToString(Conversion.Val(TextBox12.Tag)), Conversions.ToString(Principal.EmpCodigo));
                }
                else
                {
                    CentroCostoPredeterminado();
                }
            }
        }

        /// <summary>
        /// Validates the supplier and, if cmdGrabar is still enabled, fills the supplier's stamp
        /// number, its NUMEROTOL value and its full name, then reruns AcumuladoFacturaContado.
        /// </summary>
        private void TextBox2_Validated(object sender, System.EventArgs e)
        {
            Funcion.Funcion @static = Principal.funcion;
            string text = @static.validacion_codigo_tabla_dependiente(this.cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "NUMPROVEEDOR", Principal.EmpCodigo);

            Principal.Mensaje(text, ref WinPopup1);
            if (this.cmdGrabar.Enabled)
            {
                // These lookups key on the typed supplier number in TextBox2.Text, not on the code
                // held in its Tag.
                TextBox24.Text = Principal.funcion.Descripcion_Tabla("RTRIM(NROTIMBRADO)", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, Conversions.ToString(Principal.EmpCodigo));
                // ISNULL makes a supplier with no NUMEROTOL give an empty string.
                TextBox26.Text = Principal.funcion.Descripcion_Tabla("ISNULL(NUMEROTOL,'')", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, Conversions.ToString(Principal.EmpCodigo));
                Label64.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, Conversions.ToString(Principal.EmpCodigo));
                AcumuladoFacturaContado();
            }
        }

        /// <summary>
        /// Validates the receipt type, proposes the next receipt number for type "EX", and loads
        /// the printer name for the selected type.
        /// </summary>
        private void TextBox3_Validated(object sender, System.EventArgs e)
        {
            Funcion.Funcion @static = Principal.funcion;

            string text = @static.validacion_codigo_tabla_dependiente(this.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo);

            Principal.Mensaje(text, ref WinPopup1);
            // Only the trimmed code "EX" gets a proposed number, and the comparison is
            // case-sensitive.
            if (Operators.CompareString(TextBox3.Text.Trim(), "EX", false) == 0)
            {
                // The filter text ends in " AND IP" and is passed where the key column goes, with
                // Principal.IpMaquina as the value. For example, branch tag 2 and type tag 5 give
                // "CODSUCURSAL = 2 AND CODCOMPROBANTE = 5 AND IP".
                if (Principal.funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject("CODSUCURSAL = ", TextBox8.Tag), " AND CODCOMPROBANTE = "), TextBox3.Tag), " AND IP")), Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo)))
                    TextBox4.Text = Principal.funcion.Descripcion_Tabla("ULTIMO", "DETPC", Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject("CODSUCURSAL = ", TextBox8.Tag), " AND CODCOMPROBANTE = "), TextBox3.Tag), " AND IP")), Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo));
                else
                {
                    // With no matching range row the number stays blank, and the increment below
                    // is skipped.
                    TextBox4.Text = "";
                }

                if (Operators.CompareString(TextBox4.Text, "", false) != 0)
                {
                    // The proposed number is the last used one plus one. Example: ULTIMO 150
                    // becomes 151.
                    TextBox4.Text = Conversions.ToString(Conversion.Val(TextBox4.Text) + 1.0);
                    // The number is cleared once it exceeds the range's upper bound RANGO2.
                    // Example: ULTIMO 150 with RANGO2 150 gives 151 > 150, so the field is left
                    // empty.
                    if (Conversion.Val(TextBox4.Text) > Principal.funcion.Validar_Tabla("RANGO2", "DETPC", Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject("CODSUCURSAL = ", TextBox8.Tag), " AND CODCOMPROBANTE = "), TextBox3.Tag), " AND IP")), Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo)))
                        TextBox4.Text = "";
                }
            }

            // A type tag of 0 means no valid type, so the printer lookup and the focus move are
            // both skipped.
            if (Conversions.ToBoolean(Operators.NotObject(Operators.CompareObjectEqual(TextBox3.Tag, 0, false))))
            {
                // The name is reset first, so it stays empty when the query fails or returns no
                // rows.
                Principal.nomImpresora = "";
                try
                {
                    dr = this.SentRangoComprobanteDetalle.Ultimo(Conversions.ToLong(TextBox3.Tag), Principal.IpMaquina, Principal.EmpCodigo, Conversions.ToLong(TextBox8.Tag));
                    try
                    {
                        // Each row overwrites the name, so the last row read wins.
                        while (dr.Read())
                            Principal.nomImpresora = Conversions.ToString(dr["impresora"]);
                    }
                    catch (System.Exception ex)
                    {
                        // Read errors are swallowed. The finally block still closes the reader.
                        ProjectData.SetProjectError(ex);
                        ProjectData.ClearProjectError();
                    }
                    finally
                    {
                        dr.Close();
                    }
                }
                catch (System.Exception ex)
                {
                    // A failure in Ultimo itself is swallowed too, so nothing reaches the user and
                    // nomImpresora stays "".
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }

                TextBox4.Focus();
            }
        }

        /// <summary>
        /// Checks the typed receipt number against existing purchases. Entry mode or search mode is
        /// chosen by cmdGrabar.Enabled.
        /// </summary>
        private void TextBox4_Validated(object sender, System.EventArgs e)
        {
            long number;
            long val;
            long number3;

            if (this.cmdGrabar.Enabled)
            {
                // Entry mode covers both captions: "&Grabar" for a new record and "&GrabarMod."
                // for an edit.
                if (Operators.CompareString(this.cmdGrabar.Text, "&Grabar", false) == 0 | Operators.CompareString(this.cmdGrabar.Text, "&GrabarMod.", false) == 0)
                {
                    if (TextBox4.Text.Length > 0)
                    {
                        number = Conversions.ToLong(TextBox3.Tag);
                        val = Conversions.ToLong(TextBox2.Tag);
                        // The extra filter text is appended after the company code, so a match
                        // needs the same number, receipt type and supplier. It returns CODCOMPRA,
                        // or 0 when there is none.
                        number3 = Principal.funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, Conversions.ToString(Principal.EmpCodigo) + " AND CODCOMPROBANTE = " + Conversions.ToString(number) + " AND CODPROVEEDOR = " + Conversions.ToString(val) + " ");
                        if (number3 == 0L)
                        {
                            // 0 means the number is free for this type and supplier.
                            Principal.Mensaje("Codigo nuevo", ref WinPopup1);
                        }
                        else
                        {
                            // Only a new entry switches to the existing purchase. In edit mode a
                            // duplicate number is left as typed, with no message.
                            if (Operators.CompareString(this.cmdGrabar.Text, "&Grabar", false) == 0)
                            {
                                TextBox1.Text = Conversions.ToString(number3);
                                if (this.cmdGrabar.Enabled)
                                {
                                    Principal.Mensaje("Comprobante ya Existe..!!!", ref WinPopup1);
                                }

                                HabilitarBotones();
                                HabilitarShow();
                                // Loads the found purchase by its CODCOMPRA, which was just
                                // written to TextBox1.
                                AsignarDataBindsBuscar(Conversions.ToLong(TextBox1.Text));
                                CargarDatos = true;
                            }
                        }
                    }
                    else
                    {
                        // An empty number in entry mode only shows a prompt. Focus is not moved.
                        Principal.Mensaje("Ingrese número de comprobante..!", ref WinPopup1);
                    }
                }
            }
            else if (TextBox4.Text.Length > 0)
            {
                // Search mode needs the receipt type first, because TextBox3.Tag is part of the
                // filter.
                if (TextBox3.Text.Length == 0)
                {
                    Principal.Mensaje("Ingrese el Tipo de comprobante", ref WinPopup1);
                    TextBox3.Focus();
                    return;
                }

                number = Conversions.ToLong(TextBox3.Tag);
                // The number is upper-cased before the lookup, so a letter typed in lowercase
                // still matches.
                TextBox4.Text = TextBox4.Text.ToUpper();
                // Unlike entry mode, this search has no supplier filter, so any purchase with this
                // number and type matches.
                long number2 = Principal.funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, Conversions.ToString(Principal.EmpCodigo) + " AND CODCOMPROBANTE = " + Conversions.ToString(number) + " ");
                // TextBox1 is set even when the result is 0.
                TextBox1.Text = Conversions.ToString(number2);
                if (number2 == 0L)
                {
                    Principal.Mensaje("Comprobante no Existe!!!", ref WinPopup1);
                }
                else
                {
                    HabilitarBotones();
                    AsignarDataBindsBuscar(Conversions.ToLong(TextBox1.Text));
                    CargarDatos = true;
                }
            }
        }

        /// <summary>
        /// Validates the currency. An empty field restores the default currency, and a filled field
        /// recalculates the dependent values.
        /// </summary>
        private void TextBox6_Validated(object sender, System.EventArgs e)
        {
            Funcion.Funcion @static = Principal.funcion;

            string text = @static.validacion_codigo_tabla_dependiente(this.cmdGrabar, TextBox6, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo);

            Principal.Mensaje(text, ref WinPopup1);
            if (Operators.CompareString(TextBox6.Text, "", false) == 0)
            {
                MonedaPredeterminada();
            }
            else
            {
                // These run in this fixed order once a currency code is entered, ending with
                // AcumuladoFacturaContado.
                DecimalCotizacion();
                decimalmoneda();
                MonedaCotizacion();
                PorcentajePredeterminado();
                AcumuladoFacturaContado();
            }
        }

        /// <summary>
        /// A blank person-in-charge code is allowed and skips validation entirely.
        /// </summary>
        private void TextBox7_Validated(object sender, System.EventArgs e)
        {
            if (TextBox7.Text.Trim().Length > 0)
            {
                bool flag = true;
                // The initial true is always replaced by this lookup's result.
                flag = Principal.funcion.Validar_Tabla_cod_string("NUMRESPONSABLE", "RESPONSABLE", " NUMRESPONSABLE", TextBox7.Text, Conversions.ToString(Principal.EmpCodigo));
                if (flag)
                {
                    Label29.Text = Principal.funcion.Descripcion_Tabla("DESRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", TextBox7.Text, Conversions.ToString(Principal.EmpCodigo));
                }
                else
                {
                    // An unknown code clears the field and its label and sends focus back, so the
                    // user has to correct it.
                    Principal.Mensaje("Codigo no existe", ref WinPopup1);
                    TextBox7.Text = "";
                    Label29.Text = "";
                    TextBox7.Focus();
                }
            }
        }

        /// <summary>
        /// Looks up an active product by barcode, rejects duplicates and inactive products, loads
        /// its data by binding, converts its costs and fills the line amounts.
        /// </summary>
        private void TextBox9_Validated(object sender, System.EventArgs e)
        {
            long number;
            decimal number2;
            decimal number3;
            if (Operators.CompareString(TextBox9.Text, "", false) != 0)
            {
                // The PRODUCTOACTIVO = 1 filter is appended after the company code, and 0 comes
                // back when no active product has this barcode.
                number = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Conversions.ToString(Principal.EmpCodigo) + " AND PRODUCTOACTIVO = 1 ");
                if (number != 0L)
                {
                    // When EstadoDetalle is 0 the quantity defaults to 1.
                    if (EstadoDetalle == 0)
                    {
                        decimal number4 = decimal.One;
                        TxtMoneda3.Text = Conversions.ToString(number4);
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text);
                    }

                    // Scans every detail row through its "codigo" column. A match counts as a
                    // duplicate only while EstadoDetalle is 0, so the same product is accepted in
                    // any other state.
                    int num = detCompra.Rows.Count;
                    int i = 1;
                    while (i <= num)
                    {
                        // The row value is compared with the barcode text, so "codigo" must hold
                        // the barcode for a duplicate to be caught.
                        if (Conversions.ToBoolean(Operators.AndObject(Operators.CompareObjectEqual(detCompra.Rows[i - 1]["codigo"], TextBox9.Text, false), EstadoDetalle == 0)))
                        {
                            Principal.Mensaje("Este producto ya fue ingresado", ref WinPopup1);
                            TextBox9.Text = "";
                            TextBox10.Text = "";
                            TxtMoneda3.Text = "";
                            TxtMoneda4.Text = "";
                            TxtMoneda5.Text = "";
                            TxtMoneda6.Text = "";
                            TextBox9.Focus();
                            return;
                        }

                        // checked makes an overflow of the counter throw instead of wrapping.
                        i = checked(i + 1);
                    }

                    var dataRow = new System.Data.DataTable();
                    TextBox9.Tag = number;
                    dataRow.Rows.Clear();
                    // The first DataTable and its Rows.Clear are discarded here, because the
                    // product query supplies the table that gets bound.
                    dataRow = sentCompras.Productos_Datos(number, Principal.EmpCodigo);
                    LimpiarDatabindsMoneda();
                    LimpiarDatabinds();
                    activotxt.DataBindings.Clear();
                    // Adding each Binding fills its control from the product table. TextBox10.Tag
                    // receives the product's currency code for the comparison further down.
                    TextBox10.DataBindings.Add(new System.Windows.Forms.Binding("Text", dataRow, "DESPRODUCTO"));
                    TextBox10.DataBindings.Add(new System.Windows.Forms.Binding("Tag", dataRow, "CODMONEDA"));
                    // Runs after TextBox10.Tag is bound to the product currency and before the
                    // cost fields are bound.
                    DecimalCotizacionProducto();
                    TxtMoneda4.DataBindings.Add(new System.Windows.Forms.Binding("Text", dataRow, "ULTIMOCOSTO"));
                    TxtMoneda25.DataBindings.Add(new System.Windows.Forms.Binding("Text", dataRow, "COSTOPP"));
                    TxtMoneda27.DataBindings.Add(new System.Windows.Forms.Binding("Text", dataRow, "STOCKACTUAL"));
                    TxtMoneda28.DataBindings.Add(new System.Windows.Forms.Binding("Text", dataRow, "COSTOPP"));
                    TxtMoneda17.DataBindings.Add(new System.Windows.Forms.Binding("Text", dataRow, "PORCENTAJEIVA"));
                    TxtMoneda20.DataBindings.Add(new System.Windows.Forms.Binding("Text", dataRow, "COHEFICIENTEIVA"));
                    TextBox19.DataBindings.Add(new System.Windows.Forms.Binding("Tag", dataRow, "PRODUCTOACTIVO"));
                    CodigoLinea.DataBindings.Add(new System.Windows.Forms.Binding("Text", dataRow, "CODLINEA"));
                    LimpiarDatabindsMoneda();
                    LimpiarDatabinds();
                    TxtMoneda17.TextoSQL(TxtMoneda17.Text);
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text);
                    CotizacionMonedaProducto();
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text);
                    // An inactive flag on the product stops the line and clears the barcode.
                    if (Operators.ConditionalCompareObjectEqual(TextBox19.Tag, 0, false))
                    {
                        Principal.Mensaje("Este producto ya está INACTIVO...", ref WinPopup1);
                        TextBox9.Text = "";
                        TextBox9.Focus();
                        return;
                    }

                    // The invoice currency code is kept in codmoneda for use elsewhere in the
                    // class.
                    codmoneda = Conversions.ToLong(TextBox6.Tag);
                    // Costs are converted only when the product's currency differs from the
                    // invoice currency in TextBox6.Tag.
                    if (Operators.ConditionalCompareObjectNotEqual(TextBox10.Tag, TextBox6.Tag, false))
                    {
                        decimal num2 = Conversions.ToDecimal(TxtMoneda4.Text);
                        decimal num3 = Conversions.ToDecimal(TxtMoneda25.Text);
                        decimal value = Conversions.ToDecimal(TxtMoneda15.Text);
                        decimal value2 = Conversions.ToDecimal(TxtMoneda1.Text);
                        decimal num4 = default;
                        decimal num5 = default;
                        // Each cost is multiplied by TxtMoneda15 and divided by TxtMoneda1.
                        // Example: cost 10, TxtMoneda15 7000 and TxtMoneda1 1 give 70000. A 0 in
                        // TxtMoneda1 throws DivideByZeroException.
                        num4 = num2 * value;
                        num5 = num3 * value;
                        num4 /= value2;
                        num5 /= value2;
                        // Both converted costs are also stored in ultimoC and costoppUltimo.
                        ultimoC = num4;
                        costoppUltimo = num5;
                        TxtMoneda4.Text = Conversions.ToString(num4);
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text);
                        TxtMoneda25.Text = Conversions.ToString(num5);
                        TxtMoneda25.TextoSQL(TxtMoneda25.Text);
                    }

                    // Adds the tax percentage from TxtMoneda17 to the last cost.
                    number2 = Conversions.ToDecimal(TxtMoneda4.Text);
                    number3 = Conversions.ToDecimal(TxtMoneda17.Text);
                    decimal num6;
                    // Currencies with decimals round the tax to 5 places, and a currency with
                    // candecimales 0 rounds it to whole units. Example: cost 100000 at 10 gives
                    // 110000, and cost 12.5 at 10 gives 13.75.
                    if (candecimales > 0)
                        num6 = number2 + System.Math.Round(number2 * number3 / 100m, 5);
                    else
                        num6 = number2 + System.Math.Round(number2 * number3 / 100m, candecimales);
                    TxtMoneda4.TextoSQL(Conversions.ToString(num6));
                    // The line amounts are filled only while cmdGrabar is enabled and a quantity
                    // has been entered.
                    if (this.cmdGrabar.Enabled & Operators.CompareString(TxtMoneda3.Text, "", false) != 0)
                    {
                        decimal value3 = Conversions.ToDecimal(TxtMoneda3.Text);
                        decimal value4 = Conversions.ToDecimal(TxtMoneda4.Text);
                        // A tax rate of 0 puts quantity times cost in TxtMoneda5, and any other
                        // rate puts it in TxtMoneda6, with 0 in the other field. Example: quantity
                        // 2, cost 110000 and rate 10 put 220000 in TxtMoneda6.
                        if (Conversions.ToDouble(TxtMoneda17.Text) == 0.0)
                        {
                            TxtMoneda5.TextoSQL(Conversions.ToString(value3 * value4));
                            TxtMoneda6.Text = Conversions.ToString(0);
                        }
                        else
                        {
                            TxtMoneda5.Text = Conversions.ToString(0);
                            TxtMoneda6.TextoSQL(Conversions.ToString(value3 * value4));
                        }
                    }
                }
                else
                {
                    // An unknown barcode resets the detail entry and returns focus to the barcode
                    // field.
                    agregarNuevoDetalle();
                    Principal.Mensaje("El codigo de producto no existe", ref WinPopup1);
                    TextBox9.Focus();
                }
            }
            else
            {
                // An empty barcode resets the detail entry and moves on to TextBox11.
                agregarNuevoDetalle();
                TextBox11.Focus();
            }
        }

        /// <summary>
        /// Validates the expense type of the detail line and writes its description to Label35.
        /// </summary>
        private void TextBox11_Validated(object sender, System.EventArgs e)
        {
            Funcion.Funcion @static = Principal.funcion;

            string text = @static.validacion_codigo_tabla_dependiente(this.cmdGrabar, TextBox11, Label35, "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", Principal.EmpCodigo);

            Principal.Mensaje(text, ref WinPopup1);
        }

        /// <summary>
        /// Validates a typed cost centre against CENTROCOSTO, the same table TextBox8_Validated
        /// fills it from.
        /// </summary>
        private void TextBox12_Validated(object sender, System.EventArgs e)
        {
            Funcion.Funcion @static = Principal.funcion;

            string text = @static.validacion_codigo_tabla_dependiente(this.cmdGrabar, TextBox12, Label32, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", Principal.EmpCodigo);

            Principal.Mensaje(text, ref WinPopup1);
        }

        /// <summary>
        /// The throwaway Label takes the description, so only the returned message is shown. The
        /// result depends on cmdAceptarOrden, not on cmdGrabar.
        /// </summary>
        private void TextBox14_Validated(object sender, System.EventArgs e)
        {
            var label = new System.Windows.Forms.Label();
            Funcion.Funcion @static = Principal.funcion;

            string text = @static.validacion_codigo_tabla_dependiente(cmdAceptarOrden, TextBox14, label, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo);

            Principal.Mensaje(text, ref WinPopup1);
        }

        private void TextBox15_Validated(object sender, System.EventArgs e)
        {
            var label = new System.Windows.Forms.Label();
            Funcion.Funcion @static = Principal.funcion;

            // The order filter is inserted into the table argument, covering supplier, receipt
            // type, order number and company. The trailing " --" makes the rest of that SQL line a
            // comment. FECHAORDEN is passed where the description column goes.
            string text = @static.validacion_codigo_tabla_dependiente(cmdAceptarOrden, TextBox15, label, "CODORDENCOMPRA", "ORDENCOMPRA WHERE CODPROVEEDOR = " + Conversions.ToString(Conversion.Val(TextBox2.Tag)) + " AND CODCOMPROBANTE = " + Conversions.ToString(Conversion.Val(TextBox14.Tag)) + " AND NUMORDENCOMPRA = " + Conversions.ToString(Conversion.Val(TextBox15.Text)) + " AND CODEMPRESA = " + Conversions.ToString(Principal.EmpCodigo) + " --", "FECHAORDEN", "NUMORDENCOMPRA", Principal.EmpCodigo);

            Principal.Mensaje(text, ref WinPopup1);
        }

        private void TextBox16_Validated(object sender, System.EventArgs e)
        {
            Funcion.Funcion @static = Principal.funcion;

            // Validates the purchase expense code. The result depends on cmdAceptarGasto, and the
            // description goes to Label41.
            string text = @static.validacion_codigo_tabla_dependiente(cmdAceptarGasto, TextBox16, Label41, "CODGASTO", "GASTOCOMPRA", "DESGASTO", "NUMGASTO", Principal.EmpCodigo);

            Principal.Mensaje(text, ref WinPopup1);
        }
    }
}
