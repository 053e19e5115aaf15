/*
 * Manages manual sales vouchers on a Windows Forms screen. Nuevo resets the form for a fresh sale
 * and fills the branch, user, date, default currency and editing flags from Principal's shared
 * settings. Modificar checks a loaded sale against the voucher period, the seller's stamp validity
 * and the tables of payments, sales ledger, accounting entries and cash, and only then switches
 * the form to editing the collection method. MoverLinea draws a frame of six labels around any
 * control. State such as codmoneda and Estado lives in fields that these routines set.
 */
using System;
using System.Data;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Stock
{
    public partial class VentasManuales : Form
    {
        /// <summary>
        /// Modificar parses the form date into this field to compare it with the voucher period
        /// bounds below.
        /// </summary>
        DateTime Fecha_TEMP;
        /// <summary>
        /// Lower bound of the voucher period, parsed from Principal.PERIODO1; PERIODO2 fills the
        /// upper bound below.
        /// </summary>
        DateTime FechaPeriodo1;
        DateTime FechaPeriodo2;
        /// <summary>
        /// Despite the name, this holds the date typed into Fecha1, not the system date, and is
        /// compared with the stamp validity date.
        /// </summary>
        DateTime HOY;
        /// <summary>
        /// Validity date text read from RANGOVENDEDOR; the value "0" is treated as no validity date
        /// on record.
        /// </summary>
        string validez;
        /// <summary>
        /// Code of the default currency, taken from TextBox6.Tag once its binding is set in
        /// MonedaPredeterminada.
        /// </summary>
        long codmoneda;
        /// <summary>
        /// Nuevo sets this to 0 when a fresh sale starts.
        /// </summary>
        int Estado;
        string Fecha;

        internal virtual System.Windows.Forms.TextBox TextBox1 { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox3 { get; set; }
        internal virtual System.Windows.Forms.TextBox txtFocus { get; set; }
        internal virtual System.Windows.Forms.PictureBox Volcar2 { get; set; }
        internal virtual System.Windows.Forms.PictureBox Nuevo2 { get; set; }
        internal virtual System.Windows.Forms.PictureBox Volcar1 { get; set; }
        internal virtual System.Windows.Forms.PictureBox Borrar2 { get; set; }
        internal virtual System.Windows.Forms.PictureBox Borrar1 { get; set; }
        internal virtual System.Windows.Forms.PictureBox Copiar2 { get; set; }
        internal virtual System.Windows.Forms.PictureBox Zoom2 { get; set; }
        internal virtual System.Windows.Forms.PictureBox Copiar1 { get; set; }
        internal virtual System.Windows.Forms.PictureBox Zoom1 { get; set; }
        internal virtual System.Windows.Forms.PictureBox Nuevo1 { get; set; }
        internal virtual System.Windows.Forms.Label Linea5 { get; set; }
        internal virtual System.Windows.Forms.Label Linea3 { get; set; }
        internal virtual System.Windows.Forms.Label Linea4 { get; set; }
        internal virtual System.Windows.Forms.Label Linea6 { get; set; }
        internal virtual System.Windows.Forms.Label Linea1 { get; set; }
        internal virtual System.Windows.Forms.Label Linea2 { get; set; }
        internal virtual TxtMoneda.TxtMoneda TxtMoneda4 { get; set; }
        internal virtual System.Windows.Forms.Panel Panel2 { get; set; }
        internal virtual System.Windows.Forms.Button cmdCancelar { get; set; }
        internal virtual System.Windows.Forms.Button cmdGrabar { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox7 { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox8 { get; set; }
        internal virtual TxtMoneda.TxtMoneda TxtMoneda17 { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox13 { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox17 { get; set; }
        internal virtual System.Windows.Forms.Label Label31 { get; set; }
        internal virtual System.Windows.Forms.CheckBox CheckBox1 { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox6 { get; set; }
        internal virtual System.Windows.Forms.Label Label21 { get; set; }
        internal virtual System.Windows.Forms.TextBox textfocus2 { get; set; }
        internal virtual System.Windows.Forms.Button cmdCobro { get; set; }
        internal virtual System.Windows.Forms.Panel Panel3 { get; set; }
        internal virtual System.Windows.Forms.Button cmdAceptaFormaCobro { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox23 { get; set; }
        internal virtual Fecha.Fecha Fecha1 { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox41 { get; set; }
        internal virtual System.Windows.Forms.Button CmdImprimir { get; set; }
        internal virtual System.Windows.Forms.CheckBox CheckBox2 { get; set; }
        internal virtual System.Windows.Forms.TextBox TextBox42 { get; set; }

        /// <summary>
        /// Reads Location, Width and Height through late binding, so any object exposing those
        /// members works. For a control at (100,50) sized 80x20: Linea1 goes to (98,25) 3x45,
        /// Linea2 to (98,69) 84x3, Linea3 to (179,48) 3x22, Linea4 to (164,48) 15x3, Linea5 to
        /// (162,25) 3x25 and Linea6 to (98,25) 64x3.
        /// </summary>
        public void MoverLinea(object a, bool Mostrar)
        {
            // The labels are raised above every sibling so the frame is drawn over the target
            // control rather than hidden behind it.
            this.Linea1.BringToFront();
            this.Linea2.BringToFront();
            this.Linea3.BringToFront();
            this.Linea4.BringToFront();
            this.Linea5.BringToFront();
            this.Linea6.BringToFront();

            // With Mostrar false the lines are hidden but are still moved to the new control's
            // bounds.
            this.Linea1.Visible = Mostrar;
            this.Linea2.Visible = Mostrar;
            this.Linea3.Visible = Mostrar;
            this.Linea4.Visible = Mostrar;
            this.Linea5.Visible = Mostrar;
            this.Linea6.Visible = Mostrar;

            object ubicacion = NewLateBinding.LateGet(a, null, "Location", new object[0], null, null, null);
            int x = Conversions.ToInteger(NewLateBinding.LateGet(ubicacion, null, "X", new object[0], null, null, null));
            int y = Conversions.ToInteger(NewLateBinding.LateGet(ubicacion, null, "Y", new object[0], null, null, null));
            int ancho = Conversions.ToInteger(NewLateBinding.LateGet(a, null, "Width", new object[0], null, null, null));
            int alto = Conversions.ToInteger(NewLateBinding.LateGet(a, null, "Height", new object[0], null, null, null));

            // Linea1 and Linea2 use fixed offsets of 45 and 19 pixels, not the control's height,
            // while Linea3 spans alto + 2.
            this.Linea1.SetBounds(x - 2, y - 25, 3, 45);
            this.Linea2.SetBounds(x - 2, y + 19, ancho + 4, 3);
            this.Linea3.SetBounds(x + ancho - 1, y - 2, 3, alto + 2);
            this.Linea4.SetBounds(x + ancho - 16, y - 2, 15, 3);
            this.Linea5.SetBounds(x + ancho - 18, y - 25, 3, 25);
            this.Linea6.SetBounds(x - 2, y - 25, ancho - 16, 3);
        }

        /// <summary>
        /// Clears the header and detail, sets up panels and buttons, then loads defaults. The
        /// price, VAT and discount flags are read only after CargarVentasConfig runs.
        /// </summary>
        private void Nuevo()
        {
            limpiar();
            limpiarDetalle();
            DesHabilitarShow();
            HabilitarPaneles();
            CmdImprimir.Enabled = false;
            // Shows the branch number but keeps the branch code in Tag, which later lookups use.
            TextBox17.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Conversions.ToString(Principal.SucCodigo), Conversions.ToString(Principal.EmpCodigo));
            TextBox17.Tag = Principal.SucCodigo;
            Label31.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Conversions.ToString(Principal.SucCodigo), Conversions.ToString(Principal.EmpCodigo));
            string UsuNivelEmpleado;
            // Level 1 maps to Administrador and level 2 to Supervisor. Any other value, including
            // 0, falls through to Operador.
            if (Principal.UsuNivel == 1)
                UsuNivelEmpleado = "Administrador";
            else if (Principal.UsuNivel == 2)
                UsuNivelEmpleado = "Supervisor";
            else
                UsuNivelEmpleado = "Operador";
            // Shows the user description followed by " - " and the level name.
            TextBox41.Text = Principal.funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Conversions.ToString(Principal.UsuCodigo), Conversions.ToString(Principal.EmpCodigo)) + " - " + new string(UsuNivelEmpleado.ToCharArray());
            Principal.CargarVentasConfig();
            // A MODIFICAPRECIO of 0 locks the price field; any other value leaves it editable.
            if (Principal.MODIFICAPRECIO == 0)
                TxtMoneda4.ReadOnly = true;
            else
                TxtMoneda4.ReadOnly = false;
            // The date is filled only when Fecha1 holds no date string, so a date already present
            // is kept.
            if (Operators.CompareString(Fecha1.FechaCadena, "", false) == 0)
                Fecha1.Text = funFecha();
            // CALCIVA is compared as a number, so only a value of exactly 1 loads the default VAT.
            if (Conversions.ToDouble(Principal.CALCIVA) == 1.0)
                IvaPredeterminado();
            MonedaPredeterminada();
            TxtMoneda17.Text = Conversions.ToString(0);
            // Only a CALCDESC of 1 lets the user type a discount; the discount always starts at 0.
            if (Conversions.ToDouble(Principal.CALCDESC) == 1.0)
                TxtMoneda17.ReadOnly = false;
            else
                TxtMoneda17.ReadOnly = true;
            txtFocus.Text = "agregarNuevoDetalle()";
            textfocus2.Text = "agregarcuotas()";
            TextBox8.Text = Conversions.ToString(0);
            TextBox42.Text = Conversions.ToString(1);
            Estado = 0;
            TextBox13.Text = Conversions.ToString(0);
            DeshabilitarBotones();
            cmdGrabar.Text = "&Grabar";
            CheckBox1.Enabled = false;
            CheckBox2.Enabled = false;
            // The branch text is selected in full so that typing replaces it.
            TextBox17.Focus();
            TextBox17.SelectionStart = 0;
            TextBox17.SelectionLength = TextBox17.Text.Trim().Length;
        }

        /// <summary>
        /// Binds the currency number, code and description to the first row returned by
        /// Predeterminado, then loads its exchange rate. Any exception is swallowed; the finally
        /// block still warns when TextBox6 stays empty.
        /// </summary>
        private void MonedaPredeterminada()
        {
            try
            {
                DataSet Datos = new DataSet();
                Datos = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD");
                // Bindings are cleared first because adding a second binding to the same property
                // of a control throws.
                TextBox6.DataBindings.Clear();
                Label21.DataBindings.Clear();
                // The "Table.COLUMN" paths bind to the table named Table inside the returned
                // DataSet.
                Label21.DataBindings.Add(new Binding("Text", Datos, "Table.DESMONEDA"));
                TextBox6.DataBindings.Add(new Binding("Text", Datos, "Table.NUMMONEDA"));
                TextBox6.DataBindings.Add(new Binding("Tag", Datos, "Table.CODMONEDA"));
                // If the Tag is empty and cannot be converted, this throws, MonedaCotizacion is
                // skipped, and the finally block shows the missing-currency message.
                codmoneda = Conversions.ToLong(TextBox6.Tag);
                MonedaCotizacion();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                // Resets the Visual Basic Err state set by the line above, so the failure leaves
                // no trace beyond the warning.
                ProjectData.ClearProjectError();
            }
            finally
            {
                if (Operators.CompareString(TextBox6.Text, "", false) == 0)
                    Mensajes("No existe una moneda predeterminada, por favor ingrese una");
            }
        }

        /// <summary>
        /// Runs its checks in order: voucher period, stamp validity, then blocking states of the
        /// loaded sale. The period checks and each sale check return at the first failure. Only
        /// after the user confirms does the form enter collection-method editing.
        /// </summary>
        private void Modificar()
        {
            // Both period strings must differ from "0". The & and | operators here evaluate both
            // sides, unlike && and ||.
            if (Operators.CompareString(Principal.PERIODO1, "0", false) != 0 & Operators.CompareString(Principal.PERIODO2, "0", false) != 0)
            {
                FechaPeriodo1 = Conversions.ToDate(Principal.PERIODO1);
                FechaPeriodo2 = Conversions.ToDate(Principal.PERIODO2);
                Fecha_TEMP = Conversions.ToDate(Fecha1.Text);
                // The bounds are inclusive. With a period from 01/01 to 31/12, a date of 31/12
                // passes and 01/01 of the next year fails.
                if (DateTime.Compare(Fecha_TEMP, FechaPeriodo1) < 0 | DateTime.Compare(Fecha_TEMP, FechaPeriodo2) > 0)
                {
                    Mensajes("La Fecha no se encuentra dentro del periodo establecido");
                    cmdCancelar.Enabled = true;
                    return;
                }
            }
            else
            {
                Mensajes("No se cuenta con el periodo de validez de comprobantes");
                cmdCancelar.Enabled = true;
                return;
            }
            // The key column argument is built as " CODCOMPROBANTE = <voucher code> AND
            // CODVENDEDOR", so the seller code in TextBox7.Tag completes a two-part condition. SQL
            // style 103 formats the date as dd/mm/yyyy, and a NULL date becomes ''.
            validez = Principal.funcion.Descripcion_Tabla("convert(varchar,ISNULL(FECHAVALIDEZ,''),103)", "RANGOVENDEDOR", Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" CODCOMPROBANTE = ", TextBox3.Tag), " AND CODVENDEDOR")), Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
            // These two stamp messages do not return, so the sale checks below still run after
            // them.
            if (Operators.CompareString(validez, "0", false) != 0)
            {
                Principal.FechaValidez = Conversions.ToString(Conversions.ToDate(validez));
                HOY = Conversions.ToDate(Fecha1.Text);
                // The stamp counts as expired only when its date is earlier than the form date; a
                // validity date equal to the form date passes.
                if (DateTime.Compare(Conversions.ToDate(Principal.FechaValidez), HOY) < 0)
                {
                    Mensajes("El timbrado del comprobante ya vencio");
                    cmdCancelar.Enabled = true;
                }
            }
            else
            {
                Mensajes("El comprobante de este vendedor no tiene fecha de validez");
                cmdCancelar.Enabled = true;
            }
            // The sale checks run only when a sale code has been entered.
            if (TextBox1.Text.Length > 0)
            {
                long venta = Conversions.ToLong(TextBox1.Text);
                // An ESTADO of 1 marks the sale as annulled.
                if (Principal.funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Conversions.ToString(Conversion.Val(TextBox1.Text)), Conversions.ToString(Principal.EmpCodigo)) == 1)
                {
                    Mensajes("Esta factura está anulada y no se puede modificar");
                    return;
                }
                // Each Maximo call here returns a value above 0 when the sale code appears in that
                // table, and that stops the edit.
                if (Principal.funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " + Conversions.ToString(venta) + " ") > 0)
                {
                    Mensajes("Esta venta no se puede modificar porque ya tiene cobros aplicados");
                    return;
                }
                if (Principal.funcion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " + Conversions.ToString(Conversion.Val(TextBox1.Text)) + " ") > 0)
                {
                    Mensajes("Esta venta no se puede eliminar porque ya fue generado en el libro de ventas");
                    return;
                }
                if (Principal.funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " + Conversions.ToString(Conversion.Val(TextBox1.Text)) + " ") > 0)
                {
                    Mensajes("Esta venta no se puede modificar porque ya fue generado el asiento correspondiente");
                    return;
                }
                // A MODALIDADPAGO of 1 blocks the edit. The message says only cash sales may have
                // their collection method changed.
                if (Principal.funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", Conversions.ToString(venta), Conversions.ToString(Principal.EmpCodigo)) == 1)
                {
                    Mensajes("Solo se pueden modificar la forma de cobro de ventas al contado");
                    return;
                }
                if (Principal.funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " + Conversions.ToString(Conversion.Val(TextBox1.Text)) + " ") > 0)
                {
                    Mensajes("Esta venta no se puede modificar porque ya fue ingresado en Caja");
                    return;
                }
                // Nothing is changed before the user answers Yes; answering No leaves the form as
                // it was.
                if (Interaction.MsgBox((object)"¿Desea modificar el Comprobante?", MsgBoxStyle.YesNo | MsgBoxStyle.Question, (object)"Ventas") == MsgBoxResult.Yes)
                {
                    DeshabilitarBotones();
                    Panel2.Enabled = false;
                    // Pre-fills the collection method that has PRIORIDAD 1.
                    TextBox23.Text = Principal.funcion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "PRIORIDAD", Conversions.ToString(1), Conversions.ToString(Principal.EmpCodigo));
                    Panel3.Visible = true;
                    cmdAceptaFormaCobro.Enabled = true;
                    // Panel3 is made visible just above, so the ten detail icons are hidden while
                    // the collection panel is open.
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
                    EliminarFormaCobroParaModificar();
                    MostrarDataGridCaja();
                    cmdCobro.Enabled = true;
                    // The caption marks modify mode; Nuevo sets it back to "&Grabar".
                    cmdGrabar.Text = "&GrabarMod.";
                }
            }
        }
    }
}
