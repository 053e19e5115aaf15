/*
 * Keyboard and validation handlers for the manual sales form. KeyPress handlers move focus on
 * Enter along a fixed field order. On '*' they open MdBuscador.Buscar_Tabla and copy the picked
 * key, number and description into a box's Tag, its Text and a label; on '+' in the client box
 * they open a quick-client dialog. KeyDown handlers move focus up and down with the arrow keys,
 * and F5 opens a panel. Validated handlers resolve typed codes through Principal.funcion and fill
 * form-level state (codcompro, codcomprobante, LimiteCredito, diasVencimiento, ClienteExento, tim,
 * codmoneda); each text box's Tag holds the numeric database key for its code.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Stock
{
    public partial class VentasManuales : Form
    {
        /// <summary>
        /// Client code box. Characters not found in Principal.StringCadena are rejected, Enter
        /// moves to TextBox9 after filling a default client when the box is empty, '+' opens
        /// ClienteRapido, and '*' opens the client lookup.
        /// </summary>
        private void TextBox2_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            // InStr is 1-based and returns 0 when the character is absent, so any key missing from
            // StringCadena, including '+' or '*' if they are not listed, becomes 0 and is
            // swallowed at the end.
            if (Strings.InStr(Principal.StringCadena, Conversions.ToString(Strings.Chr((int)keyAscii)), CompareMethod.Binary) == 0)
            {
                keyAscii = 0;
            }
            else
            {
                if (keyAscii == 13)
                {
                    // Enter key pressed
                    if (TextBox2.Text.Trim().Length == 0)
                    {
                        // With nothing typed, the box gets the NUMCLIENTE of the client whose
                        // CODCLIENTE is CodClienteGeneral, scoped by the company code.
                        TextBox2.Text = Principal.funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Conversions.ToString(CodClienteGeneral), Conversions.ToString(Principal.EmpCodigo));
                        TextBox9.Focus();
                    }
                    else
                    {
                        TextBox9.Focus();
                    }
                }
                if (keyAscii == 43)
                {
                    // + key pressed
                    Mensajes("Ingrese datos del Nuevo Cliente");
                    ClienteRapido f = new ClienteRapido();
                    // The form stays disabled while the modal dialog is open and is re-enabled
                    // only after the dialog is disposed.
                    Enabled = false;
                    // The dialog receives the branch key and the salesperson key from the Tags of
                    // TextBox17 and TextBox7, so those boxes must already hold numeric keys.
                    f.codSucursal = Conversions.ToLong(TextBox17.Tag);
                    f.codVendedor = Conversions.ToLong(TextBox7.Tag);
                    if (f.ShowDialog() == DialogResult.OK)
                    {
                        // On OK the new client's number goes into the box, and the label is built
                        // from two of the dialog's text boxes joined by a space.
                        TextBox2.Text = f.TextBox1.Text;
                        Label19.Text = f.TextBox3.Text + " " + f.TextBox2.Text;
                    }
                    else
                    {
                        // On cancel the key, code and label are all cleared, so validation below
                        // sees an empty client.
                        TextBox2.Tag = 0;
                        TextBox2.Text = "";
                        Label19.Text = "";
                    }
                    f.Dispose();
                    Enabled = true;
                    TextBox2.Focus();
                    // Running the Validated handler directly reloads the client-dependent data
                    // (type, credit limit, due days, exempt flag) right away instead of waiting
                    // for focus to leave; the KeyPressEventArgs is passed as the EventArgs.
                    TextBox2_Validated(RuntimeHelpers.GetObjectValue(sender), e);
                    // Zeroing keyAscii makes the final check mark the '+' handled, so it is not
                    // typed into the box.
                    keyAscii = 0;
                }
                if (keyAscii == 42)
                {
                    // * key pressed
                    MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "");
                    // A key of "0" is read as a cancelled lookup and leaves the fields untouched.
                    if ((MdBuscador.Campo_clave_tablas ?? "") != "0")
                    {
                        TextBox2.Tag = Conversion.Val(MdBuscador.Campo_clave_tablas);
                        TextBox2.Text = MdBuscador.Campo_numero_tablas;
                        Label19.Text = MdBuscador.Campo_descripcion_tablas;
                    }
                    // Marking '*' handled keeps the character out of the box whether or not a row
                    // was picked.
                    e.Handled = true;
                }
            }

            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Voucher type box: Enter moves to TextBox7, and '*' searches TIPOCOMPROBANTE and fills
        /// Tag, Text and Label20.
        /// </summary>
        private void TextBox3_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 13)
            {
                // Enter key pressed
                TextBox7.Focus();
            }
            if (keyAscii == 42)
            {
                // * key pressed
                MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "");
                // Unlike the other lookups, the key is compared as a number, so "0" and "0.0" both
                // count as no selection.
                if (Conversions.ToDouble(MdBuscador.Campo_clave_tablas) != 0.0)
                {
                    TextBox3.Tag = Conversion.Val(MdBuscador.Campo_clave_tablas);
                    TextBox3.Text = MdBuscador.Campo_numero_tablas;
                    Label20.Text = MdBuscador.Campo_descripcion_tablas;
                }
                e.Handled = true;
            }
            // Nothing here sets keyAscii to 0, so this fires only when the typed character is
            // itself code 0.
            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Voucher number box: Enter moves on to the date control.
        /// </summary>
        private void TextBox4_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 13)
            {
                Fecha1.Focus();
            }
            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Date field: Enter goes to the currency box when it is enabled, otherwise straight to the
        /// save button.
        /// </summary>
        private void Fecha1_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 13)
            {
                // Enter key pressed
                if (TextBox6.Enabled)
                {
                    TextBox6.Focus();
                }
                else
                {
                    cmdGrabar.Focus();
                }
            }
            // '*' only shows a message and is swallowed; the date value is not changed here.
            if (keyAscii == 42)
            {
                // * key pressed
                Mensajes("Fecha de Hoy...");
                e.Handled = true;
            }

            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Currency box: '*' searches MONEDA, and Enter moves to TxtMoneda17 unless it is
        /// read-only, in which case it goes back to the client box.
        /// </summary>
        private void TextBox6_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 42)
            {
                // * key pressed
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "");
                if ((MdBuscador.Campo_clave_tablas ?? "") != "0")
                {
                    // The lookup sets only Tag, Text and Label21; codmoneda and the exchange rate
                    // are not updated on this path.
                    TextBox6.Tag = Conversion.Val(MdBuscador.Campo_clave_tablas);
                    TextBox6.Text = MdBuscador.Campo_numero_tablas;
                    Label21.Text = MdBuscador.Campo_descripcion_tablas;
                }
                e.Handled = true;
            }
            if (keyAscii == 13)
            {
                // Enter key pressed
                if (!TxtMoneda17.ReadOnly)
                {
                    TxtMoneda17.Focus();
                }
                else
                {
                    TextBox2.Focus();
                }
            }
            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Enter moves from the first exchange rate field to TxtMoneda2.
        /// </summary>
        private void txtCotizacion1_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 13)
            {
                // Enter key pressed
                TxtMoneda2.Focus();
            }
            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Enter on the second exchange rate field returns focus to the client box.
        /// </summary>
        private void TxtCotizacion2_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 13)
            {
                // Enter key pressed
                TextBox2.Focus();
            }
            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Enter moves to TextBox36; '*' runs buscar() only while cmdGrabar is enabled and is
        /// swallowed either way.
        /// </summary>
        private void TextBox9_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 42)
            {
                // * key pressed
                if (cmdGrabar.Enabled)
                {
                    buscar();
                }
                e.Handled = true;
            }
            if (keyAscii == 13)
            {
                // Enter key pressed
                TextBox36.Focus();
            }
            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Arrow keys step to the neighbouring fields. F5 always sets both panel flags but shows
        /// Panel10 and focuses TxtMoneda34 only while cmdGrabar is enabled.
        /// </summary>
        private void TextBox9_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TextBox18.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        TextBox36.Focus();
                        break;
                    }

                case Keys.F5:
                    {
                        MostrarPanel = true;
                        YaMostroPrimerPanel = true;
                        if (cmdGrabar.Enabled)
                        {
                            Panel10.Visible = true;
                            TxtMoneda34.Focus();
                        }
                        break;
                    }
            }
        }

        /// <summary>
        /// Enter moves from TextBox10 to TextBox35.
        /// </summary>
        private void TextBox10_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 13)
            {
                // Enter key pressed
                TextBox35.Focus();
            }
            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Branch box. Only the listed characters are accepted: letters including ñ/Ñ, accented
        /// vowels, / &amp; # @, digits, space and '*'. Backspace and carriage return are in the
        /// list so editing and Enter still get through.
        /// </summary>
        private void TextBox35_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            object Source = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + '\b' + '\r' + " *";
            if (Strings.InStr(Conversions.ToString(Source), Conversions.ToString(Strings.Chr((int)keyAscii)), CompareMethod.Binary) == 0)
            {
                keyAscii = 0;
            }

            if (keyAscii == 13)
            {
                // Enter key pressed
                TxtMoneda3.Focus();
            }
            // The branch lookup runs only when the box is editable. When it is read-only, '*' is
            // not marked handled here, because it is in the allowed set.
            if (keyAscii == 42 & !TextBox35.ReadOnly)
            {
                // * key pressed
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "");
                if ((MdBuscador.Campo_clave_tablas ?? "") != "0")
                {
                    // Only Tag and Text are filled; no description label is set for the branch.
                    TextBox35.Tag = Conversion.Val(MdBuscador.Campo_clave_tablas);
                    TextBox35.Text = MdBuscador.Campo_numero_tablas;
                }
                e.Handled = true;
            }

            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Price list box, with the same character filter. Enter skips TextBox10 and goes to
        /// TextBox35 when it is enabled, otherwise to TxtMoneda3.
        /// </summary>
        private void TextBox36_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            object Source = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + '\b' + '\r' + " *";
            if (Strings.InStr(Conversions.ToString(Source), Conversions.ToString(Strings.Chr((int)keyAscii)), CompareMethod.Binary) == 0)
            {
                keyAscii = 0;
            }
            if (keyAscii == 13)
            {
                // Enter key pressed
                if (TextBox35.Enabled)
                {
                    TextBox35.Focus();
                }
                else
                {
                    TxtMoneda3.Focus();
                }
            }
            // Unlike the branch box, this lookup has no read-only check.
            if (keyAscii == 42)
            {
                // * key pressed
                MdBuscador.Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "");
                if ((MdBuscador.Campo_clave_tablas ?? "") != "0")
                {
                    TextBox36.Tag = Conversion.Val(MdBuscador.Campo_clave_tablas);
                    TextBox36.Text = MdBuscador.Campo_numero_tablas;
                }
                e.Handled = true;
            }

            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// The arrow-key order is TextBox9, TextBox36, TextBox10, TextBox35, TxtMoneda3,
        /// TxtMoneda4, TxtMoneda5, TxtMoneda6. TextBox10 sits between TextBox36 and TextBox35 here
        /// even though Enter skips it.
        /// </summary>
        private void TextBox10_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TextBox36.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        TextBox35.Focus();
                        break;
                    }
            }
        }

        private void TextBox35_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TextBox10.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        TxtMoneda3.Focus();
                        break;
                    }
            }
        }

        private void TextBox36_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TextBox9.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        TextBox10.Focus();
                        break;
                    }
            }
        }

        /// <summary>
        /// Enter goes to TxtMoneda4 only when its text is exactly "0". For example "0,00" or ""
        /// does not match and sends focus to txtFocus instead.
        /// </summary>
        private void txtmoneda3_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 13)
            {
                // Enter key pressed
                if ((TxtMoneda4.Text ?? "") == "0")
                {
                    TxtMoneda4.Focus();
                }
                else
                {
                    // txtFocus gets the text "linea" before receiving focus; txtmoneda6 ends the
                    // Enter chain with the same two steps.
                    txtFocus.Text = "linea";
                    txtFocus.Focus();
                }
            }
            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Up jumps back to TextBox9 rather than to TextBox35, so the arrow chain is not symmetric
        /// at this point.
        /// </summary>
        private void txtmoneda3_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TextBox9.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        TxtMoneda4.Focus();
                        break;
                    }
            }
        }

        /// <summary>
        /// Enter moves from TxtMoneda4 to TxtMoneda5.
        /// </summary>
        private void txtmoneda4_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 13)
            {
                // Enter key pressed
                TxtMoneda5.Focus();
            }
            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Up and down move between TxtMoneda3 and TxtMoneda5.
        /// </summary>
        private void txtmoneda4_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TxtMoneda3.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        TxtMoneda5.Focus();
                        break;
                    }
            }
        }

        /// <summary>
        /// Enter moves from TxtMoneda5 to TxtMoneda6.
        /// </summary>
        private void txtmoneda5_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 13)
            {
                // Enter key pressed
                TxtMoneda6.Focus();
            }
            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Last field of the Enter chain; it hands focus to txtFocus marked with "linea".
        /// </summary>
        private void txtmoneda6_KeyPress(object sender, KeyPressEventArgs e)
        {
            short keyAscii;
            keyAscii = (short)Strings.Asc(e.KeyChar);
            if (keyAscii == 13)
            {
                // Enter key pressed
                txtFocus.Text = "linea";
                txtFocus.Focus();
            }

            if (keyAscii == 0)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Down wraps around to TextBox9, closing the arrow-key loop.
        /// </summary>
        private void txtmoneda6_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TxtMoneda5.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        TextBox9.Focus();
                        break;
                    }
            }
        }

        /// <summary>
        /// Checks the client code against CLIENTES. While cmdGrabar stays enabled and a code is
        /// present, it loads the client's type, credit limit, due days, shipping address and exempt
        /// flag into form state.
        /// </summary>
        private void TextBox2_Validated(object sender, EventArgs e)
        {
            {
                var withBlock = Principal.funcion;
                Button grabar = cmdGrabar;
                TextBox codigo = TextBox2;
                Label descripcion = Label19;

                // The validator receives the save button, the code box and the label, together
                // with the key, table, description expression and number columns. Its returned
                // text is shown through Mensajes.
                string envio = withBlock.validacion_codigo_tabla_dependiente(grabar, codigo, descripcion, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", Principal.EmpCodigo);
                Label19 = descripcion;
                TextBox2 = codigo;
                cmdGrabar = grabar;
                Mensajes(envio);
            }

            // The checks read cmdGrabar after the validator has run, so the client data loads only
            // while it is still enabled.
            if (cmdGrabar.Enabled == true)
            {
                if ((TextBox2.Text ?? "") != "")
                {
                    TextBox11.Text = Conversions.ToString(Principal.funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), Conversions.ToString(Principal.EmpCodigo)));
                    // The column argument is a raw SQL fragment, not a column name, so it has to
                    // fit the statement Descripcion_Tabla builds. The result is converted to
                    // decimal.
                    LimiteCredito = Conversions.ToDecimal(Principal.funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), Conversions.ToString(Principal.EmpCodigo)));
                    // Dias de Vencimiento
                    diasVencimiento = Conversions.ToInteger(Principal.funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), Conversions.ToString(Principal.EmpCodigo)));
                    // A stored value of 0 becomes 30; for example, a client with DIASVENCIMIENTO 0
                    // is given 30 days.
                    if (diasVencimiento == 0)
                        diasVencimiento = 30;
                    // The shipping address is looked up with the untrimmed code, while the other
                    // lookups in this block trim it.
                    TextBox18.Text = Principal.funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Conversions.ToString(Principal.EmpCodigo));
                    // clienteExento
                    ClienteExento = Conversions.ToInteger(Principal.funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), Conversions.ToString(Principal.EmpCodigo)));
                }
            }
        }

        /// <summary>
        /// Checks the voucher type. It sets cash or credit mode, enforces the GIRC/RC rule tied to
        /// the form's Tag, maps FCR to the CON sequence, stores codcompro/codcomprobante, and
        /// resolves and checks this machine's printer.
        /// </summary>
        private void TextBox3_Validated(object sender, EventArgs e)
        {
            string aux;

            {
                var withBlock = Principal.funcion;
                Button grabar = cmdGrabar;
                TextBox codigo = TextBox3;
                Label descripcion = Label20;
                // Same validator as the client box, here against TIPOCOMPROBANTE; the message it
                // returns is shown.
                aux = withBlock.validacion_codigo_tabla_dependiente(grabar, codigo, descripcion, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo);
                Label20 = descripcion;
                TextBox3 = codigo;
                cmdGrabar = grabar;
                Mensajes(aux);
            }

            if (cmdGrabar.Enabled && !TextBox3.ReadOnly)
            {
                // Runs only when a non-zero key was resolved; otherwise the printer name and
                // voucher number are cleared in the else branch.
                if (Conversions.ToBoolean(Operators.NotObject(Operators.CompareObjectEqual(TextBox3.Tag, 0, false))))
                {
                    // Clearing the printer first stops the previous voucher type's printer from
                    // surviving if the lookup below fails.
                    Principal.nomImpresora = "";
                    // RadioButton1 means mode 0 with the payment button enabled; otherwise mode 1
                    // with it disabled. FCR and CON may override this below.
                    if (RadioButton1.Checked)
                    {
                        TextBox13.Text = Conversions.ToString(0);
                        cmdCobro.Enabled = true;
                    }
                    else
                    {
                        TextBox13.Text = Conversions.ToString(1);
                        cmdCobro.Enabled = false;
                    }

                    // A form Tag of 3 allows only GIRC or RC; any other Tag forbids exactly those
                    // two. After a rejection the box is cleared and refocused, and the steps below
                    // still run.
                    if (Operators.ConditionalCompareObjectEqual(Tag, 3, false))
                    {
                        if ((TextBox3.Text ?? "") != "GIRC" & (TextBox3.Text ?? "") != "RC")
                        {
                            Interaction.MsgBox("El tipo de comprobante debe ser GIRC o RC !!! " + '\r' + '\n' + "  ", MsgBoxStyle.Critical, "Advertencia");
                            TextBox3.Text = "";
                            Label20.Text = "";
                            TextBox3.Focus();
                        }
                    }
                    else if (Operators.ConditionalCompareObjectNotEqual(Tag, 3, false))
                    {
                        if ((TextBox3.Text ?? "") == "GIRC" | (TextBox3.Text ?? "") == "RC")
                        {
                            Interaction.MsgBox("El tipo de comprobante debe ser distinto a GIRC o RC !!! " + '\r' + '\n' + "  ", MsgBoxStyle.Critical, "Advertencia");
                            Label20.Text = "";
                            TextBox3.Text = "";
                            TextBox3.Focus();
                        }
                    }

                    // The sequence key and code start as the typed type's own values.
                    codcompro = Conversions.ToLong(TextBox3.Tag);
                    numcompro = TextBox3.Text.Trim();

                    // Factura Contado Remoto no tiene cobro, solo Factura Contado es valido
                    if ((TextBox3.Text ?? "") == "FCR")
                    {
                        // FCR forces the credit option and mode 1 and switches the sequence to
                        // CON's key. The box still shows FCR, so the CON check below does not
                        // fire; for example, typing FCR leaves numcompro "CON" and codcompro set
                        // to CON's key.
                        RadioButton2.Checked = true;
                        TextBox13.Text = Conversions.ToString(1);

                        numcompro = "CON";
                        codcompro = Principal.funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, Conversions.ToString(Principal.EmpCodigo));
                        // If CON does not exist for the company, a popup reports it and the type
                        // is reset.
                        if (codcompro == 0L)
                        {
                            string mensajeErr = "No existe el tipo de comprobante " + numcompro + " para la secuencia !!!";
                            WinPopup.WinPopup control = null;
                            Principal.Mensaje(mensajeErr, ref control);
                            TextBox3.Tag = 0;
                            TextBox3.Text = "";
                            TextBox3.Focus();
                        }
                    }

                    // Typing CON itself forces the cash option and mode 0.
                    if ((TextBox3.Text ?? "") == "CON")
                    {
                        RadioButton1.Checked = true;
                        TextBox13.Text = Conversions.ToString(0);
                    }

                    // A zero key here, from a failed FCR mapping or an unresolved type, is
                    // reported and the type box is reset.
                    codcomprobante = codcompro;
                    if (codcomprobante == 0L)
                    {
                        Mensajes("No existe el tipo de comprobante " + TextBox3.Text + " para la secuencia !!!");
                        TextBox3.Tag = 0;
                        TextBox3.Text = "";
                        TextBox3.Focus();
                    }

                    try
                    {
                        // The key-column argument is a composed condition, and the machine IP is
                        // the value compared with IP. For branch 2 and codcompro 15 it reads
                        // "CODSUCURSAL = 2 AND CODCOMPROBANTE = 15 AND IP". Because codcompro is
                        // used, FCR looks up CON's printer.
                        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject("CODSUCURSAL = ", TextBox17.Tag), " AND CODCOMPROBANTE = "), codcompro), " AND IP")), Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo));
                    }
                    catch (Exception)
                    {
                        // On any lookup error the printer, the voucher type and its label, and the
                        // voucher number are all cleared.
                        Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante");
                        Principal.nomImpresora = "";
                        TextBox3.Tag = 0;
                        TextBox3.Text = "";
                        Label20.Text = "";
                        TextBox4.Text = "";
                    }
                    finally
                    {
                        // The finally block runs on both paths, so an empty printer name or "0" is
                        // always reported.
                        if ((Principal.nomImpresora ?? "") == "" | Principal.nomImpresora == "0")
                        {
                            Mensajes("Esta maquina no tiene definida una impresora válida");
                        }
                        else
                        {
                            // PrinterSettings.IsValid is false when no installed printer has that
                            // name; in that case the name is cleared so nothing prints to it.
                            var pd = new System.Drawing.Printing.PrintDocument();
                            pd.PrinterSettings.PrinterName = Principal.nomImpresora;
                            if (!pd.PrinterSettings.IsValid)
                            {
                                Mensajes("La impresora especificada no es válida");
                                Principal.nomImpresora = "";
                            }
                            pd.Dispose();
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

        /// <summary>
        /// Checks the voucher number. It loads the salesperson's stamp number into tim and Label87,
        /// then checks for a duplicate sale: per type and stamp when the type is stamp-controlled,
        /// per type only otherwise.
        /// </summary>
        private void TextBox4_Validated(object sender, EventArgs e)
        {
            if (cmdGrabar.Enabled)
            {
                if ((TextBox4.Text ?? "") != "")
                {
                    long cant;
                    string aux;
                    // CONTROLTIMBRADO for the chosen type decides which duplicate check runs
                    // below; a value of 1 selects the stamp-aware check.
                    aux = Principal.funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", Conversions.ToString(TextBox3.Tag), Conversions.ToString(Principal.EmpCodigo));
                    // The stamp is read from RANGOVENDEDOR using a condition built from the
                    // salesperson Tag, with the voucher type key as the compared value.
                    tim = Principal.funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", Conversions.ToString((object)(" CODVENDEDOR = " + Conversions.ToString(TextBox7.Tag) + "AND CODCOMPROBANTE ")), Conversions.ToString(TextBox3.Tag), Conversions.ToString(Principal.EmpCodigo));
                    Label87.Text = "Timbrado: " + tim.Trim();
                    Label87.Font = new Font("Microsoft Sans Serif", Conversions.ToSingle(10.6f), FontStyle.Bold);
                    Label87.ForeColor = Color.Black;
                    if (Conversions.ToDouble(aux) == 1.0)
                    {
                        if ((TextBox3.Text ?? "") != "GIRC" & (TextBox3.Text ?? "") != "RC")
                        {
                            // With no stamp found the label is exactly "Timbrado: ". For types
                            // other than GIRC/RC this reports the problem, re-enables the
                            // salesperson box for a new choice and stops. A stamp that is found
                            // locks the salesperson box.
                            if ((Label87.Text ?? "") == "Timbrado: ")
                            {
                                Mensajes("El vendedor seleccionado no posee un timbrado asignado");
                                TextBox7.Enabled = true;
                                TextBox7.Focus();
                                return;
                            }
                            else
                            {
                                TextBox7.Enabled = false;
                            }
                        }

                        // The number compared is Label61's trimmed text, not TextBox4. The company
                        // argument is extended with the type and a quoted stamp, with single
                        // quotes doubled; for example O'1 becomes 'O''1'. A result above 0 means a
                        // matching sale already exists.
                        if (Principal.funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim(), Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Conversions.ToString((object)(Conversions.ToString(Principal.EmpCodigo) + " AND CODCOMPROBANTE = ")), TextBox3.Tag), " AND TIMBRADO = '"), (tim ?? "").Replace("'", "''")), "' "))) > 0L)
                        {
                            Mensajes("Ese número de comprobante con ese timbrado ya existe. Favor verificar.");
                            TextBox7.Focus();
                        }
                    }
                    else
                    {
                        // Without stamp control, only the number and the voucher type must be
                        // unique; on a clash focus returns to the number box.
                        cant = Principal.funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim(), Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Conversions.ToString((object)(Conversions.ToString(Principal.EmpCodigo) + " AND CODCOMPROBANTE = ")), TextBox3.Tag), " ")));
                        if (cant > 0L)
                        {
                            Mensajes("Número de Comprobante ya Existe.!!!");
                            TextBox4.Focus();
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Resolves the currency code while cmdGrabar is enabled. An unknown or empty code falls
        /// back to MonedaPredeterminada, and a known one loads its description and then
        /// MonedaCotizacion.
        /// </summary>
        private void TextBox6_Validated(object sender, EventArgs e)
        {
            if (cmdGrabar.Enabled)
            {
                Label21.Text = "";
                if (TextBox6.Text.Trim().Length > 0)
                {
                    // Tag receives the numeric key, and 0 signals that the code was not found.
                    TextBox6.Tag = Principal.funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Conversions.ToString(Principal.EmpCodigo));
                    if (Operators.ConditionalCompareObjectEqual(TextBox6.Tag, 0, false))
                    {
                        Mensajes("Codigo no existe...Verifique!!!");
                        MonedaPredeterminada();
                    }
                    else
                    {
                        Label21.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Conversions.ToString(Principal.EmpCodigo));
                        MonedaCotizacion();
                    }
                }
                else
                {
                    MonedaPredeterminada();
                }
            }
        }

        /// <summary>
        /// Loads the company's default currency through Predeterminado and binds Label21.Text,
        /// TextBox6.Text and TextBox6.Tag to the table named Table in the returned DataSet. It then
        /// sets codmoneda and refreshes decimals and the exchange rate.
        /// </summary>
        private void MonedaPredeterminadaDetalle()
        {
            try
            {
                DataSet ds = new DataSet();
                ds = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD");

                // Existing bindings are cleared first because Windows Forms throws when a second
                // binding is added for the same property, which would happen on a repeat call.
                TextBox6.DataBindings.Clear();
                Label21.DataBindings.Clear();
                Label21.DataBindings.Add(new Binding("Text", ds, "Table.DESMONEDA"));
                TextBox6.DataBindings.Add(new Binding("Text", ds, "Table.NUMMONEDA"));
                TextBox6.DataBindings.Add(new Binding("Tag", ds, "Table.CODMONEDA"));

                // codmoneda is read from the bound Tag, so the binding must already have pushed a
                // value. The three calls after it run in the same order as in the wholesale
                // variant.
                codmoneda = Conversions.ToLong(TextBox6.Tag);
                DecimalCotizacion();
                DecimalMoneda();
                MonedaCotizacion();
            }
            catch (Exception)
            {
                TextBox6.Tag = 0;
                TextBox6.Text = "";
                Label21.Text = "";
            }
        }

        /// <summary>
        /// Fixes the currency to code "DL" and looks up its key and description by that code. It
        /// then sets codmoneda and runs the same three refresh calls as the default-currency path.
        /// </summary>
        private void MonedaPredeterminadaMayorista()
        {
            try
            {
                TextBox6.Text = "DL";
                // Tag receives the lookup result as returned, and it is converted to long only on
                // the next statements' path to codmoneda.
                TextBox6.Tag = Principal.funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), Conversions.ToString(Principal.EmpCodigo));
                Label21.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), Conversions.ToString(Principal.EmpCodigo));
                codmoneda = Conversions.ToLong(TextBox6.Tag);
                DecimalCotizacion();
                DecimalMoneda();
                MonedaCotizacion();
            }
            catch (Exception)
            {
                TextBox6.Tag = 0;
                TextBox6.Text = "";
                Label21.Text = "";
            }
        }
    }
}
