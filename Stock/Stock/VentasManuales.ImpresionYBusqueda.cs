/*
 * Handles part of a manual sales form: it keeps the payment radios and the numeric mode in
 * TextBox13 in step, moves focus between fields on arrow and Enter keys, fills the line amount
 * from quantity and price, prints the voucher, and searches for sales and products. Every print
 * routine follows the same path. It asks for confirmation in frmMensaje, then makes sure the
 * shared Principal.nomImpresora holds a valid printer, and then branches on TipoImpresion to a
 * ticket call on Principal.informe or to a Crystal invoice report. The searches go through
 * MdBuscador.Buscar_Tabla and act only when MdBuscador.Campo_clave_tablas comes back nonzero.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Stock
{
    public partial class VentasManuales : Form
    {
        private void RadioButton1_CheckedChanged(object sender, EventArgs e)
        {
            // Mode changes are applied only while cmdGrabar is enabled, so loading an existing
            // sale cannot rewrite the mode or toggle the collection button.
            if (cmdGrabar.Enabled)
            {
                // Radio Contado
                if (RadioButton1.Checked == false)
                {
                    // When the cash radio is cleared, the mode becomes 1 and collection is
                    // disabled. When it is checked, the mode becomes 0 and cmdCobro is enabled.
                    // TextBox13_TextChanged then mirrors the value back onto both radios.
                    TextBox13.Text = Convert.ToString(1);
                    cmdCobro.Enabled = false;
                }
                else
                {
                    TextBox13.Text = Convert.ToString(0);
                    cmdCobro.Enabled = true;
                }
            }
        }

        private void RadioButton2_CheckedChanged(object sender, EventArgs e)
        {
            // This mirrors RadioButton1_CheckedChanged with the meaning inverted: RadioButton2
            // checked means mode 1. Leaving it also clears any payment-method entries through
            // LimpiaFormaPago.
            if (cmdGrabar.Enabled)
            {
                if (RadioButton2.Checked == false)
                {
                    TextBox13.Text = "0";                    
                    cmdCobro.Enabled = true;
                    LimpiaFormaPago();
                }
                else
                {
                    TextBox13.Text = "1";                    
                    cmdCobro.Enabled = false;
                }
            }
        }

        private void TextBox13_TextChanged(object sender, EventArgs e)
        {
            // TextBox13 drives the radios, so a mode set in code (for example while loading a
            // sale) also updates the UI. Conversion.Val reads leading digits only, so "1" or "1.0"
            // selects the second radio and any other text, including empty, selects the cash
            // radio.
            if (Conversion.Val(TextBox13.Text) == 1d)
            {
                RadioButton1.Checked = false;
                RadioButton2.Checked = true;
            }
            else
            {
                RadioButton1.Checked = true;
                RadioButton2.Checked = false;
                // Any mode other than 1 throws away collection detail rows and the instalment
                // grid, including its table styles, so leftover instalments cannot stay attached
                // to a cash sale.
                detCobranza.Rows.Clear();
                DgCuotas.TableStyles.Clear();
                DgCuotas.DataSource = null;
            }
        }

        private void GroupBox7_KeyPress(object sender, KeyPressEventArgs e)
        {
            // KeyChar is reduced to its character code. Enter (13) moves focus to TxtMoneda14, and
            // a null character is marked handled so it never reaches the control.
            short KeyAscii = (short)Strings.Asc(e.KeyChar);
            if (KeyAscii == 13)
                TxtMoneda14.Focus();
            if (KeyAscii == 0)
                e.Handled = true;
        }

        private void TxtMoneda5_KeyDown(object sender, KeyEventArgs e)
        {
            // The Up and Down arrows step between the amount fields TxtMoneda4, TxtMoneda5 and
            // TxtMoneda6. Other keys pass through untouched.
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TxtMoneda4.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        TxtMoneda6.Focus();
                        break;
                    }
            }
        }

        private void Fecha1_KeyDown(object sender, KeyEventArgs e)
        {
            // On the date field, Up goes back to TextBox3 and Down moves on to TextBox6.
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TextBox3.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        TextBox6.Focus();
                        break;
                    }
            }
        }


        private void NumericUpDown1_KeyDown(object sender, KeyEventArgs e)
        {
            // Both arrows jump to TextBox22, so arrow keys never reach the NumericUpDown to change
            // its value. TextBox22_KeyDown sends focus straight back, which makes the two controls
            // a closed pair for arrow navigation.
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        TextBox22.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        TextBox22.Focus();
                        break;
                    }
            }
        }

        private void TextBox22_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    {
                        NumericUpDown1.Focus();
                        break;
                    }

                case Keys.Down:
                    {
                        NumericUpDown1.Focus();
                        break;
                    }
            }
        }

        private void TxtMoneda3_Validated(object sender, EventArgs e)
        {
            // An emptied quantity is normalised to "0" before any arithmetic, so the field never
            // stays blank after validation.
            if (String.Compare(TxtMoneda3.Text, "", false) == 0)
                TxtMoneda3.Text = Convert.ToString(0);
            // The amount is recomputed only when TextBox39 is empty. If it holds any text, the
            // amount fields keep their current values.
            if (TextBox39.Text.Equals(""))
            {
                try
                {
                    decimal cantidad = Convert.ToDecimal(TxtMoneda3.Text);
                    decimal precio = Convert.ToDecimal(TxtMoneda4.Text);
                    // Nothing is written for a zero or negative price, so existing amounts survive
                    // a missing price. Example: cantidad 2 and precio 1.125 with canDecimales 1
                    // give 2.25, and Math.Round on a decimal rounds half to even, which stores
                    // 2.2.
                    if (precio > 0)
                    {
                        // For a non-exempt client, TxtMoneda19 decides the column. A value of 0
                        // puts the amount in TxtMoneda5 and zeroes TxtMoneda6, and any other value
                        // does the reverse. An exempt client (ClienteExento 1) always uses
                        // TxtMoneda5.
                        if (ClienteExento != 1)
                        {
                            if (Convert.ToDouble(TxtMoneda19.Text) == 0.0)
                            {
                                TxtMoneda5.TextoSQL(Convert.ToString(Math.Round(cantidad * precio, canDecimales)));
                                TxtMoneda6.Text = Convert.ToString(0);
                            }
                            else
                            {
                                TxtMoneda5.Text = Convert.ToString(0);
                                TxtMoneda6.TextoSQL(Convert.ToString(Math.Round(cantidad * precio, canDecimales)));
                            }
                        }
                        else
                        {
                            TxtMoneda5.TextoSQL(Convert.ToString(Math.Round(cantidad * precio, canDecimales)));
                            TxtMoneda6.Text = Convert.ToString(0);
                        }
                    }
                }
                catch (Exception ex)
                {
                    // A quantity or price that does not parse as a number under the current
                    // culture, and any other failure in the block, is swallowed. The amount fields
                    // then keep what they had before.
                    ProjectData.SetProjectError(ex);
                
                    ProjectData.ClearProjectError();
                }
            }
        }

        private void ImprimirComprobante()
        {
            // frmMensaje is shown modally and its DialogResult is read afterwards. Only Yes leads
            // to printing, and every exit path disposes it at the end.
            var frm = new frmMensaje();
            frm.lblMensaje.Text = "Desea imprimir el Comprobante " + TextBox3.Text + " - " + TextBox4.Text;
            frm.ShowDialog();
            if (frm.DialogResult == DialogResult.Yes)
            {
                // IMPRESION
                while (String.Compare(Principal.nomImpresora, "", false) == 0)
                {
                    Mensajes("No ha seleccionado una impresora");
                    // Si aun no existe configurada continua el ingreso
                    if (Interaction.MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", (MsgBoxStyle)((long)MsgBoxStyle.OkCancel + (long)MsgBoxStyle.Critical), "Impresión de Comprobante") == MsgBoxResult.Ok)
                    {
                        // The printer name is looked up in DETPC using a filter built from the
                        // branch tag and the voucher-type tag, with the machine IP and company
                        // code passed separately.
                        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", Convert.ToString("CODSUCURSAL = " + TextBox17.Tag + " AND CODCOMPROBANTE = " + TextBox3.Tag + " AND IP"), Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo));
                        var pd = new System.Drawing.Printing.PrintDocument();
                        // A throwaway PrintDocument is used only to ask whether the named printer
                        // exists. An invalid name is reset to empty so the loop prompts again.
                        pd.PrinterSettings.PrinterName = Principal.nomImpresora; // Name of the Printer
                                                                                 // Validamos que la impresora especificada sea válida
                        if (!pd.PrinterSettings.IsValid)
                        {
                            Mensajes("La impresora especificada no es válida");
                            Principal.nomImpresora = "";
                        }

                        pd.Dispose();
                    }
                    else
                    {
                        break;
                    }
                }

                // Esta variable controla cuantas veces se mando a imprimir el comprobante
                contImpresion = 0L;
                if (String.Compare(Principal.nomImpresora, "", false) == 0)
                    Mensajes("Comprobante no impreso");
                else
                {
                    Mensajes("Imprimiendo Comprobante");
                    // *************************************************************************************************************************
                    // ****************SI SE ACTUALIZA LA FORMA DE IMPRIMIR HAY QUE ACTUALIZAR LA FUNCIÓN EN EL MODULO DE PARAMETROS ************
                    // *************************************************************************************************************************
                    // Todos los tipos de impresores para Boleta de Venta
                    if (String.Compare(TipoImpresion, "Ticket", false) == 0)
                    {
                        // Si es Boleta de Venta normal Imprime
                        Principal.informe.ImprimirBoletaVenta(Principal.nomImpresora, Convert.ToInt64(Conversion.Val(TextBox1.Text)), Principal.SucCodigo, Principal.DesCobrador, canDecimales, Principal.EmpCodigo, "0", Principal.puertoTicket ,Principal.NroTimbrado, Principal.FechaValidez," ","");
                        contImpresion += 1L;
                    }
                    else if (String.Compare(TipoImpresion, "Factura", false) == 0)
                    {
                        // Si es Boleta de Venta normal Imprime
                        ImpfacturaTorvelix(Principal.nomImpresora);
                        contImpresion += 1L;
                    }
                    TextBox42.Text = Convert.ToString(1);
                }

                // This is called whenever the user answered Yes, even if no printer was found and
                // nothing was printed.
                Deshabilitar_Reimpresion();
            }
            else
            {
                Mensajes("Comprobante no impreso");
            }
           frm.Dispose();
        }

        private void ImprimirComprobantegiros()
        {
            var frm = new frmMensaje();
            frm.lblMensaje.Text = "Desea imprimir el Comprobante " + TextBox3.Text + " - " + TextBox4.Text;
            frm.ShowDialog();
            // These values start as null on every call, so the remittance and giro dialogs always
            // open empty. They exist only to pass what the user typed on to ImprimirBoletaGiros.
            string remNroRemesa = null, remNroDocumento = null, remNombreRemitente = null, remDireccion = null;
            string girNroReferencia = null, girNombreBeneficiario = null, girCedBeneficiario = null, girBancoCobro = null;
            // Answering anything other than Yes here skips printing without showing a "no impreso"
            // message, unlike the other two print routines.
            if (frm.DialogResult == DialogResult.Yes)
            {
                // IMPRESION
                while (String.Compare(Principal.nomImpresora, "", false) == 0)
                {
                    Mensajes("No ha seleccionado una impresora");
                    // Si aun no existe configurada continua el ingreso
                    if (Interaction.MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", (MsgBoxStyle)((long)MsgBoxStyle.OkCancel + (long)MsgBoxStyle.Critical), "Impresión de Comprobante") == MsgBoxResult.Ok)
                    {
                        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", Convert.ToString("CODSUCURSAL = " + TextBox17.Tag + " AND CODCOMPROBANTE = " + TextBox3.Tag + " AND IP"), Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo));
                        var pd = new System.Drawing.Printing.PrintDocument();
                        pd.PrinterSettings.PrinterName = Principal.nomImpresora; // Name of the Printer
                                                                                 // Validamos que la impresora especificada sea válida
                        if (!pd.PrinterSettings.IsValid)
                        {
                            Mensajes("La impresora especificada no es válida");
                            Principal.nomImpresora = "";
                        }

                        pd.Dispose();
                    }
                    else
                    {
                        break;
                    }
                }

                if (String.Compare(Principal.nomImpresora, "", false) == 0)
                    Mensajes("Comprobante no impreso");
                else
                {
                    Mensajes("Imprimiendo Comprobante");
                    // *************************************************************************************************************************
                    // ****************SI SE ACTUALIZA LA FORMA DE IMPRIMIR HAY QUE ACTUALIZAR LA FUNCIÓN EN EL MODULO DE PARAMETROS ************
                    // *************************************************************************************************************************
                    // Todos los tipos de impresores para Boleta de Venta RECIBOS DE GIROS
                    if (String.Compare(TipoImpresion, "Ticket", false) == 0)
                    {
                        // Si es Boleta de Venta normal Imprime
                        var CliRemesa = new ClienteGirosR();
                        // The sales form is disabled while each dialog is open and re-enabled
                        // after it is disposed.
                        Enabled = false;
                        CliRemesa.TextBox2.Text = remNroRemesa;
                        CliRemesa.TextBox4.Text = remNroDocumento;
                        CliRemesa.TextBox6.Text = remNombreRemitente;
                        CliRemesa.TextBox5.Text = remDireccion;
                        
                        // Cancelling the remittance dialog does not stop printing: the remittance
                        // fields simply stay null and are passed on as such.
                        if (CliRemesa.ShowDialog() == DialogResult.OK)
                        {
                            remNroRemesa = CliRemesa.TextBox2.Text;
                            remNroDocumento = CliRemesa.TextBox4.Text;
                            remNombreRemitente = CliRemesa.TextBox6.Text;
                            remDireccion = CliRemesa.TextBox5.Text;
                        }
                        CliRemesa.Dispose();
                        Enabled = true;   
                        
                        var CliGiro = new ClienteGiros();
                        Enabled = false;
                        CliGiro.TextBox2.Text = girNroReferencia;
                        CliGiro.TextBox4.Text = girNombreBeneficiario;
                        CliGiro.TextBox6.Text = girCedBeneficiario;
                        CliGiro.TextBox5.Text = girBancoCobro;

                        // Cancelling the giro dialog, by contrast, aborts the whole print. That
                        // branch disposes both forms and re-enables this one before returning
                        // early.
                        if (CliGiro.ShowDialog() == DialogResult.OK)
                        {
                            girNroReferencia = CliGiro.TextBox2.Text;
                            girNombreBeneficiario = CliGiro.TextBox4.Text;
                            girCedBeneficiario = CliGiro.TextBox6.Text;
                            girBancoCobro = CliGiro.TextBox5.Text;
                            CliGiro.Dispose();
                            Enabled = true;
                        }
                        else
                        {
                            Mensajes("Comprobante no impreso");
                            frm.Dispose();
                            CliGiro.Dispose();
                            Enabled = true;
                            return;
                        }                   

                        // The decimal places come from Principal.CANDECIMALESIMPORTE here, not
                        // from the form's canDecimales. TextBox18.Text is passed along with the
                        // remittance and giro fields.
                        Principal.informe.ImprimirBoletaGiros(Principal.nomImpresora, Convert.ToInt64(Conversion.Val(TextBox1.Text)), Principal.SucCodigo, Principal.DesCobrador, Conversions.ToInteger(Principal.CANDECIMALESIMPORTE), Principal.EmpCodigo, "0", Principal.puertoTicket, Principal.NroTimbrado, Principal.FechaValidez,"", remNroRemesa, remNroDocumento, remNombreRemitente, remDireccion, girNroReferencia, girNombreBeneficiario, girCedBeneficiario, girBancoCobro, TextBox18.Text, "");                                                    
                    }
                    else if (String.Compare(TipoImpresion, "Factura", false) == 0)
                        // Si es Boleta de Venta normal Imprime
                        Impfactura(Principal.nomImpresora);
                }
            }
         frm.Dispose();
        
        }

        private void ImprimirComprobantegiros_recibo()
        {
            var frm = new frmMensaje();
            frm.lblMensaje.Text = "Desea imprimir el Comprobante " + TextBox3.Text + " - " + TextBox4.Text;
            frm.ShowDialog();
            // This is the receipt variant of ImprimirComprobantegiros. It asks only for the giro
            // beneficiary data, with no remittance dialog.
            string girNroReferencia = null, girNombreBeneficiario = null, girCedBeneficiario = null, girBancoCobro = null;
            if (frm.DialogResult == DialogResult.Yes)
            {
                // IMPRESION
                while (String.Compare(Principal.nomImpresora, "", false) == 0)
                {
                    Mensajes("No ha seleccionado una impresora");
                    // Si aun no existe configurada continua el ingreso
                    if (Interaction.MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", (MsgBoxStyle)((long)MsgBoxStyle.OkCancel + (long)MsgBoxStyle.Critical), "Impresión de Comprobante") == MsgBoxResult.Ok)
                    {
                        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", Convert.ToString("CODSUCURSAL = " + TextBox17.Tag + " AND CODCOMPROBANTE = " + TextBox3.Tag + " AND IP"), Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo));
                        var pd = new System.Drawing.Printing.PrintDocument();
                        pd.PrinterSettings.PrinterName = Principal.nomImpresora; // Name of the Printer
                                                                                 // Validamos que la impresora especificada sea válida
                        if (!pd.PrinterSettings.IsValid)
                        {
                            Mensajes("La impresora especificada no es válida");
                            Principal.nomImpresora = "";
                        }

                        pd.Dispose();
                    }
                    else
                    {
                        break;
                    }
                }

                if (String.Compare(Principal.nomImpresora, "", false) == 0)
                    Mensajes("Comprobante no impreso");
                else
                {
                    Mensajes("Imprimiendo Comprobante");
                    // *************************************************************************************************************************
                    // ****************SI SE ACTUALIZA LA FORMA DE IMPRIMIR HAY QUE ACTUALIZAR LA FUNCIÓN EN EL MODULO DE PARAMETROS ************
                    // *************************************************************************************************************************
                    // Todos los tipos de impresores para Boleta de Venta RECIBOS DE GIROS
                    if (String.Compare(TipoImpresion, "Ticket", false) == 0)
                    {
                        // Si es Boleta de Venta normal Imprime
                        var CliGiro = new ClienteGiros();
                        Enabled = false;
                        CliGiro.TextBox2.Text = girNroReferencia;
                        CliGiro.TextBox4.Text = girNombreBeneficiario;
                        CliGiro.TextBox6.Text = girCedBeneficiario;
                        CliGiro.TextBox5.Text = girBancoCobro;
                        // As in the giro routine, Cancel stops printing, disposes both forms,
                        // re-enables this form and returns.
                        if (CliGiro.ShowDialog() == DialogResult.OK)
                        {
                            girNroReferencia = CliGiro.TextBox2.Text;
                            girNombreBeneficiario = CliGiro.TextBox4.Text;
                            girCedBeneficiario = CliGiro.TextBox6.Text;
                            girBancoCobro = CliGiro.TextBox5.Text;
                            CliGiro.Dispose();
                            Enabled = true;
                        }
                        else
                        {
                            Mensajes("Comprobante no impreso");
                            frm.Dispose();
                            CliGiro.Dispose();
                            Enabled = true;
                            return;
                        }
                        
                        // This prints through ImprimirBoletaGirosRecibo with the giro fields,
                        // using the same decimals source and TextBox18.Text as the giro routine.
                        Principal.informe.ImprimirBoletaGirosRecibo(Principal.nomImpresora, Convert.ToInt64(Conversion.Val(TextBox1.Text)), Principal.SucCodigo, Principal.DesCobrador, Conversions.ToInteger(Principal.CANDECIMALESIMPORTE), Principal.EmpCodigo, "0", Principal.puertoTicket, Principal.NroTimbrado, Principal.FechaValidez,"", girNroReferencia, girNombreBeneficiario, girCedBeneficiario, girBancoCobro, TextBox18.Text, "");                                                     
                    }
                    else if (String.Compare(TipoImpresion, "Factura", false) == 0)
                        // Si es Boleta de Venta normal Imprime
                        Impfactura(Principal.nomImpresora);
                }
            }
            else
            {
                Mensajes("Comprobante no impreso");
            }
            frm.Dispose();
        }

        public void Impfactura(string nomImpresora)
        {
            // The report object is stored in the shared Principal.reporte, replacing whatever
            // report was there. Its members are reached through dynamic, so a wrong member name
            // shows up only when the line runs.
            Principal.reporte = new Reportes.impFactura();
            ((dynamic)Principal.reporte).SetDataSource(Principal.informe.ImpfacturaFenlazo(Conversions.ToLong(TextBox1.Text), canDecimales, Principal.TARJETAS, Principal.SIMCARD, Principal.ESN, Principal.CARGAEXPRES));
            ((dynamic)Principal.reporte).PrintOptions.PrinterName = nomImpresora;
            // PrintToPrinter sends one uncollated copy of the whole report, since Crystal treats
            // page range 0 to 0 as all pages. Print errors are shown in full in a message box
            // instead of propagating. Parsing TextBox1 above is outside the try, so a non-numeric
            // sale number still throws to the caller.
            try
            {
                ((dynamic)Principal.reporte).PrintToPrinter(1, false, 0, 0);
            }
            catch (Exception ep)
            {
                ProjectData.SetProjectError(ep);
                var ex = ep;
                Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly);
                ProjectData.ClearProjectError();
            }
            // This message appears even after a print error has been reported.
            Mensajes("Imprimiendo Factura...");
        }

        /// <summary>
        /// Same as Impfactura but with the Torvelix report layout and data source.
        /// </summary>
        public void ImpfacturaTorvelix(string nomImpresora)
        {
            // Only the report class and the Principal.informe data method differ from Impfactura.
            // The shared-report, error-box and message behaviour is the same.
            Principal.reporte = new Reportes.impFacturaTorvelix();
            ((dynamic)Principal.reporte).SetDataSource(Principal.informe.ImpfacturaTorvelix(Conversions.ToLong(TextBox1.Text), canDecimales, Principal.TARJETAS, Principal.SIMCARD, Principal.ESN, Principal.CARGAEXPRES));
            ((dynamic)Principal.reporte).PrintOptions.PrinterName = nomImpresora;
            try
            {
                ((dynamic)Principal.reporte).PrintToPrinter(1, false, 0, 0);
            }
            catch (Exception ep)
            {
                ProjectData.SetProjectError(ep);
                var ex = ep;
                Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly);
                ProjectData.ClearProjectError();
            }
            Mensajes("Imprimiendo Factura...");

        }

        public void ControlCargaAjustes()
        {
            // The same invoice data is shown in a maximized, non-modal viewer instead of being
            // printed. Both the viewer and the report replace the ones held in Principal, and Show
            // returns immediately.
            Principal.Ver = new VerInformes();
            Principal.reporte = new Reportes.impFactura();
            ((dynamic)Principal.reporte).SetDataSource(Principal.informe.ImpfacturaFenlazo(Conversions.ToLong(TextBox1.Text), canDecimales, Principal.TARJETAS, Principal.SIMCARD, Principal.ESN, Principal.CARGAEXPRES));
            Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = false;
            Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte;
            Principal.Ver.WindowState = FormWindowState.Maximized;
            Principal.Ver.Show();
        }

        private void cmdBuscar_Click(object sender, EventArgs e)
        {
            BuscarXNumero();
        }

        public void buscar()
        {

            // This searches sellable families and active products, showing line and rubro as extra
            // columns and prefilling the trimmed text of TextBox6 as the search term. The
            // condition ends in an open CODEMPRESA comparison that Buscar_Tabla receives as is.
            MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "F.VENTA = 1 AND P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA =", "", "", "RTRIM(L.DESLINEA)", "Linea", "RTRIM(R.DESRUBRO)", "Rubro", "", "", "", "", TextBox6.Text.Trim());
            // A nonzero key means a product was chosen. Its key goes into TextBox9.Tag and the
            // returned number into TextBox9.Text. A key of 0 leaves TextBox9 unchanged.
            if (Conversions.ToDouble(MdBuscador.Campo_clave_tablas) != 0d)
            {
                TextBox9.Tag = MdBuscador.Campo_clave_tablas;
                TextBox9.Text = MdBuscador.Campo_numero_tablas;
            }
        }

        public void BuscarXNumero()
        {
                // The form's Tag, compared with VB object rules, splits the search. Tag 3 lists
                // only GIRC and RC vouchers, and any other Tag excludes them. Both cases drop
                // sales with ESTADO 5 and limit results to the PERIODO1 to PERIODO2 date range.
                if (Operators.ConditionalCompareObjectNotEqual(Tag, 3, false))
                {
                    // Level 1 users search all branches. Everyone else is limited to
                    // Principal.SucCodigo through an extra CODSUCURSAL condition.
                    if (Principal.UsuNivel == 1)
                        MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO NOT IN (5) AND (TC.NUMTIPOCOMPRO <> 'GIRC' AND TC.NUMTIPOCOMPRO <> 'RC') AND FECHAVENTA BETWEEN CAST ('" + Principal.PERIODO1 + "' AS DATETIME) AND CAST ('" + Principal.PERIODO2 + "' AS DATETIME) AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "ISNULL(V.TIMBRADO, 0)", "Timbrado", "", "", "");
                    else
                        MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO NOT IN (5) AND (TC.NUMTIPOCOMPRO <> 'GIRC' AND TC.NUMTIPOCOMPRO <> 'RC')  AND V.CODSUCURSAL = " + Conversions.ToString(Principal.SucCodigo) + "AND FECHAVENTA BETWEEN CAST ('" + Principal.PERIODO1 + "' AS DATETIME) AND CAST ('" + Principal.PERIODO2 + "' AS DATETIME)  AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "ISNULL(V.TIMBRADO, 0)", "Timbrado", "", "", "");
                    // The selected sale key is written to TextBox1 and then reparsed. For example,
                    // a key "125" becomes 125 for AsignarDataBindsBuscar. CargarDatos is set only
                    // after the bindings are assigned.
                    if (Conversions.ToDouble(MdBuscador.Campo_clave_tablas) != 0d)
                    {
                        TextBox1.Text = MdBuscador.Campo_clave_tablas;
                        AsignarDataBindsBuscar(Convert.ToInt64(Math.Round(Conversion.Val(TextBox1.Text))));
                        CargarDatos = true;
                    }
                }
                else
                {
                    // This branch uses the same branch-level rule as above, but keeps only the
                    // GIRC and RC voucher types.
                    if (Principal.UsuNivel == 1)
                        MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO NOT IN (5) AND (TC.NUMTIPOCOMPRO = 'GIRC' OR TC.NUMTIPOCOMPRO = 'RC') AND FECHAVENTA BETWEEN CAST ('" + Principal.PERIODO1 + "' AS DATETIME) AND CAST ('" + Principal.PERIODO2 + "' AS DATETIME) AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "ISNULL(V.TIMBRADO, 0)", "Timbrado", "", "", "");
                    else
                        MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO NOT IN (5) AND (TC.NUMTIPOCOMPRO = 'GIRC' OR TC.NUMTIPOCOMPRO = 'RC') AND V.CODSUCURSAL = " + Conversions.ToString(Principal.SucCodigo) + " AND FECHAVENTA BETWEEN CAST ('" + Principal.PERIODO1 + "' AS DATETIME) AND CAST ('" + Principal.PERIODO2 + "' AS DATETIME) AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "ISNULL(V.TIMBRADO, 0)", "Timbrado", "", "", "");
                    // This load step is the same as in the other branch: TextBox1, then the
                    // bindings, then CargarDatos.
                    if (Conversions.ToDouble(MdBuscador.Campo_clave_tablas) != 0d)
                    {
                        TextBox1.Text = MdBuscador.Campo_clave_tablas;
                        AsignarDataBindsBuscar(Convert.ToInt64(Math.Round(Conversion.Val(TextBox1.Text))));
                        CargarDatos = true;
                    }
                }
            }
    }
}
