/*
 * Saves a purchase entered in the CompraFennobex form and handles printing and cancelling around
 * that save. Grabar runs in a fixed order: it checks the receipt's validity date and accounting
 * period, then the header fields, then payment, then the generated card, ESN and SIM detail
 * tables, then cash-box closures. Only after all of that does it insert a new purchase or modify
 * an existing one. The cmdGrabar caption tells the two modes apart, with "&Grabar" meaning a new
 * record. After a successful save, the form offers to print the payment order, reloads the saved
 * record by the code held in TextBox1 and prints the receipt. Cancelar discards the detail table
 * and returns the form to its browsing state.
 */
using System;
using System.Data;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Reportes;

namespace Stock
{
    public partial class CompraFennobex : Form
    {
        /// <summary>
        /// Each failed check shows a message, usually moves focus to the field at fault, and ends
        /// the method without saving. The header checks are nested else branches, so the first
        /// failure stops all later steps even where no explicit return is written.
        /// </summary>
        private void Grabar()
        {
            //Verificar si el comprobante ya venció
            if (Operators.CompareString(TextBox3.Text, "AUC", false) == 0)
            {
                // For receipts of type "AUC", looks up the validity date of the active number
                // range that contains the receipt number. Style 103 formats the date as
                // dd/mm/yyyy. Conversion.Val turns the number text "0001234" into 1234, so the
                // condition reads "… AND 1234 BETWEEN RANGO1 AND RANGO2 AND ACTIVO".
                validez = Principal.funcion.Descripcion_Tabla("convert(varchar,FECHAVALIDEZ,103)", "RANGOSACTIVOS", Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(" CODCOMPROBANTE = ", TextBox3.Tag), " AND "), Conversions.ToString(Conversion.Val(TextBox4.Text))), " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ")), Convert.ToString(1), Conversions.ToString(Principal.EmpCodigo));
                // A result of "0" means no matching active range was found, and the save is
                // refused in the else branch.
                if (Operators.CompareString(validez, "0", false) != 0)
                {
                    // Validar si la factura ya venció
                    Principal.FechaValidez = Conversions.ToString(Conversions.ToDate(validez));
                    // HOY holds the invoice date entered by the user, not the current date, so the
                    // expiry test is made against the document date.
                    HOY = Conversions.ToDate(Fecha1.Text);
                    // Only a validity date strictly earlier than the invoice date counts as
                    // expired. A validity date equal to the invoice date is accepted.
                    if (DateTime.Compare(Conversions.ToDate(Principal.FechaValidez), HOY) < 0)
                    {
                        Mensajes("El timbrado del comprobante ya vencio");
                        Fecha1.Focus();
                        return;
                    }
                }
                else
                {
                    Mensajes("El comprobante no tiene fecha de validez");
                    TextBox3.Focus();
                    return;
                }
            }
            // These locals are used by the later loops and by the insert and modify calls.
            // condicionPago is set on both branches of the payment-type choice before either call
            // uses it.
            int condicionPago;
            long fila, filaTarjeta;
            decimal cantidadGenerada;
            int filaPago;
            // AprobacionAdmin is never changed in this method, so ModificarFormaPago always
            // receives false for it.
            bool AprobacionAdmin = false;
            // Every message goes through this local: WinPopup1 is copied in, passed by ref to
            // Principal.Mensaje, then written back, so any instance Mensaje swaps in reaches the
            // field.
            WinPopup.WinPopup popup;
            // Both period bounds must be loaded, meaning neither may be "0". The non-short-circuit
            // & evaluates both comparisons either way.
            if (Operators.CompareString(Principal.PERIODO1, "0", false) != 0 & Operators.CompareString(Principal.PERIODO2, "0", false) != 0)
            {
                FechaPeriodo1 = Conversions.ToDate(Principal.PERIODO1);
                FechaPeriodo2 = Conversions.ToDate(Principal.PERIODO2);
                FECHAVAL = Conversions.ToDate(Fecha1.Text);
                // The invoice date must fall inside the inclusive range PERIODO1..PERIODO2. Dates
                // equal to either bound pass.
                if (DateTime.Compare(FECHAVAL, FechaPeriodo1) < 0 | DateTime.Compare(FECHAVAL, FechaPeriodo2) > 0)
                {
                    popup = WinPopup1;
                    Principal.Mensaje("La Fecha no se encuentra dentro del periodo establecido", ref popup);
                    WinPopup1 = popup;
                    // On a date outside the period, the date field is reset to today's short date
                    // before focus returns to it.
                    Fecha1.Text = Conversions.ToString(DateAndTime.Now.ToShortDateString());
                    Fecha1.Focus();
                    return;
                }
            }
            else
            {
                // Without a configured period the purchase cannot be saved at all.
                popup = WinPopup1;
                Principal.Mensaje("No se cuenta con el periodo de validez de comprobantes", ref popup);
                WinPopup1 = popup;
                return;
            }
            // Header checks run in on-screen order: branch, supplier, receipt type, receipt
            // number, date, currency, both exchange rates, and person in charge.
            if (Operators.CompareString(TextBox8.Text, "", false) == 0)
            {
                popup = WinPopup1;
                Principal.Mensaje("Ingrese una Sucursal", ref popup);
                WinPopup1 = popup;
                TextBox8.Focus();
            }
            else
            {
                // A Tag equal to 0 means no supplier has been picked, even if the text box shows
                // something. The comparison is made as objects because Tag is untyped.
                if (Operators.ConditionalCompareObjectEqual(TextBox2.Tag, 0, false))
                {
                    popup = WinPopup1;
                    Principal.Mensaje("Ingrese un Proveedor", ref popup);
                    WinPopup1 = popup;
                    TextBox2.Focus();
                }
                else
                {
                    if (Operators.CompareString(TextBox3.Text, "", false) == 0)
                    {
                        Mensajes("Ingrese un Tipo de Comprobante");
                        TextBox3.Focus();
                    }
                    else
                    {
                        if (Operators.CompareString(TextBox4.Text, "", false) == 0)
                        {
                            popup = WinPopup1;
                            Principal.Mensaje("Ingrese un Número de Comprobante", ref popup);
                            WinPopup1 = popup;
                            TextBox4.Focus();
                        }
                        else
                        {
                            // The date is checked through FechaCadena, the control's string form,
                            // rather than Text.
                            if (Operators.CompareString(Fecha1.FechaCadena, "", false) == 0)
                            {
                                popup = WinPopup1;
                                Principal.Mensaje("Ingrese una fecha", ref popup);
                                WinPopup1 = popup;
                                Fecha1.Focus();
                            }
                            else
                            {
                                if (Operators.ConditionalCompareObjectEqual(TextBox6.Tag, 0, false))
                                {
                                    popup = WinPopup1;
                                    Principal.Mensaje("Ingrese una Moneda", ref popup);
                                    WinPopup1 = popup;
                                    TextBox6.Focus();
                                }
                                else
                                {
                                    // An empty rate is reported first. Text that Val cannot read,
                                    // such as "abc", yields 0 and is then caught by the zero-rate
                                    // check that follows.
                                    if (Operators.CompareString(TxtMoneda1.Text, "", false) == 0)
                                    {
                                        popup = WinPopup1;
                                        Principal.Mensaje("Ingrese una Cotización", ref popup);
                                        WinPopup1 = popup;
                                        TxtMoneda1.Focus();
                                    }
                                    else if (Conversion.Val(TxtMoneda1.Text) == 0.0)
                                    {
                                        popup = WinPopup1;
                                        Principal.Mensaje("La cotizacion no puede ser 0", ref popup);
                                        WinPopup1 = popup;
                                        TxtMoneda1.Focus();
                                    }
                                    else if (Operators.CompareString(TxtMoneda2.Text, "", false) == 0)
                                    {
                                        popup = WinPopup1;
                                        Principal.Mensaje("Ingrese una Cotizacion", ref popup);
                                        WinPopup1 = popup;
                                        TxtMoneda2.Focus();
                                    }
                                    else if (Conversion.Val(TxtMoneda2.Text) == 0.0)
                                    {
                                        popup = WinPopup1;
                                        Principal.Mensaje("La cotizacion no puede ser 0", ref popup);
                                        WinPopup1 = popup;
                                        TxtMoneda2.Focus();
                                    }
                                    else if (Operators.CompareString(TextBox7.Text, "", false) == 0)
                                    {
                                        popup = WinPopup1;
                                        Principal.Mensaje("Ingrese un Responsable", ref popup);
                                        WinPopup1 = popup;
                                        TextBox7.Focus();
                                    }
                                    else
                                    {
                                        // RadioButton1 selects condicionPago 0, which requires
                                        // payment lines. The other option, condicionPago 1, clears
                                        // all payment tables so that no payment data is sent.
                                        if (RadioButton1.Checked)
                                        {
                                            condicionPago = 0;
                                            // With no payment lines, the user may open the payment
                                            // form, which ends this save attempt. Answering No
                                            // lets the save go on with an empty payment table.
                                            if (detFormaPago.Rows.Count == 0)
                                            {
                                                if (Interaction.MsgBox("No se ingreso la Forma de Pago\r\n ¿Desea ingresar?", MsgBoxStyle.YesNo | MsgBoxStyle.Question, "Forma de Pago") == MsgBoxResult.Yes)
                                                {
                                                    cmdFormaPago_Click(null, null);
                                                    return;
                                                }
                                            }
                                            else if (!TotalFormaPago())
                                            {
                                                popup = WinPopup1;
                                                Principal.Mensaje("El total de Forma de Pago ingresado no coincide con el total de la Factura", ref popup);
                                                WinPopup1 = popup;
                                                cmdFormaPago.Focus();
                                                return;
                                            }
                                        }
                                        else
                                        {
                                            condicionPago = 1;
                                            // Clearing these five tables ensures the insert or
                                            // modify call receives empty payment, card,
                                            // credit-note, cheque and withholding data for this
                                            // payment condition.
                                            detFormaPago.Rows.Clear();
                                            dtTarjeta.Rows.Clear();
                                            dtNotaCredito.Rows.Clear();
                                            dtCheque.Rows.Clear();
                                            dtRetencion.Rows.Clear();
                                        }
                                        // A purchase with no detail lines is refused, and focus
                                        // moves to TextBox9.
                                        if (detCompra.Rows.Count == 0)
                                        {
                                            popup = WinPopup1;
                                            Principal.Mensaje("El comprobante número " + TextBox4.Text.Trim() + " no contiene lineas de Detalle ", ref popup);
                                            WinPopup1 = popup;
                                            TextBox9.Focus();
                                        }
                                        else
                                        {
                                            // Verificamos que en el Detalle existan lineas de TARJETA, con el detalle de Tarjeta correspondiente
                                            var loopTo = detCompra.Rows.Count - 1;
                                            // The loop bound is taken once before the loop. Rows
                                            // are only read here, so the count cannot change
                                            // mid-loop.
                                            fila = 0L;
                                            while (fila <= loopTo)
                                            {
                                                // Applies to rows of the card product line
                                                // (CodLinea), except the product held in
                                                // Principal.CARGAEXPRES, which needs no generated
                                                // card detail.
                                                if (Conversions.ToBoolean(Operators.AndObject(Operators.CompareObjectEqual(detCompra.Rows[unchecked((int)fila)]["CodLinea"], CodLinea, false), Operators.CompareObjectNotEqual(detCompra.Rows[unchecked((int)fila)]["CodProducto"], Principal.CARGAEXPRES, false))))
                                                {
                                                    // Si la Linea es TARJETA debe generar las lineas de detalle TARJETA
                                                    detTarjeta.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject("CodProducto = ", detCompra.Rows[unchecked((int)fila)]["CodProducto"]));
                                                    // Filtering detTarjeta's default view to this
                                                    // product leaves a count of 0 when no card codes
                                                    // were generated for it.
                                                    if (detTarjeta.DefaultView.Count == 0)
                                                    {
                                                        string argkOpt8 = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject("El Producto ", detCompra.Rows[unchecked((int)fila)]["Descripcion"]), " es de la Linea Tarjeta y no Tiene Detalle de TPY generado.."));
                                                        popup = WinPopup1;
                                                        Principal.Mensaje(argkOpt8, ref popup);
                                                        WinPopup1 = popup;
                                                        // The filter is cleared before returning so the
                                                        // shared view is not left showing only one product.
                                                        detTarjeta.DefaultView.RowFilter = "";
                                                        // The detCompra row index is used as the grid row,
                                                        // so the highlighted row matches only while the grid
                                                        // shows detCompra in the same order.
                                                        dgDetalle.Select(unchecked((int)fila));
                                                        return;
                                                    }

                                                    detTarjeta.DefaultView.RowFilter = "";
                                                }
                                                // checked makes an overflow of the counter throw
                                                // instead of wrapping, although the row count keeps
                                                // it far below the long range.
                                                fila = checked(fila + 1L);
                                            }

                                            // Verificamos que en el Detalle existan lineas de APARATOS, con el detalle de ESN correspondiente
                                            var loopTo1 = detCompra.Rows.Count - 1;
                                            fila = 0L;
                                            while (fila <= loopTo1)
                                            {
                                                // Rows of the device line (CodLineaDsn) must have at
                                                // least one generated ESN row for their product.
                                                if (Operators.ConditionalCompareObjectEqual(detCompra.Rows[unchecked((int)fila)]["CodLinea"], CodLineaDsn, false))
                                                {
                                                    // Si la Linea es DSN debe generar las lineas de detalle DSN
                                                    detDsn.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject("CodProducto = ", detCompra.Rows[unchecked((int)fila)]["CodProducto"]));
                                                    if (detDsn.DefaultView.Count == 0)
                                                    {
                                                        string argkOpt9 = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject("El Producto ", detCompra.Rows[unchecked((int)fila)]["Descripcion"]), " es de la Linea Aparatos y no Tiene Detalle de ESN generado.."));
                                                        popup = WinPopup1;
                                                        Principal.Mensaje(argkOpt9, ref popup);
                                                        WinPopup1 = popup;
                                                        detDsn.DefaultView.RowFilter = "";
                                                        dgDetalle.Select(unchecked((int)fila));
                                                        return;
                                                    }

                                                    // Reset after each product so the next filter, and
                                                    // any other user of detDsn's view, starts
                                                    // unfiltered.
                                                    detDsn.DefaultView.RowFilter = "";
                                                }
                                                fila = checked(fila + 1L);
                                            }

                                            // Verificamos que en el Detalle existan lineas de SIMCARD, con el detalle de Números correspondiente
                                            var loopTo2 = detCompra.Rows.Count - 1;
                                            fila = 0L;
                                            while (fila <= loopTo2)
                                            {
                                                // Rows of the SIM card line (CodLineaSimCard) must
                                                // have at least one generated number row for their
                                                // product.
                                                if (Operators.ConditionalCompareObjectEqual(detCompra.Rows[unchecked((int)fila)]["CodLinea"], CodLineaSimCard, false))
                                                {
                                                    // Si la Linea es SIMCARD debe generar las lineas de detalle de Numeros
                                                    detSimcard.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject("CodProducto = ", detCompra.Rows[unchecked((int)fila)]["CodProducto"]));
                                                    if (detSimcard.DefaultView.Count == 0)
                                                    {
                                                        string argkOpt10 = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject("El Producto ", detCompra.Rows[unchecked((int)fila)]["Descripcion"]), " es de la Linea SIMCARD y no Tiene Detalle de Números"));
                                                        popup = WinPopup1;
                                                        Principal.Mensaje(argkOpt10, ref popup);
                                                        WinPopup1 = popup;
                                                        dgDetalle.Select(unchecked((int)fila));
                                                        // Here the grid row is selected before the filter is
                                                        // cleared, while the other checks clear it first.
                                                        // Either order leaves the view unfiltered on return.
                                                        detSimcard.DefaultView.RowFilter = "";
                                                        return;
                                                    }

                                                    detSimcard.DefaultView.RowFilter = "";
                                                }
                                                fila = checked(fila + 1L);
                                            }

                                            // Verificamos que en el Detalle de TARJETA cuadre la cantidad generada con la cantidad ingresada
                                            cantidadGenerada = 0m;
                                            var loopTo3 = detCompra.Rows.Count - 1;
                                            fila = 0L;
                                            while (fila <= loopTo3)
                                            {
                                                // The sum restarts for each purchase row, so totals
                                                // from one product never carry into the next.
                                                cantidadGenerada = 0m;
                                                if (Conversions.ToBoolean(Operators.AndObject(Operators.CompareObjectEqual(detCompra.Rows[unchecked((int)fila)]["CodLinea"], CodLinea, false), Operators.CompareObjectNotEqual(detCompra.Rows[unchecked((int)fila)]["CodProducto"], Principal.CARGAEXPRES, false))))
                                                {
                                                    // detTarjeta is scanned directly rather than through
                                                    // its view. Each row whose CodProducto matches adds
                                                    // its Cantidad to the sum.
                                                    var loopTo4 = detTarjeta.Rows.Count - 1;
                                                    filaTarjeta = 0L;
                                                    while (filaTarjeta <= loopTo4)
                                                    {
                                                        // Example: card rows for product 7 with Cantidad 50
                                                        // and 30 give 80. If the purchase row for product 7
                                                        // has Cantidad 100, the mismatch message is shown.
                                                        if (Operators.ConditionalCompareObjectEqual(detTarjeta.Rows[unchecked((int)filaTarjeta)]["CodProducto"], detCompra.Rows[unchecked((int)fila)]["CodProducto"], false))
                                                            cantidadGenerada = Conversions.ToDecimal(Operators.AddObject(cantidadGenerada, detTarjeta.Rows[unchecked((int)filaTarjeta)]["Cantidad"]));
                                                        filaTarjeta = checked(filaTarjeta + 1L);
                                                    }

                                                    if (Information.IsDBNull(cantidadGenerada))
                                                        cantidadGenerada = 0m;
                                                    // Validar si lo que se genero en código es igual a la cantidad del producto
                                                    if (Operators.ConditionalCompareObjectNotEqual(cantidadGenerada, detCompra.Rows[unchecked((int)fila)]["Cantidad"], false))
                                                    {
                                                        string argkOpt11 = "Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Compra...";
                                                        popup = WinPopup1;
                                                        Principal.Mensaje(argkOpt11, ref popup);
                                                        WinPopup1 = popup;
                                                        dgDetalle.Select(unchecked((int)fila));
                                                        return;
                                                    }
                                                }

                                                fila = checked(fila + 1L);
                                            }

                                            // Verificamos que en el Detalle de DSN cuadre la cantidad generada con la cantidad ingresada
                                            var loopTo5 = detCompra.Rows.Count - 1;
                                            fila = 0L;
                                            while (fila <= loopTo5)
                                            {
                                                // Unlike the card check, ESN rows are counted rather
                                                // than summed: each generated row stands for one
                                                // unit.
                                                cantidadGenerada = 0m;
                                                if (Operators.ConditionalCompareObjectEqual(detCompra.Rows[unchecked((int)fila)]["CodLinea"], CodLineaDsn, false))
                                                {
                                                    detDsn.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject(" CodProducto = ", detCompra.Rows[unchecked((int)fila)]["CodProducto"]));
                                                    // Example: 10 ESN rows for a product entered with
                                                    // Cantidad 12 fails this test and selects that grid
                                                    // row.
                                                    if (Operators.ConditionalCompareObjectNotEqual(detDsn.DefaultView.Count, detCompra.Rows[unchecked((int)fila)]["Cantidad"], false))
                                                    {
                                                        string argkOpt12 = "Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Compra...";
                                                        popup = WinPopup1;
                                                        Principal.Mensaje(argkOpt12, ref popup);
                                                        WinPopup1 = popup;
                                                        dgDetalle.Select(unchecked((int)fila));
                                                        detDsn.DefaultView.RowFilter = "";
                                                        return;
                                                    }
                                                    // Cleared only after a successful match; the failure
                                                    // branch above clears it itself before returning.
                                                    detDsn.DefaultView.RowFilter = "";
                                                }

                                                fila = checked(fila + 1L);
                                            }

                                            // Verificamos que en el Detalle de SIMCARD cuadre la cantidad generada con la cantidad ingresada
                                            var loopTo6 = detCompra.Rows.Count - 1;
                                            fila = 0L;
                                            while (fila <= loopTo6)
                                            {
                                                cantidadGenerada = 0m;
                                                if (Operators.ConditionalCompareObjectEqual(detCompra.Rows[unchecked((int)fila)]["CodLinea"], CodLineaSimCard, false))
                                                {
                                                    detSimcard.DefaultView.RowFilter = Conversions.ToString(Operators.ConcatenateObject(" CodProducto = ", detCompra.Rows[unchecked((int)fila)]["CodProducto"]));
                                                    // SIM card numbers are counted the same way as ESN
                                                    // rows. The number of filtered rows must equal the
                                                    // purchase quantity exactly.
                                                    if (Operators.ConditionalCompareObjectNotEqual(detSimcard.DefaultView.Count, detCompra.Rows[unchecked((int)fila)]["Cantidad"], false))
                                                    {
                                                        string argkOpt13 = "Cantidad de Códigos Generados no corresponde a la cantidad ingresada en el Detalle de Compra...";
                                                        popup = WinPopup1;
                                                        Principal.Mensaje(argkOpt13, ref popup);
                                                        WinPopup1 = popup;
                                                        dgDetalle.Select(unchecked((int)fila));
                                                        detSimcard.DefaultView.RowFilter = "";
                                                        return;
                                                    }
                                                    detSimcard.DefaultView.RowFilter = "";
                                                }

                                                fila = checked(fila + 1L);
                                            }

                                            // Cash-box closures are checked only for payment lines
                                            // whose NUMTIPOPAGO is one of the two codes compared
                                            // below. Other payment types skip this block.
                                            var loopTo7 = detFormaPago.Rows.Count - 1;
                                            filaPago = 0;
                                            while (filaPago <= loopTo7)
                                            {
                                                if (Conversions.ToBoolean(Operators.OrObject(Operators.CompareObjectEqual(detFormaPago.Rows[filaPago]["NUMTIPOPAGO"], "EFE", false), Operators.CompareObjectEqual(detFormaPago.Rows[filaPago]["NUMTIPOPAGO"], "AVxxx", false))))
                                                {
                                                    // The cash date comes from cmdFormaPago.Tag, not
                                                    // from the payment row, so every qualifying line is
                                                    // checked against the same date.
                                                    DateTime FechaCaja = Conversions.ToDate(cmdFormaPago.Tag);
                                                    // ToShortDateString followed by ToDate drops the
                                                    // time of day, so only calendar days are compared.
                                                    if (DateTime.Compare(FechaCaja, Conversions.ToDate(DateAndTime.Now.ToShortDateString())) == 0)
                                                    {
                                                        // Si la fecha de cobranza es del día 
                                                        if (Conversions.ToBoolean(sentCierreCaja.VerificarCierre(Conversions.ToLong(detFormaPago.Rows[filaPago]["NUMCAJA"]), Principal.EmpCodigo, Conversions.ToString(cmdFormaPago.Tag), "=")))
                                                        {
                                                            popup = WinPopup1;
                                                            Principal.Mensaje(Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject("Atención.!!! La Caja ", detFormaPago.Rows[filaPago]["NUMEROCAJA"]), " ya está cerrada.!")), ref popup);
                                                            WinPopup1 = popup;
                                                            if (!(Principal.UsuNivel == 1))
                                                                return;
                                                        }
                                                    }
                                                    // Si la fecha de cobranza es mayor a la del día
                                                    else if (DateTime.Compare(FechaCaja, Conversions.ToDate(DateAndTime.Now.ToShortDateString())) > 0)
                                                    {
                                                        popup = WinPopup1;
                                                        Principal.Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!", ref popup);
                                                        WinPopup1 = popup;
                                                        return;
                                                    }
                                                    else if (Conversions.ToBoolean(sentCierreCaja.VerificarCierre(Conversions.ToLong(detFormaPago.Rows[filaPago]["NUMCAJA"]), Principal.EmpCodigo, Conversions.ToString(cmdFormaPago.Tag), "<=")))
                                                    {
                                                        if (!(Principal.UsuNivel == 1))
                                                        {
                                                            popup = WinPopup1;
                                                            Principal.Mensaje("Atención.!!! No puede ingresar movimientos \r\nporque existe un cierre con fecha mayor a la ingresada", ref popup);
                                                            WinPopup1 = popup;
                                                            return;
                                                        }

                                                        popup = WinPopup1;
                                                        Principal.Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada", ref popup);
                                                        WinPopup1 = popup;
                                                    }
                                                }

                                                filaPago = checked(filaPago + 1);
                                            }

                                            // The "&Grabar" caption marks a new purchase. Only
                                            // then is the receipt number checked for a duplicate.
                                            if (Operators.CompareString(cmdGrabar.Text, "&Grabar", false) == 0)
                                            {
                                                // Validar_Tabla returns a nonzero CODCOMPRA when a
                                                // COMPRAS row with this NUMCOMPRA already exists for
                                                // the same company, receipt type and supplier. The
                                                // same number from a different supplier is allowed.
                                                long argValidar1 = Principal.funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Conversions.ToString(Principal.EmpCodigo) + " AND CODCOMPROBANTE = ", TextBox3.Tag), " AND CODPROVEEDOR = "), TextBox2.Tag), " ")));
                                                if (argValidar1 != 0L)
                                                {
                                                    popup = WinPopup1;
                                                    Principal.Mensaje("Comprobante ya Existe", ref popup);
                                                    WinPopup1 = popup;
                                                    return;
                                                }

                                            }

                                            if (Operators.CompareString(cmdGrabar.Text, "&Grabar", false) == 0)
                                            {
                                                // An optional payment order number is verified only
                                                // for new purchases, and only when the field is not
                                                // blank.
                                                if (TextBox23.Text.Trim().Length != 0)
                                                {
                                                    // The looked-up NROORDEN replaces the typed text,
                                                    // and "0" is the not-found result tested next. The
                                                    // condition accepts only orders of this company
                                                    // whose CODCOMPRA is still null.
                                                    TextBox23.Text = Principal.funcion.Descripcion_Tabla("NROORDEN", "ORDENPAGO", "NROORDEN = " + Conversions.ToString(Conversion.Val(TextBox23.Text)) + " AND CODEMPRESA = " + Conversions.ToString(Principal.EmpCodigo) + " AND CODCOMPRA IS NULL ----", "", Conversions.ToString(Principal.EmpCodigo));
                                                    if (Operators.CompareString(TextBox23.Text, "0", false) == 0)
                                                    {
                                                        popup = WinPopup1;
                                                        Principal.Mensaje("Número Orden Pago no Existe...", ref popup);
                                                        WinPopup1 = popup;
                                                        TextBox23.Text = "";
                                                        TextBox23.Focus();
                                                        return;
                                                    }
                                                }
                                            }

                                            if (Operators.CompareString(cmdGrabar.Text, "&Grabar", false) == 0)
                                            {
                                                // insertar receives the header, all detail, payment
                                                // and generated-code tables, and returns the new
                                                // purchase code, which is stored in TextBox1. The
                                                // Tag values of the pickers supply the codes.
                                                TextBox1.Text = Conversions.ToString(SentComprasFennobex.insertar(Conversions.ToLong(TextBox6.Tag), Principal.UsuCodigo, Principal.EmpCodigo, Conversions.ToInteger(TextBox8.Tag), Conversions.ToLong(TextBox2.Tag), Conversions.ToLong(TextBox3.Tag), TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, Conversions.ToString(TxtMoneda8.Tag), Conversions.ToString(TxtMoneda11.Tag), TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TxtMoneda23.TxtMonedaBase, TextBox7.Text, detCompra, detPaganza, Principal.IpMaquina, Conversions.ToLong(TextBox11.Tag), Conversions.ToLong(TextBox12.Tag), condicionPago, detOrdenCompra, detGastoCompra, detPorcentajePrecio, candecimales, detTarjeta, detDsn, detSimcard, detFormaPago, dtTarjeta, dtNotaCredito, dtCheque, dtRetencion, Label29.Text.Trim(), Principal.UsuDescripcion, TxtMoneda30.TxtMonedaBase, TxtMoneda33.TxtMonedaBase, TextBox24.Text.Trim(), TextBox26.Text, Conversions.ToString(cmdFormaPago.Tag), Principal.SucCodigo, Principal.IpMaquina, TextBox3.Text, TextBox23.Text.Trim()));
                                                // A returned code of 0 means nothing was saved, and
                                                // the form stays in edit mode so the user can retry.
                                                if (Conversions.ToDouble(TextBox1.Text) == 0.0)
                                                {
                                                    popup = WinPopup1;
                                                    Principal.Mensaje("El registro no se ha grabado, vuelva a intentarlo", ref popup);
                                                    WinPopup1 = popup;
                                                    return;
                                                }

                                                popup = WinPopup1;
                                                Principal.Mensaje("Registro grabado correctamente", ref popup);
                                                WinPopup1 = popup;
                                                // The payment order print is offered before the form
                                                // is reset and the record reloaded.
                                                ImprimirOrden();
                                            }
                                            else
                                            {
                                                // Modify mode updates the purchase whose code is in
                                                // TextBox1. The argument order differs from
                                                // insertar, for example dtCheque before dtTarjeta,
                                                // so each call's parameter list must be kept in its
                                                // own order.
                                                if (!sentCompras.ModificarFormaPago((long)Math.Round(Conversion.Val(TextBox1.Text)), Conversions.ToLong(TextBox6.Tag), Principal.UsuCodigo, Principal.EmpCodigo, Conversions.ToInteger(TextBox8.Tag), Conversions.ToLong(TextBox2.Tag), Conversions.ToInteger(TextBox3.Tag), TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, Conversions.ToString(TxtMoneda8.Tag), Conversions.ToString(TxtMoneda11.Tag), TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TxtMoneda23.TxtMonedaBase, TextBox7.Text, detCompra, detPaganza, Principal.IpMaquina, Conversions.ToLong(TextBox11.Tag), Conversions.ToLong(TextBox12.Tag), condicionPago, detOrdenCompra, detGastoCompra, detPorcentajePrecio, detFormaPago, dtCheque, dtTarjeta, dtNotaCredito, dtRetencion, Label29.Text.Trim(), Principal.UsuDescripcion, TxtMoneda30.TxtMonedaBase, TxtMoneda33.TxtMonedaBase, candecimales, TextBox24.Text.Trim(), Conversions.ToString(cmdFormaPago.Tag), Label19.Text, Principal.SucCodigo, Principal.IpMaquina, TextBox26.Text.Trim(), AprobacionAdmin, detTarjeta, detDsn, detSimcard, TextBox23.Text.Trim()))
                                                {
                                                    popup = WinPopup1;
                                                    Principal.Mensaje("El registro no se ha modificado, vuelva a intentarlo", ref popup);
                                                    WinPopup1 = popup;
                                                    return;
                                                }

                                                popup = WinPopup1;
                                                Principal.Mensaje("Registro modificado correctamente", ref popup);
                                                WinPopup1 = popup;
                                                ImprimirOrden();
                                            }

                                            // From here on the form returns to browsing: editing
                                            // groups and buttons are re-enabled and focus moves to
                                            // New.
                                            GroupBox2.Enabled = true;
                                            HabilitarBotones();
                                            HabilitarShow();
                                            cmdNuevo.Focus();
                                            CargarDatos = true;
                                            // Clearing the caption takes the form out of
                                            // new-record mode, so a later save cannot be taken as
                                            // a new insert.
                                            cmdGrabar.Text = "";
                                            // actualizaDetalle ends as true before the saved
                                            // record is reloaded.
                                            actualizaDetalle = false;
                                            actualizaDetalle = true;
                                            // Reloads the purchase by the code in TextBox1, which
                                            // is either the code just returned by insertar or the
                                            // code that was modified.
                                            AsignarDataBindsBuscar(Conversions.ToLong(TextBox1.Text));
                                            // The receipt print runs only after the reload, so it
                                            // works on the record as stored.
                                            ImprimirComprobante();
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Asks through the frmMensaje dialog whether to print the payment order. Only a Yes result
        /// prints; any other result shows a not-printed notice.
        /// </summary>
        private void ImprimirOrden()
        {
            var frmMensajeObj = new frmMensaje();
            frmMensajeObj.lblMensaje.Text = "Desea Imprimir el Comprobante de Orden de Pago?";
            frmMensajeObj.ShowDialog();
            if (frmMensajeObj.DialogResult == DialogResult.Yes)
                ImprimirOrdenPago();
            else
            {
                WinPopup.WinPopup popup = WinPopup1;
                Principal.Mensaje("Comprobante no Impreso...", ref popup);
                WinPopup1 = popup;
            }
        }


        /// <summary>
        /// Builds the payment order report for the current purchase and shows it in a maximized
        /// modal viewer.
        /// </summary>
        private void ImprimirOrdenPago()
        {
            // The filter is appended to the report query. A TextBox1 value of "152" gives " AND
            // O.CODCOMPRA = 152 ", and blank or non-numeric text gives 0.
            string sCondicion = " AND O.CODCOMPRA = " + Conversions.ToString(Conversion.Val(TextBox1.Text.Trim())) + " ";
            Principal.Ver = new VerInformes();
            Principal.reporte = new infOrdenPago();
            // SetDataSource is called through late binding on Principal.reporte, so a wrong member
            // name or argument type fails only at run time.
            NewLateBinding.LateCall(Principal.reporte, null, "SetDataSource", new object[] { Principal.informe.InfOrdenPago(sCondicion) }, null, null, null, true);
            // Hides the viewer's group tree panel so the report uses the full window width.
            Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = false;
            Principal.Ver.MyCrystalReportViewer1.ReportSource = RuntimeHelpers.GetObjectValue(Principal.reporte);
            Principal.Ver.WindowState = FormWindowState.Maximized;
            // ShowDialog blocks until the viewer is closed, so the save flow resumes only after
            // the user finishes with the report.
            Principal.Ver.ShowDialog();
        }

        private void VerConsulta() { }

        /// <summary>
        /// Throws away the unsaved purchase and puts the form back into browsing state without
        /// touching the database.
        /// </summary>
        private void Cancelar()
        {
            // The detail rows are cleared before limpiar resets the rest of the form.
            detCompra.Clear();
            limpiar();
            GroupBox2.Enabled = true;
            HabilitarBotones();
            CargarDatos = true;
            // Unlike the post-save reset in Grabar, cancelling also runs VerificarDatos and leaves
            // the cmdGrabar caption as it is.
            VerificarDatos();
            HabilitarShow();
            cmdNuevo.Focus();
        }
    }
}
