using System;
using System.Data;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Stock;

/// <summary>
/// What the manual sale screen's files call and lack, as the sale-change screen Ventas_modifica
/// (whose shape it has) holds it: its data parts and tables, its state, and the members written
/// from that screen's; the emptying, buttons and default VAT go through Pantallas as its copies'.
/// </summary>
public partial class VentasManuales
{
    SentVentas.Ventas sentVentas = new SentVentas.Ventas();
    SentCierreCaja.CierreCaja SentCierreCaja = new SentCierreCaja.CierreCaja();

    DataTable detVentas = new DataTable("detVentas");
    DataTable detCobranza = new DataTable("detCobranza");
    DataTable detTarjeta = new DataTable("Tarjeta");
    DataTable detDsn = new DataTable("detEsn");
    DataTable detSimcard = new DataTable("SimCard");
    DataTable detTpy = new DataTable("Tpy");
    DataTable dt = new DataTable();
    DataTable dtCodigo = new DataTable("CODIGO");
    DataTable dtFormaCobro;
    DataTable dtCheque;
    DataTable dtTarjeta;
    DataTable dtNotaCredito;
    DataTable dtRetencion;

    TxtMoneda.TxtMoneda cotizacion1 = new TxtMoneda.TxtMoneda();
    TxtMoneda.TxtMoneda cotizacion2 = new TxtMoneda.TxtMoneda();
    TxtMoneda.TxtMoneda importeFormaCobro = new TxtMoneda.TxtMoneda();

    int ASR = 0;
    object aux;
    bool aceptar = true;
    bool actualizaDetalle;
    bool CargarDatos = true;
    bool CondicionGrabar = false;
    bool MostrarPanel = false;
    bool MostrarPaneles = true;
    bool YaMostroPrimerPanel = false;
    bool modificarCheque = false;
    bool modificarFormaCobro = false;
    bool modificarNotaCredito = false;
    bool modificarTarjeta = false;
    bool modificarRetencion = false;
    int CargarFormaPago;
    int ClienteExento;
    int EstadoDetalle;
    int EstadoDetalle2;
    int EstadoDetalle3;
    int EstadoDetalle6;
    int EstadoDetalle7;
    int Linea;
    int Linea_2;
    int lineaCobro;
    int decimales;
    int canDecimales;
    int canDecimalesFormaCobro;
    int canDecimalesRedondeo;
    int diasVencimiento;
    long codForCobro;
    long codcomprobante;
    long codcompro;
    long contImpresion;
    long RetornarPrioridad = 0;
    long CodClienteGeneral = Principal.CLIENTESGENERALES;
    long CodLineaDsn = Conversions.ToLong(Principal.ESN);
    long CodLineaSimCard = Conversions.ToLong(Principal.SIMCARD);
    long CodLineaTarjeta = Conversions.ToLong(Principal.TARJETAS);
    long FechaMayor = 1;
    long FechaMenor = 2;
    DateTime FechaActual = Conversions.ToDate(DateTime.Now.ToShortDateString());
    decimal CantidadAux;
    decimal CantidadAux1;
    decimal cantidadcuotas;
    decimal frecuencia;
    decimal diferencia;
    decimal vuelto;
    decimal importeAuxiliar;
    decimal importeCobro;
    decimal importeIngresado;
    decimal importeTotal;
    decimal LimiteCredito;
    decimal ImporteManoOBra = 0m;
    decimal VentasMinimo = 15000m;
    string FormaCobro;
    string Moneda;
    string NROCEL;
    string numcompro;
    string NumeroSugerido = "";
    string Sucursal = "";
    string Ip = "";
    string TipoImpresion = "Ticket";
    string NumRetencion;
    string FechaRet;
    string tim = "";

    private string funFecha() => DateTime.Now.ToString("dd/MM/yyyy");

    /// <summary>The sale currency's decimals (none where the currency has none) on its amount boxes.</summary>
    public void DecimalMoneda()
    {
        decimales = Conversions.ToInteger(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Conversions.ToString(Principal.EmpCodigo)));
        canDecimales = decimales == 0 ? 0 : Conversions.ToInteger(Principal.CANDECIMALESIMPORTE);
        foreach (TxtMoneda.TxtMoneda importe in new[] { TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda13, TxtMoneda14, TxtMoneda25, TxtMoneda27, TxtMoneda32 })
            importe.TxtMonedaDecimales = Conversions.ToString(canDecimales);
    }

    /// <summary>The rate boxes follow the company's DecimalPrincipal setting.</summary>
    public void DecimalCotizacion()
    {
        string decimalesCotizacion = Principal.funcion.DecimalPrincipal(Principal.EmpCodigo) ? Principal.CANDECIMALESIMPORTE : "0";
        foreach (TxtMoneda.TxtMoneda cotizacion in new[] { TxtMoneda1, TxtMoneda2, TxtMoneda30, TxtMoneda29 })
            cotizacion.TxtMonedaDecimales = decimalesCotizacion;
    }

    /// <summary>The sale currency's rates for the date in Fecha1: the sale rates in TxtMoneda1 and TxtMoneda2, all four in the radio buttons' Tags.</summary>
    private void MonedaCotizacion()
    {
        try
        {
            DecimalMoneda();
            DecimalCotizacion();
            DataSet dsMonedaCotizacion = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, Conversions.ToLong(TextBox6.Tag), Fecha1.FechaCadena);
            foreach (Control c in new Control[] { TxtMoneda1, TxtMoneda2, TextBox15, TextBox16, rbCotizacion2Venta, rbCotizacion1Compra, rbCotizacion1Venta, rbCotizacion2Compra })
                c.DataBindings.Clear();
            rbCotizacion1Venta.DataBindings.Add(new Binding("Tag", dsMonedaCotizacion, "Table.Cotizacion1Venta"));
            rbCotizacion1Compra.DataBindings.Add(new Binding("Tag", dsMonedaCotizacion, "Table.Cotizacion1Compra"));
            rbCotizacion2Venta.DataBindings.Add(new Binding("Tag", dsMonedaCotizacion, "Table.Cotizacion2Venta"));
            rbCotizacion2Compra.DataBindings.Add(new Binding("Tag", dsMonedaCotizacion, "Table.Cotizacion2Compra"));
            rbCotizacion1Venta.Checked = true;
            TxtMoneda1.Text = Conversions.ToString(rbCotizacion1Venta.Tag);
            TxtMoneda1.TextoSQL(TxtMoneda1.Text);
            rbCotizacion2Venta.Checked = true;
            TxtMoneda2.Text = Conversions.ToString(rbCotizacion2Venta.Tag);
            TxtMoneda2.TextoSQL(TxtMoneda2.Text);
            TextBox15.DataBindings.Add(new Binding("Tag", dsMonedaCotizacion, "Table.MONEDA1"));
            TextBox16.DataBindings.Add(new Binding("Tag", dsMonedaCotizacion, "Table.MONEDA2"));
        }
        catch (Exception)
        {
        }
        finally
        {
            if (TxtMoneda1.Text.Length == 0 | TxtMoneda2.Text.Length == 0)
                Mensajes("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una");
        }
    }

    private void IvaPredeterminado() => Pantallas.IvaPredeterminado(TextBox12, TxtMoneda22, TxtMoneda23);

    /// <summary>
    /// The sale's totals from its lines: exempt, taxed, VAT (the taxed amounts include it), discount
    /// (the TxtMoneda17 percentage of the whole where CALCDESC is set, each line's net price
    /// recomputed while the sale is edited), quantity and the amount due; then the change.
    /// </summary>
    private void MakeTotales()
    {
        decimal exenta = 0m, gravada = 0m, iva = 0m, descuento = 0m, cantidad = 0m;
        foreach (DataRow linea in detVentas.Rows)
        {
            exenta += Conversions.ToDecimal(linea["Exenta"]);
            gravada += Conversions.ToDecimal(linea["Gravada"]);
            iva += Conversions.ToDecimal(linea["Iva"]);
            descuento += Conversions.ToDecimal(linea["Descuento"]);
            cantidad += Conversions.ToDecimal(linea["cantidad"]);
        }
        if (Conversions.ToDouble(Principal.CALCDESC) == 1.0)
        {
            descuento = Math.Round((exenta + gravada) * Conversions.ToDecimal(TxtMoneda17.Text) / 100m, canDecimales);
            if (cmdGrabar.Enabled)
                foreach (DataRow linea in detVentas.Rows)
                {
                    linea["Descuento"] = descuento;
                    decimal bruto = Conversions.ToDecimal(linea["PrecioVentaBruto"]);
                    decimal neto = bruto - Math.Round(bruto * Conversions.ToDecimal(TxtMoneda17.Text) / 100m, canDecimales);
                    if (Operators.ConditionalCompareObjectNotEqual(linea["PorIva"], "0", false))
                        neto = Math.Round(neto / (1m + Conversions.ToDecimal(linea["PorIva"]) / 100m), canDecimales);
                    linea["PrecioVentaNeto"] = neto;
                }
        }
        iva = Math.Round(iva, canDecimales);
        TxtMoneda10.TextoSQL(Conversions.ToString(descuento));
        TxtMoneda9.TextoSQL(Conversions.ToString(exenta + gravada));
        TxtMoneda7.TextoSQL(Conversions.ToString(exenta));
        TxtMoneda8.TextoSQL(Conversions.ToString(gravada));
        TxtMoneda26.TextoSQL(Conversions.ToString(cantidad));
        TxtMoneda11.TextoSQL(Conversions.ToString(iva));
        // The Tags hold the amounts with a dot as the decimal separator.
        TxtMoneda11.Tag = Conversions.ToString(iva).Replace(".", "").Replace(",", ".");
        TxtMoneda8.Tag = Conversions.ToString(Math.Round(gravada - iva, canDecimales)).Replace(".", "").Replace(",", ".");
        TxtMoneda12.TextoSQL(Conversions.ToString(exenta + gravada - descuento));
        CalcularVuelto();
    }

    /// <summary>Browsing: the sale's buttons as the document screens have them (a new sale too: this screen saves new ones), the collection's too.</summary>
    public void HabilitarBotones()
    {
        Pantallas.Botones(this, true);
        cmdAnular.Enabled = true;
        cmdCobro.Enabled = true;
        cmdAceptaFormaCobro.Enabled = false;
        cmdEliminaFormaCobro.Enabled = false;
    }

    /// <summary>Editing: save and cancel, the line's icons; browsing and the units' buttons off.</summary>
    public void DeshabilitarBotones()
    {
        Pantallas.Botones(this, false);
        cmdAnular.Enabled = false;
        cmdCobro.Enabled = false;
        DesHabilitarShow();
    }

    private void DesHabilitarShow() => MostrarUnidades(false);

    private void HabilitarShow() => MostrarUnidades(true);

    /// <summary>The buttons that show the units sold (TPY cards, SIM cards, ESN).</summary>
    private void MostrarUnidades(bool habilitar)
    {
        cmdMostrarTPY.Enabled = habilitar;
        cmdMostrarSimcard.Enabled = habilitar;
        CmdMostrarESN.Enabled = habilitar;
    }

    /// <summary>The line being entered, emptied, its icons back to their resting state.</summary>
    private void limpiarDetalle()
    {
        Nuevo1.BringToFront();
        Nuevo2.SendToBack();
        Copiar1.BringToFront();
        Copiar2.SendToBack();
        Zoom1.BringToFront();
        Zoom2.SendToBack();
        Volcar1.BringToFront();
        Volcar2.SendToBack();
        foreach (Control c in new Control[] { TextBox9, TextBox10, TextBox35, TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda33, TextBox36, TextBox38 })
            c.Text = "";
        TextBox35.Enabled = true;
    }

    private void LimpiaFormaPago()
    {
        NumericUpDown1.Value = 0m;
        foreach (Control c in new Control[] { TxtMoneda13, TxtMoneda14, TxtMoneda16, TextBox22, TextBox25 })
            c.Text = "";
        NumericUpDown1.Focus();
    }

    /// <summary>txtFocus holds what the focus arriving on it does: add the line and start a new one, keep it, or go back to the quantity.</summary>
    private void txtFocus_GotFocus(object sender, EventArgs e)
    {
        if (txtFocus.Text == "linea")
        {
            txtFocus.Text = "agregarNuevoDetalle()";
            agregarDetalle();
            TextBox9.Focus();
        }
        if (txtFocus.Text == "agregarNuevoDetalle()" || txtFocus.Text == "nomeborreslacantidad40porfavor")
        {
            agregarNuevoDetalle();
            TextBox9.Focus();
        }
        if (txtFocus.Text == "nolimpiar")
            TextBox9.Focus();
        if (txtFocus.Text == "ponemefocoatxtmonedaporfavor")
            TxtMoneda3.Focus();
    }

    /// <summary>The line's price checked (not under the list price where MODIFICAPRECIO is 2) and its amount as exempt or taxed.</summary>
    private void txtmoneda4_Validated(object sender, EventArgs e)
    {
        if (cmdGrabar.Enabled && (cmdGrabar.Text == "&Grabar" || cmdGrabar.Text == "&GrabarMod."))
            ImporteLinea(true);
    }

    /// <summary>
    /// The line's amount (quantity by price) as exempt (a product without VAT, or an exempt customer)
    /// or taxed, after the list-price check; rounded to the currency's decimals where redondear.
    /// </summary>
    private void ImporteLinea(bool redondear)
    {
        decimal cantidad = Conversions.ToDecimal(TxtMoneda3.Text);
        decimal precio = Conversions.ToDecimal(TxtMoneda4.Text);
        if (Principal.MODIFICAPRECIO == 2L && precio < precioventalista)
        {
            Mensajes("No puede ingresar precio menor al precio de lista sugerido");
            TxtMoneda4.TextoSQL(Conversions.ToString(precioventalista));
            TxtMoneda4.Focus();
        }
        decimal importe = redondear ? Math.Round(cantidad * precio, canDecimales) : cantidad * precio;
        if (ClienteExento == 1 || Conversions.ToDecimal(TxtMoneda19.Text) == 0m)
        {
            TxtMoneda5.TextoSQL(Conversions.ToString(importe));
            TxtMoneda6.Text = "0";
        }
        else
        {
            TxtMoneda5.Text = "0";
            TxtMoneda6.TextoSQL(Conversions.ToString(importe));
        }
    }

    SentVentasPunto.VentasPunto sentVentasPunto = new SentVentasPunto.VentasPunto();
    long codBanco;
    string Banco;
    string Cheque;
    long codEstado;
    string Librador;
    long codTarjeta;
    string TipoTarjeta;
    string Tarjeta;
    string NumNotaCredito;

    /// <summary>A payment's detail table (cheques, cards, credit notes, retentions): its line as the key, then its columns.</summary>
    private static DataTable TablaCobro(string nombre, params (string columna, Type tipo)[] columnas)
    {
        DataTable tabla = new DataTable(nombre);
        tabla.Columns.Add("Linea", typeof(int));
        tabla.PrimaryKey = new[] { tabla.Columns["Linea"] };
        foreach (var (columna, tipo) in columnas)
            tabla.Columns.Add(columna, tipo);
        return tabla;
    }

    /// <summary>A payment's detail written: over its row where the payment line is being changed (modificar), else as a new row of lineaCobro.</summary>
    private void DetalleCobro(DataTable tabla, bool modificar, params (string columna, object valor)[] valores)
    {
        DataRow fila = null;
        if (modificar)
        {
            foreach (DataRow r in tabla.Rows)
                if (Operators.ConditionalCompareObjectEqual(dtFormaCobro.Rows[lineaCobro]["Linea"], r["Linea"], false))
                {
                    fila = r;
                    break;
                }
            if (fila == null)
                return;
        }
        else
        {
            fila = tabla.NewRow();
            fila["Linea"] = lineaCobro;
            tabla.Rows.Add(fila);
        }
        foreach (var (columna, valor) in valores)
            fila[columna] = valor;
    }

    /// <summary>A payment grid's style: the line hidden, then its columns (field, title, width).</summary>
    private static void EstiloCobro(DataGrid grilla, string tabla, params (string campo, string titulo, int ancho)[] columnas)
    {
        var todas = new System.Collections.Generic.List<(string, string, int)> { ("Linea", "Linea", 0) };
        todas.AddRange(columnas);
        Estilo(grilla, tabla, todas.ToArray());
    }

    /// <summary>A read-only grid's style: its columns (field, title, width), alternate rows grey, the selection green.</summary>
    private static void Estilo(DataGrid grilla, string tabla, params (string campo, string titulo, int ancho)[] columnas)
    {
        DataGridTableStyle estilo = new DataGridTableStyle { MappingName = tabla, AlternatingBackColor = System.Drawing.Color.LightGray, SelectionBackColor = System.Drawing.Color.PaleGreen, AllowSorting = false };
        foreach (var (campo, titulo, ancho) in columnas)
            estilo.GridColumnStyles.Add(new DataGridTextBoxColumn { MappingName = campo, HeaderText = titulo, Width = ancho });
        grilla.ReadOnly = true;
        grilla.TableStyles.Clear();
        grilla.TableStyles.Add(estilo);
    }

    /// <summary>The first row of a payment's detail table that belongs to the payment line at the given position, deleted.</summary>
    private void EliminaDetalleCobro(DataTable tabla, int posicion)
    {
        object linea = dtFormaCobro.Rows[posicion]["Linea"];
        foreach (DataRow r in tabla.Rows)
            if (r.RowState != DataRowState.Deleted && Operators.ConditionalCompareObjectEqual(r["Linea"], linea, false))
            {
                r.Delete();
                break;
            }
    }

    private void MakeTableCheque() => dtCheque = TablaCobro("dtCheque", ("CodBanco", typeof(int)), ("Banco", typeof(string)), ("Numero", typeof(string)), ("CodEstado", typeof(int)), ("Librador", typeof(string)), ("Vencimiento", typeof(string)));
    private void MakeTableTarjeta() => dtTarjeta = TablaCobro("dtTarjeta", ("CodTarjeta", typeof(int)), ("TipoTarjeta", typeof(string)), ("Numero", typeof(string)));
    private void MakeTableNotaCredito() => dtNotaCredito = TablaCobro("dtNotaCredito", ("Numero", typeof(string)));
    private void MakeTableRetencion() => dtRetencion = TablaCobro("dtRetencion", ("Numero", typeof(string)), ("FechaRet", typeof(string)));
    private void MakeDatasetCheque() => DetalleCobro(dtCheque, modificarCheque, ("CodBanco", codBanco), ("Banco", Banco), ("Numero", Cheque), ("CodEstado", codEstado), ("Librador", Librador), ("Vencimiento", Fecha));
    private void MakeDatasetTarjeta() => DetalleCobro(dtTarjeta, modificarTarjeta, ("CodTarjeta", codTarjeta), ("TipoTarjeta", TipoTarjeta), ("Numero", Tarjeta));
    private void MakeDatasetNotaCredito() => DetalleCobro(dtNotaCredito, modificarNotaCredito, ("Numero", NumNotaCredito));
    private void MakeStyleCheque() => EstiloCobro(dgCheque, "dtCheque", ("Banco", "Banco", 100), ("Numero", "Numero", 110), ("Vencimiento", "Vcto", 95));
    private void MakeStyleTarjeta() => EstiloCobro(dgTarjeta, "dtTarjeta", ("TipoTarjeta", "Tipo", 150), ("Numero", "Numero", 150));
    private void MakeStyleNotaCredito() => EstiloCobro(dgNotaCredito, "dtNotaCredito", ("Numero", "Numero", 150));

    private void EliminaCheque()
    {
        EliminaDetalleCobro(dtCheque, lineaCobro);
        modificarCheque = false;
    }

    private void EliminaTarjeta() => EliminaDetalleCobro(dtTarjeta, lineaCobro);

    private void EliminaNotaCredito() => EliminaDetalleCobro(dtNotaCredito, lineaCobro);

    /// <summary>A check of the payment's entry that failed: its tab shown, its message, the focus on its box.</summary>
    private bool FaltaCobro(bool falta, TabPage pagina, string mensaje, Control caja)
    {
        if (falta)
        {
            TabControl1.SelectedTab = pagina;
            Mensajes(mensaje);
            aceptar = false;
            caja.Focus();
        }
        return falta;
    }

    /// <summary>The cheque of the payment line: bank, number, state, drawer and due date required, the same bank and number once.</summary>
    private void AgregarCheque()
    {
        if (FaltaCobro(TextBox30.Text.Trim() == "", TabPage3, "Ingrese un Banco", TextBox30)
            || FaltaCobro(TextBox27.Text.Trim() == "", TabPage3, "Ingrese un Numero", TextBox27)
            || FaltaCobro(TextBox29.Text.Trim() == "", TabPage3, "Ingrese un Estado", TextBox29)
            || FaltaCobro(TextBox26.Text.Trim() == "", TabPage3, "Ingrese un Librador", TextBox26)
            || FaltaCobro(TextBox28.Text.Trim() == "", TabPage3, "Ingrese un Vencimiento", TextBox28))
            return;
        codBanco = Conversions.ToLong(TextBox30.Tag);
        Banco = Label55.Text.Trim();
        Cheque = TextBox27.Text.Trim();
        foreach (DataRow r in dtCheque.Rows)
            if ((!modificarCheque || Operators.ConditionalCompareObjectNotEqual(dtFormaCobro.Rows[lineaCobro]["Linea"], r["Linea"], false))
                && Operators.ConditionalCompareObjectEqual(codBanco, r["CodBanco"], false) && Operators.ConditionalCompareObjectEqual(Cheque, r["Numero"], false))
            {
                FaltaCobro(true, TabPage3, "Ya ha ingresado este Cheque", TextBox27);
                return;
            }
        codEstado = Conversions.ToLong(TextBox29.Tag);
        Librador = TextBox26.Text.Trim();
        Fecha = TextBox28.Text.Trim();
        LimpiarCheque();
        MakeDatasetCheque();
        MakeStyleCheque();
        MostrarDataGridCaja();
    }

    /// <summary>The card of the payment line: its kind and number required, the same card once.</summary>
    private void AgregarTarjeta()
    {
        if (FaltaCobro(TextBox32.Text.Trim() == "", TabPage4, "Ingrese un Tipo de Tarjeta", TextBox32)
            || FaltaCobro(TextBox31.Text.Trim() == "", TabPage4, "Ingrese un Numero", TextBox31))
            return;
        codTarjeta = Conversions.ToLong(TextBox32.Tag);
        TipoTarjeta = Label56.Text.Trim();
        Tarjeta = TextBox31.Text.Trim();
        foreach (DataRow r in dtTarjeta.Rows)
            if (Operators.ConditionalCompareObjectEqual(codTarjeta, r["CodTarjeta"], false) && Operators.ConditionalCompareObjectEqual(Tarjeta, r["Numero"], false))
            {
                TabControl1.SelectedTab = TabPage4;
                Mensajes("Ya ha ingresado esta Tarjeta");
                TextBox31.Focus();
                return;
            }
        LimpiarTarjeta();
        MakeDatasetTarjeta();
        MakeStyleTarjeta();
        MostrarDataGridCaja();
    }

    /// <summary>The credit note of the payment line: its number required, once.</summary>
    private void AgregarNotaCredito()
    {
        if (FaltaCobro(TextBox33.Text.Trim() == "", TabPage5, "Ingrese un Numero", TextBox33))
            return;
        NumNotaCredito = TextBox33.Text;
        foreach (DataRow r in dtNotaCredito.Rows)
            if (Operators.ConditionalCompareObjectEqual(NumNotaCredito, r["Numero"], false))
            {
                TabControl1.SelectedTab = TabPage5;
                Mensajes("Ya ha ingresado este Número");
                TextBox33.Focus();
                return;
            }
        LimpiarNotaCredito();
        MakeDatasetNotaCredito();
        MakeStyleNotaCredito();
        MostrarDataGridCaja();
    }

    /// <summary>
    /// Before the payment form of a saved sale is changed: its payment lines are taken out with their
    /// cheques, cards and credit notes, the amount collected and the change read again.
    /// </summary>
    private void EliminarFormaCobroParaModificar()
    {
        for (int i = dtFormaCobro.Rows.Count - 1; i >= 0; i--)
        {
            switch (Conversions.ToString(dtFormaCobro.Rows[i]["FormaCobro"]))
            {
                case "CHE":
                    EliminaDetalleCobro(dtCheque, i);
                    modificarCheque = false;
                    break;
                case "TAR":
                    EliminaDetalleCobro(dtTarjeta, i);
                    break;
                case "NC":
                    EliminaDetalleCobro(dtNotaCredito, i);
                    break;
            }
            dtFormaCobro.Rows[i].Delete();
        }
        importeIngresado = 0m;
        foreach (DataRow r in dtFormaCobro.Rows)
        {
            if (r.RowState == DataRowState.Deleted)
                continue;
            cotizacion1.Text = Conversions.ToString(r["Cotizacion1"]);
            importeFormaCobro.Text = Conversions.ToString(r["ImporteFormaCobro"]);
            importeIngresado += Math.Round(Conversions.ToDecimal(Conversions.ToDouble(importeFormaCobro.Text) * Conversions.ToDouble(cotizacion1.Text) / Conversions.ToDouble(TxtMoneda1.Text)), canDecimalesRedondeo);
        }
        TxtMoneda25.TextoSQL(Conversions.ToString(importeIngresado));
        CalcularVuelto();
        modificarFormaCobro = false;
        modificarCheque = false;
        modificarTarjeta = false;
        modificarNotaCredito = false;
        LimpiarFormaCobro();
        LimpiarCheque();
        LimpiarTarjeta();
        TextBox23.Focus();
        cmdEliminaFormaCobro.Enabled = false;
    }

    /// <summary>The cheques, cards and credit notes of the sale's collection read back, as the point-of-sale screens read them.</summary>
    private void CargarCheque()
    {
        MakeTableCheque();
        LeerCobro(sentVentasPunto.DsRecorrerCheque(CodigoIngreso()), dgCheque, "Cheques Recibidos", r =>
        {
            codBanco = Conversions.ToLong(r["CODBANCO"]);
            Banco = Conversions.ToString(r["DESBANCO"]);
            Cheque = Conversions.ToString(r["NUMCHEQUE"]);
            codEstado = Conversions.ToLong(r["CODESTADO"]);
            Librador = Conversions.ToString(r["LIBRADOR"]);
            Fecha = Conversions.ToString(r["VENCIMIENTO"]);
            MakeDatasetCheque();
        }, MakeStyleCheque);
    }

    private void CargarTarjeta()
    {
        MakeTableTarjeta();
        LeerCobro(sentVentasPunto.DsRecorrerTarjeta(CodigoIngreso()), dgTarjeta, "Tarjetas", r =>
        {
            codTarjeta = Conversions.ToLong(r["CODTARJETA"]);
            TipoTarjeta = Conversions.ToString(r["DESTARJETA"]);
            Tarjeta = Conversions.ToString(r["NUMTARJETA"]);
            MakeDatasetTarjeta();
        }, MakeStyleTarjeta);
    }

    private void CargarNotaCredito()
    {
        MakeTableNotaCredito();
        LeerCobro(sentVentasPunto.DsRecorrerNotaCredito(CodigoIngreso()), dgNotaCredito, "Notas de Crédito", r =>
        {
            NumNotaCredito = Conversions.ToString(r["NUMNOTACREDITO"]);
            MakeDatasetNotaCredito();
        }, MakeStyleNotaCredito);
    }

    /// <summary>The income that collected the sale in TextBox1.</summary>
    private long CodigoIngreso() => Principal.funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " + Conversions.ToString(Conversion.Val(TextBox1.Text)) + " --", Conversions.ToString(Conversion.Val(TextBox1.Text)), Conversions.ToString(Principal.EmpCodigo));

    /// <summary>A payment detail read row by row (each row's payment line first), its grid captioned and styled, the payment grids shown.</summary>
    private void LeerCobro(System.Data.SqlClient.SqlDataReader dr, DataGrid grilla, string titulo, Action<System.Data.SqlClient.SqlDataReader> fila, Action estilo)
    {
        try
        {
            while (dr.Read())
            {
                lineaCobro = Conversions.ToInteger(dr["CODFORMACOBRO"]);
                fila(dr);
            }
            grilla.CaptionText = titulo;
        }
        catch (Exception ex)
        {
            Interaction.MsgBox(ex.ToString());
        }
        finally
        {
            dr.Close();
            estilo();
            MostrarDataGridCaja();
        }
    }

    DataTable detRango = new DataTable();
    DataTable detRemision = new DataTable("detRemision");
    DataSet myDataSet2 = new DataSet();
    decimal precioventalista;
    decimal PrecioSinIva;
    decimal contador;
    int cuentacuota;
    int Linea_3;
    int Linea_6;
    int Linea_7;
    string fechaPV;
    System.Collections.ArrayList VectorProductoCodigo = new System.Collections.ArrayList();
    System.Collections.ArrayList VectorProductoBarra = new System.Collections.ArrayList();
    System.Collections.ArrayList VectorProductoCantidad = new System.Collections.ArrayList();

    private void LimpiarDatabinds() => Pantallas.SinEnlaces(this, false);

    private void LimpiarDatabindsMoneda() => Pantallas.SinEnlaces(this, true);

    /// <summary>The sale's screen emptied for another: its boxes, tables and grids, panels, rates and state, the payment and units tables made anew.</summary>
    public void limpiar()
    {
        limpiarDetalle();
        actualizaDetalle = true;
        MostrarPanel = false;
        YaMostroPrimerPanel = false;
        CondicionGrabar = false;
        Fecha1.ResetText();
        Fecha1.Refresh();
        foreach (Control c in new Control[] { TextBox1, TextBox2, TextBox3, TextBox4, TextBox6, TextBox7, TextBox11, TextBox12, TextBox14, TextBox15, TextBox16, TextBox17, TextBox18,
            TextBox23, TextBox24, TextBox30, TextBox27, TextBox29, TextBox26, TextBox28, TextBox32, TextBox31, TextBox33, TextBox34, TxtMoneda34, CodigoLinea, TextBox5, TextBox20,
            TextBox21, TextBox19, TextBox37, TextBox41, TextBox42, TextBox22, TextBox25, Label19, Label20, Label21, Label29, Label31, Label48, Label45, Label55, Label51, Label56, Label61, Label86,
            TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda13, TxtMoneda14, TxtMoneda15, TxtMoneda16, TxtMoneda17,
            TxtMoneda18, TxtMoneda26, TxtMoneda28, TxtMoneda29, TxtMoneda30, TxtMoneda31, TxtMoneda32 })
            c.Text = "";
        Pantallas.Vaciar(TextBox39, TextBox40);
        foreach (Control c in new Control[] { TextBox13, TextBox8, TxtMoneda19, TxtMoneda20, TxtMoneda21, TxtMoneda22, TxtMoneda23, TxtMoneda25, TxtMoneda27, Label37 })
            c.Text = "0";
        TextBox34.Enabled = true;
        TextBox35.Enabled = true;
        TextBox4.Visible = false;
        CmdImprimir.Enabled = true;
        foreach (DataGrid grilla in new[] { dgtarjetas, dgDetalle, DgCuotas, dgTpy, dgRangosGenerados, dgDsn, dgEsn, dgSimcard })
        {
            grilla.TableStyles.Clear();
            grilla.DataSource = null;
        }
        foreach (DataTable tabla in new[] { detTarjeta, detTpy, detRango, detDsn, detSimcard, detVentas, detCobranza, detRemision, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, dtRetencion })
            tabla?.Rows.Clear();
        Estado = 0;
        NumericUpDown1.Value = 0m;
        cuentacuota = 0;
        rbCotizacion1Venta.Checked = true;
        rbCotizacion2Venta.Checked = true;
        RadioButton1.Checked = true;
        cmdGrabar.Text = "";
        GroupBox2.Enabled = true;
        GroupBox7.Enabled = true;
        TextBox6.Enabled = true;
        foreach (Panel panel in new[] { Panel1, Panel3, Panel4, Panel5, Panel6, Panel7, Panel8, Panel9, Panel10, Panel11, Panel12 })
            panel.Visible = false;
        MostrarPaneles = true;
        cotizacion1.Text = "0";
        cotizacion2.Text = "0";
        importeFormaCobro.Text = "0";
        importeAuxiliar = 0m;
        importeIngresado = 0m;
        importeTotal = 0m;
        vuelto = 0m;
        CargarFormaPago = 3;
        EstadoDetalle = EstadoDetalle2 = EstadoDetalle3 = EstadoDetalle6 = EstadoDetalle7 = 0;
        MakeTableFormaCobro();
        MakeTableCheque();
        MakeTableTarjeta();
        MakeTableNotaCredito();
        MakeTableRetencion();
        MakeTableTpy();
        MakeTableTarjetas();
        MakeTableDsn();
        MakeTableSimcard();
        TipoImpresion = "Ticket";
        CantidadAux = 0m;
        VectorProductoCodigo.Clear();
        VectorProductoBarra.Clear();
        VectorProductoCantidad.Clear();
        DesBloquearControles();
        ASR = 0;
        TextBox35.ReadOnly = true;
    }

    private void AsignarDataBinds()
    {
        LimpiarDatabinds();
        LimpiarDatabindsMoneda();
        TextBox1.DataBindings.Add(new Binding("Text", dtCodigo, "CODVENTA"));
        if (TextBox1.Text.Trim().Length == 0)
            return;
        AsignarDataBindsBuscar(Conversions.ToLong(TextBox1.Text.Trim()));
    }

    /// <summary>
    /// The sale in TextBox1 shown: its header bound and read into the boxes, its timbrado, lines,
    /// instalments (a credit sale where it has some), default VAT, collection (payments, cheques,
    /// cards, credit notes), the change, and the units it sold.
    /// </summary>
    private void AsignarDataBindsBuscar(long parametro_busqueda)
    {
        LimpiarDatabinds();
        LimpiarDatabindsMoneda();
        DataTable dtDescripcion = sentVentas.DsRecorrerDescripcion(Conversions.ToLong(Conversion.Val(TextBox1.Text.Trim())));
        foreach (var (caja, propiedad, campo) in new (Control, string, string)[] {
            (TextBox2, "Text", "NUMCLIENTE"), (TextBox2, "Tag", "CODCLIENTE"), (Label19, "Text", "NOMBRECLIENTE"), (TextBox3, "Text", "NUMTIPOCOMPRO"), (TextBox3, "Tag", "CODCOMPROBANTE"),
            (Label20, "Text", "DESCOMPROBANTE"), (TextBox4, "Text", "NUMVENTATIMBRADO"), (Label61, "Text", "NUMVENTA"), (Fecha1, "Text", "FECHAVENTA"), (TextBox6, "Text", "NUMMONEDA"),
            (TextBox6, "Tag", "CODMONEDA"), (Label21, "Text", "DESMONEDA") })
            caja.DataBindings.Add(new Binding(propiedad, dtDescripcion, campo));
        DecimalMoneda();
        DecimalCotizacion();
        foreach (var (caja, propiedad, campo) in new (Control, string, string)[] {
            (TextBox7, "Tag", "CODVENDEDOR"), (TextBox7, "Text", "NUMVENDEDOR"), (Label29, "Text", "DESVENDEDOR"), (TextBox8, "Text", "ESTADO"), (TxtMoneda1, "Text", "COTIZACION1"),
            (TxtMoneda2, "Text", "COTIZACION2"), (TxtMoneda7, "Text", "TOTALEXENTA"), (TxtMoneda8, "Text", "TOTALGRAVADA"), (TxtMoneda10, "Text", "TOTALDESCUENTO"),
            (TxtMoneda11, "Text", "TOTALIVA"), (TextBox11, "Text", "TIPOVENTA"), (TextBox13, "Text", "MODALIDADPAGO"), (TxtMoneda17, "Text", "PORCENTAJEDESCUENTO"),
            (TxtMoneda25, "Text", "IMPORTECOBRO"), (TxtMoneda27, "Text", "VUELTO"), (TextBox17, "Text", "NUMSUCURSAL"), (TextBox17, "Tag", "CODSUCURSAL"),
            (Label31, "Text", "DESSUCURSAL"), (TextBox18, "Text", "DIRENVIO"), (TextBox41, "Text", "DESUSUARIO") })
            caja.DataBindings.Add(new Binding(propiedad, dtDescripcion, campo));
        string condicion = "CODCOMPROBANTE = " + Conversions.ToString(TextBox3.Tag) + " AND CODVENDEDOR";
        Principal.NroTimbrado = Principal.funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", condicion, Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
        Principal.FechaValidez = Principal.funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", condicion, Conversions.ToString(TextBox7.Tag), Conversions.ToString(Principal.EmpCodigo));
        TextBox4.Visible = true;
        TextBox42.Visible = false;
        LimpiarDatabinds();
        LimpiarDatabindsMoneda();
        foreach (TxtMoneda.TxtMoneda importe in new[] { TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda17, TxtMoneda25, TxtMoneda27 })
            importe.TextoSQL(importe.Text);
        if (actualizaDetalle)
            CargarDetalle();
        cuentacuota = 0;
        CargaFacturaCobrar();
        RadioButton1.Checked = cuentacuota == 0;
        RadioButton2.Checked = cuentacuota > 0;
        if (Conversions.ToDouble(Principal.CALCIVA) == 1.0)
            IvaPredeterminado();
        CargarFormaCobro();
        CargarCheque();
        CargarTarjeta();
        CargarNotaCredito();
        CalcularVuelto();
        MakeTableTpy();
        MakeTableTarjetas();
        MakeTableDsn();
        MakeTableSimcard();
        CargarRangoGenerados();
        CargarDsnBinds();
        CargarSimCardBinds();
        Panel2.Enabled = true;
    }

    /// <summary>The sale's lines read back into detVentas, each through the line's boxes as it was entered.</summary>
    public void CargarDetalle()
    {
        limpiarDetalle();
        System.Data.SqlClient.SqlDataReader dr = sentVentas.drDetalle(Conversions.ToLong(Conversion.Val(TextBox1.Text)));
        MakeTable();
        try
        {
            while (dr.Read())
            {
                TextBox9.Text = Conversions.ToString(dr["CODIGOBARRA"]);
                TextBox9.Tag = dr["CODPRODUCTO"];
                TextBox10.Text = Conversions.ToString(dr["DESPRODUCTO"]);
                TextBox10.Tag = dr["CODMONEDA"];
                TextBox35.Tag = dr["CODSUCURSAL"];
                TextBox35.Text = Conversions.ToString(dr["NUMSUCURSAL"]);
                TextBox38.Text = Conversions.ToString(dr["NUMCELULAR"]);
                ClienteExento = Conversions.ToInteger(dr["CLIENTEEXENTO"]);
                CodigoLinea.Text = Conversions.ToString(dr["CODLINEA"]);
                TextBox36.Tag = dr["CODPRIORIDAD"];
                TextBox36.Text = Conversions.ToString(dr["NUMPRIORIDAD"]);
                DecimalCotizacionProducto();
                CotizacionMonedaProducto();
                TxtMoneda3.TextoSQL(Conversions.ToString(dr["CANTIDADVENTA"]));
                TxtMoneda4.TextoSQL(Conversions.ToString(dr["PRECIOVENTABRUTO"]));
                decimal importe = Conversions.ToDecimal(TxtMoneda4.Text) * Conversions.ToDecimal(TxtMoneda3.Text);
                bool gravada = Conversions.ToDecimal(dr["IVA"]) > 0m;
                TxtMoneda5.TextoSQL(gravada ? "0" : Conversions.ToString(importe));
                TxtMoneda6.TextoSQL(gravada ? Conversions.ToString(importe) : "0");
                TxtMoneda5.TextoText(TxtMoneda5.Text);
                TxtMoneda6.TextoText(TxtMoneda6.Text);
                TxtMoneda20.TextoSQL(Conversions.ToString(dr["COHEFICIENTE"]));
                TxtMoneda18.TextoSQL(Conversions.ToString(dr["COSTOULTIMO"]));
                TxtMoneda19.TextoSQL(Conversions.ToString(dr["IVA"]));
                TxtMoneda33.TextoSQL(Conversions.ToString(dr["DESC"]));
                precioventalista = Conversions.ToDecimal(dr["PRECIOVENTALISTA"]);
                TxtMoneda31.Text = Conversions.ToString(dr["COSTOPROMEDIO"]);
                MakeDataSet();
                limpiarDetalle();
            }
        }
        finally
        {
            dr.Close();
            MakeDataStyle();
            MostrarLineas();
        }
        cmdModificar.Focus();
    }

    /// <summary>The lines' grid on its last line, or empty.</summary>
    private void MostrarLineas()
    {
        if (detVentas.Rows.Count != 0)
        {
            dgDetalle.DataSource = detVentas;
            dgDetalle.CurrentCell = new DataGridCell(detVentas.Rows.Count - 1, 0);
        }
        else
        {
            dgDetalle.TableStyles.Clear();
            dgDetalle.DataSource = null;
        }
    }

    /// <summary>The sale's instalments read back into detCobranza.</summary>
    public void CargaFacturaCobrar()
    {
        myDataSet2 = new DataSet();
        System.Data.SqlClient.SqlDataReader dr = sentVentas.drfaccob(Conversions.ToLong(Conversion.Val(TextBox1.Text)));
        LimpiaFormaPago();
        MakeTableFpago();
        try
        {
            while (dr.Read())
            {
                TxtMoneda16.Text = Conversions.ToString(dr["cuota"]);
                TxtMoneda13.Text = Conversions.ToString(dr["importe"]);
                TextBox25.Text = Conversions.ToString(dr["vencimiento"]);
                TxtMoneda13.TextoSQL(TxtMoneda13.Text);
                cuentacuota++;
                if (cuentacuota == 1)
                    fechaPV = TextBox25.Text;
                MakeDataSetCobranza();
                LimpiaFormaPago();
            }
        }
        finally
        {
            dr.Close();
            MakeDataStyleCobranza();
        }
    }

    private void MakeTableFpago()
    {
        detCobranza = new DataTable("detCobranza");
        detCobranza.Columns.Add("Lin", typeof(long));
        detCobranza.Columns.Add("Cuota", typeof(long));
        detCobranza.Columns.Add("Importe", typeof(string));
        detCobranza.Columns.Add("Vencimiento", typeof(string));
    }

    private void Limpiardetallepago()
    {
        TxtMoneda16.Text = "";
        TxtMoneda13.Text = "";
        TextBox25.Text = "";
    }

    /// <summary>The instalment in the boxes: over the one being changed, or as a new one.</summary>
    private void MakeDataSetCobranza()
    {
        if (!myDataSet2.Tables.Contains("detCobranza"))
            myDataSet2.Tables.Add(detCobranza);
        DataRow cuota;
        if (EstadoDetalle2 == 2)
        {
            cuota = detCobranza.Rows[Linea_2 - 1];
            Linea_2 = 0;
            EstadoDetalle2 = 0;
        }
        else
        {
            cuota = detCobranza.NewRow();
            cuota["Lin"] = detCobranza.Rows.Count + 1;
            detCobranza.Rows.Add(cuota);
        }
        cuota["Cuota"] = TxtMoneda16.Text;
        cuota["Importe"] = TxtMoneda13.Text;
        cuota["Vencimiento"] = TextBox25.Text;
    }

    private void MakeDataStyleCobranza() => Estilo(DgCuotas, "detCobranza", ("Lin", "Lin", 0), ("Cuota", "Cuota", 50), ("Importe", "Importe", 100), ("Vencimiento", "Vencimiento", 100));

    /// <summary>
    /// The credit sale's instalments: the total in NumericUpDown1's number of equal parts (one where
    /// it is 0) from the first due date, frequencia days apart; the rounding's difference goes to the
    /// last (over) or first (under) instalment.
    /// </summary>
    private void GeneraCuotas()
    {
        myDataSet2 = new DataSet();
        MakeTableFpago();
        Limpiardetallepago();
        int cantcuotas = Convert.ToInt32(NumericUpDown1.Value);
        DateTime vencim = Conversions.ToDate(TextBox22.Text);
        Linea_2 = 0;
        EstadoDetalle2 = 0;
        decimal total = Conversions.ToDecimal(TxtMoneda12.Text);
        decimal importe = cantcuotas == 0 ? total : Math.Round(total / cantcuotas, canDecimales);
        decimal suma = 0m;
        for (int i = cantcuotas == 0 ? 0 : 1; i <= cantcuotas; i++)
        {
            TxtMoneda16.Text = Conversions.ToString(i);
            TxtMoneda13.TextoSQL(Conversions.ToString(importe));
            TextBox25.Text = Conversions.ToString(vencim);
            vencim = vencim.AddDays(Conversions.ToDouble(frecuencia));
            suma += importe;
            MakeDataSetCobranza();
            Limpiardetallepago();
        }
        cuentacuota = cantcuotas == 0 ? 1 : cantcuotas;
        if (suma > 0m && suma != total)
        {
            DataRow ajustada = detCobranza.Rows[suma > total ? cantcuotas - 1 : 0];
            TxtMoneda13.TextoSQL(Conversions.ToString(Conversions.ToDecimal(ajustada["Importe"]) + total - suma));
            ajustada["Importe"] = TxtMoneda13.Text;
            suma = 0m;
            for (int i = 0; i < cantcuotas; i++)
                suma += Conversions.ToDecimal(detCobranza.Rows[i]["Importe"]);
        }
        MakeDataStyleCobranza();
        DgCuotas.DataSource = myDataSet2.Tables["detCobranza"];
        TxtMoneda14.TextoSQL(Conversions.ToString(suma));
    }

    DataTable detPrecio = new DataTable();
    TxtMoneda.TxtMoneda txtPrecio = new TxtMoneda.TxtMoneda();

    /// <summary>A table of the given name: its line (Lin, a number), then its columns as text.</summary>
    private static DataTable TablaLineas(string nombre, params string[] columnas)
    {
        DataTable tabla = new DataTable(nombre);
        tabla.Columns.Add("Lin", typeof(long));
        foreach (string columna in columnas)
            tabla.Columns.Add(columna, typeof(string));
        return tabla;
    }

    private void MakeTableTpy() => detTpy = TablaLineas("Tpy", "CodTpy", "CodProducto", "NumTpy", "Cantidad");
    private void MakeTableTarjetas() => detTarjeta = TablaLineas("Tarjeta", "CodProducto", "CodSucursal", "NumTpy", "Cantidad", "CantidadTotal", "DesdeCodigo", "HastaCodigo", "CuatroPrimero", "CuatroUltimo", "Anteriores", "Despues");
    private void MakeTableDsn() => detDsn = TablaLineas("detDsn", "CodProducto", "CodDsn", "Descripcion", "ESN", "Cantidad", "CodSucursal");
    private void MakeTableSimcard() => detSimcard = TablaLineas("SimCard", "CodSimcard", "CodProducto", "Descripcion", "NUMSIMCARD", "Cantidad", "NumTelefono", "CodSucursal");
    private void MakeStyleTpy() => Estilo(dgTpy, "Tpy", ("Lin", "Línea", 50), ("CodTpy", "CodTpy", 90), ("CodProducto", "CodProducto", 90), ("NumTpy", "NumTpy", Width - 390), ("Cantidad", "Cantidad", 40));
    private void MakeStyleDSN() => Estilo(dgDsn, "detDsn", ("Lin", "Línea", 50), ("CodProducto", "CodProducto", 0), ("Descripcion", "Descripcion", 0), ("ESN", "ESN", Width - 395), ("Cantidad", "Cantidad", 55));
    private void MakeStyleESN() => Estilo(dgEsn, "detDsn", ("Lin", "Línea", 35), ("CodProducto", "CodProducto", 0), ("Descripcion", "Descripcion", 0), ("ESN", "ESN", Width - 530), ("Cantidad", "Cantidad", 0));
    private void MakeStyleSimcard() => Estilo(dgSimcard, "SimCard", ("Lin", "Línea", 50), ("CodProducto", "CodProducto", 0), ("Descripcion", "Descripcion", 0), ("NUMSIMCARD", "Número", Width - 510), ("NumTelefono", "Telefono Nº", 105), ("Cantidad", "Cantidad", 55));
    private void MakeStyleTarjetas() => Estilo(dgtarjetas, "Tarjeta", ("Lin", "Línea", 50), ("CodProducto", "CodProducto", 0), ("Descripcion", "Descripcion", 0), ("DesdeCodigo", "Desde", 95), ("HastaCodigo", "Hasta", 95), ("CantidadTotal", "Cantidad Total", 80), ("Cantidad", "Cantidad", Width - 755));
    private void MakeStyleRangosGenerados() => Estilo(dgRangosGenerados, "Rangos", ("NUMVENTA", "Ventas Nro.", 85), ("CodigoBarra", "Cod. Producto", 90), ("CodProducto", "CodProducto", 0), ("Rango1", "Desde", 120), ("Rango2", "Hasta", 120), ("Cantidad", "Cantidad", Width - 725));
    private void MakeDataStyle() => Estilo(dgDetalle, "detVentas", ("Lin", "", 30), ("CodigoBarra", "Codigo", 90), ("Descripcion", "Descripción", Width - 607), ("PorDesc", "% Desc.", 74), ("Cantidad", "Cantidad", 78),
        ("Precioventabruto", "Precio", 78), ("Exenta", "Exenta", 78), ("Gravada", "Gravada", 78), ("NumPrioridad", "Lista Precio", 50), ("NumCelular", "Celular Nº", 80), ("DesSucursal", "Depósito", 60), ("Rangos", "Rangos", 500));

    /// <summary>The sale's lines: the product, its price list, currency, quantity, prices, costs, rates, discount, amounts, warehouse, units' ranges and phone.</summary>
    private void MakeTable()
    {
        detVentas = TablaLineas("detVentas", "CodProducto");
        detVentas.Columns.Add("CodLinea", typeof(long));
        detVentas.Columns.Add("CodPrioridad", typeof(long));
        foreach (string columna in new[] { "CodigoBarra", "NumPrioridad", "Descripcion", "CodMonedaProducto", "Cantidad", "Precioventabruto", "Precioventaneto", "Precioventalista", "Costopromedio",
            "UltimoCosto", "PorIva", "PorDesc", "Porcencomi", "Descuento", "Exenta", "Gravada", "Iva", "CodSucursal", "DesSucursal", "Rangos", "NumCelular" })
            detVentas.Columns.Add(columna, typeof(string));
    }

    /// <summary>
    /// The line in the boxes into detVentas (over the line being changed, or as a new one): its net
    /// price without the discount (and without VAT where it is taxed), its VAT, its costs in the
    /// sale's currency; then the totals.
    /// </summary>
    private void MakeDataSet()
    {
        decimal cantidad = Conversions.ToDecimal(TxtMoneda3.Text);
        decimal precio = Conversions.ToDecimal(TxtMoneda4.Text);
        decimal porcentajeVigente, porcentajeVigenteCompra;
        if (ClienteExento == 1)
            porcentajeVigente = porcentajeVigenteCompra = 0m;
        else if (Conversions.ToDouble(Principal.CALCIVA) == 1.0 && Conversions.ToDecimal(TxtMoneda6.Text) != 0m)
        {
            porcentajeVigente = Conversions.ToDecimal(TxtMoneda23.Text);
            porcentajeVigenteCompra = Conversions.ToDecimal(TxtMoneda22.Text);
        }
        else
        {
            porcentajeVigente = Conversions.ToDecimal(TxtMoneda20.Text);
            porcentajeVigenteCompra = Conversions.ToDecimal(TxtMoneda19.Text);
        }
        decimal porDescuento = Conversions.ToDecimal(Conversions.ToDouble(Principal.CALCDESC) == 1.0 ? TxtMoneda17.Text : TxtMoneda33.Text);
        decimal descuento = Math.Round(precio * porDescuento / 100m, canDecimales);
        decimal descuentoSinTotal = Math.Round(cantidad * precio * porDescuento / 100m, canDecimales);
        decimal monto = 0m, exenta = 0m, iva = 0m;
        decimal precioventaneto = precio - descuento;
        if (Conversions.ToDecimal(TxtMoneda6.Text) == 0m)
            monto = cantidad * precio;
        else
        {
            exenta = cantidad * precio;
            if (ClienteExento != 1)
                precioventaneto /= porcentajeVigente;
            iva = cantidad * precioventaneto * porcentajeVigenteCompra / 100m;
        }
        if (TxtMoneda31.Text == "")
            TxtMoneda31.Text = "0";
        if (Operators.ConditionalCompareObjectNotEqual(TextBox10.Tag, TextBox6.Tag, false))
        {
            TxtMoneda18.Text = Conversions.ToString(Math.Round(Conversions.ToDecimal(TxtMoneda18.Text) * Conversions.ToDecimal(TxtMoneda15.Text) / Conversions.ToDecimal(TxtMoneda1.Text), 5));
            TxtMoneda31.Text = Conversions.ToString(Math.Round(Conversions.ToDecimal(TxtMoneda31.Text) * Conversions.ToDecimal(TxtMoneda15.Text) / Conversions.ToDecimal(TxtMoneda1.Text), 5));
        }
        TxtMoneda18.TextoSQL(Conversions.ToString(Math.Round(Conversions.ToDouble(TxtMoneda18.Text), canDecimales)));
        TxtMoneda31.TextoSQL(Conversions.ToString(Math.Round(Conversions.ToDouble(TxtMoneda31.Text), canDecimales)));
        TxtMoneda5.TextoSQL(Conversions.ToString(Math.Round(monto, canDecimales)));
        TxtMoneda6.TextoSQL(Conversions.ToString(Math.Round(exenta, canDecimales)));
        DataRow fila;
        if (EstadoDetalle == 2)
        {
            fila = detVentas.Rows[Linea - 1];
            Linea = 0;
            EstadoDetalle = 0;
        }
        else
        {
            fila = detVentas.NewRow();
            fila["Lin"] = detVentas.Rows.Count + 1;
            detVentas.Rows.Add(fila);
        }
        fila["CodProducto"] = TextBox9.Tag;
        fila["CodigoBarra"] = TextBox9.Text;
        fila["CodLinea"] = Conversions.ToLong(CodigoLinea.Text);
        fila["CodPrioridad"] = TextBox36.Tag;
        fila["NumPrioridad"] = TextBox36.Text;
        fila["Descripcion"] = TextBox10.Text;
        fila["CodMonedaProducto"] = TextBox10.Tag;
        fila["Cantidad"] = TxtMoneda3.Text;
        fila["precioventabruto"] = TxtMoneda4.Text;
        fila["precioventaneto"] = precioventaneto;
        fila["precioventalista"] = precioventalista;
        fila["Costopromedio"] = TxtMoneda31.Text;
        fila["UltimoCosto"] = TxtMoneda18.Text;
        fila["PorIva"] = porcentajeVigenteCompra;
        fila["PorDesc"] = porDescuento;
        fila["Porcencomi"] = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Conversions.ToString(Principal.EmpCodigo));
        fila["Descuento"] = descuentoSinTotal;
        fila["Exenta"] = TxtMoneda5.Text;
        fila["Gravada"] = TxtMoneda6.Text;
        fila["Iva"] = iva;
        fila["CodSucursal"] = TextBox35.Tag;
        fila["DesSucursal"] = TextBox35.Text;
        fila["Rangos"] = "";
        fila["NumCelular"] = TextBox38.Text;
        MakeTotales();
    }

    public void agregarNuevoDetalle()
    {
        limpiarDetalle();
        TextBox9.Focus();
    }

    /// <summary>
    /// The line entered added to the sale (product, warehouse and quantity required, a product once);
    /// a line of cards, equipment (ESN) or SIM cards opens the panel where its units are entered.
    /// </summary>
    public void agregarDetalle()
    {
        if (TextBox9.Text == "")
        {
            Mensajes("El codigo ingresado no existe");
            TextBox9.Focus();
            return;
        }
        if (TextBox35.Text == "")
        {
            Mensajes("Ingrese un Codigo de Salida");
            TextBox35.Focus();
            return;
        }
        if (TxtMoneda3.Text == "")
            TxtMoneda3.Text = "0";
        if (TxtMoneda4.Text == "")
            TxtMoneda4.Text = "0";
        if (Conversions.ToDecimal(TxtMoneda3.Text) == 0m)
        {
            Mensajes("Ingrese la cantidad");
            txtFocus.Text = "nolimpia";
            TxtMoneda3.Focus();
            return;
        }
        if (Conversions.ToDecimal(TxtMoneda4.Text) == 0m)
            Mensajes("Atención...No ha ingresado el Precio de venta");
        foreach (DataRow linea in detVentas.Rows)
            if (Operators.ConditionalCompareObjectEqual(linea["CodigoBarra"], TextBox9.Text, false) && EstadoDetalle == 0)
            {
                Mensajes("Este producto ya fue ingresado...");
                limpiarDetalle();
                TextBox9.Focus();
                return;
            }
        MakeDataSet();
        MakeDataStyle();
        dgDetalle.DataSource = detVentas;
        bool conLineas = detVentas.Rows.Count > 0;
        GroupBox2.Enabled = !conLineas;
        GroupBox7.Enabled = !conLineas;
        TextBox6.Enabled = !conLineas;
        CantidadAux = Conversions.ToDecimal(TxtMoneda3.Text);
        string lineaProducto = CodigoLinea.Text.Trim();
        object producto = TextBox9.Tag;
        limpiarDetalle();
        MostrarLineas();
        CalcularVuelto();
        cmdAceptaFormaCobro.Enabled = true;
        if (MostrarPaneles)
        {
            if (Conversion.Val(lineaProducto) == CodLineaTarjeta && Operators.ConditionalCompareObjectNotEqual(producto, Principal.CARGAEXPRES, false))
            {
                Mensajes("Estas Ingresando la Linea Tarjeta...");
                AbrirUnidades(Panel4, TextBox5, TextBox20);
            }
            if (!YaMostroPrimerPanel && Conversion.Val(lineaProducto) == CodLineaDsn)
            {
                Mensajes("Estas Ingresando la Linea Aparatos");
                AbrirUnidades(Panel8, TextBox21);
            }
            YaMostroPrimerPanel = false;
            if (Conversion.Val(lineaProducto) == CodLineaSimCard)
            {
                Mensajes("Estas Ingresando la Linea SIMCARD");
                AbrirUnidades(Panel9, TextBox19, TextBox37);
            }
        }
        CantidadAux1 = 0m;
        TextBox35.Enabled = true;
    }

    /// <summary>The panel where a line's units are entered shown, its boxes empty and enabled, the focus on the first.</summary>
    private void AbrirUnidades(Panel panel, params TextBox[] cajas)
    {
        Panel2.Enabled = true;
        panel.Visible = true;
        foreach (TextBox caja in cajas)
        {
            caja.Text = "";
            caja.Enabled = true;
        }
        cajas[0].Focus();
    }

    private void CargarRangoGenerados()
    {
        if (TextBox1.Text.Trim().Length == 0)
            return;
        detRango = sentVentas.CargarRangosGenerados(Conversions.ToLong(Conversion.Val(TextBox1.Text)));
        if (detRango.Rows.Count > 0)
        {
            dgRangosGenerados.DataSource = detRango;
            MakeStyleRangosGenerados();
        }
    }

    /// <summary>The equipment (ESN) the sale sold, read back into detDsn.</summary>
    private void CargarDsnBinds()
    {
        if (TextBox1.Text.Trim().Length == 0)
            return;
        dt = sentVentas.CargarDsn_MODIFICADO(TextBox1.Text);
        if (dt.Rows.Count == 0)
            return;
        foreach (DataRow r in dt.Rows)
        {
            TextBox9.Text = Conversions.ToString(r["CODPRODUCTO"]);
            TextBox21.Tag = r["CODEQUIPO"];
            TextBox21.Text = Conversions.ToString(r["ESN"]);
            TextBox35.Tag = r["CODSUCURSAL"];
            MakeDataseDsn();
        }
        dgDsn.DataSource = detDsn;
        MakeStyleDSN();
    }

    private void CargarSimCardBinds()
    {
        if (TextBox1.Text.Trim().Length == 0)
            return;
        detSimcard = sentVentas.CargarSimCard(TextBox1.Text);
        if (detSimcard.Rows.Count > 0)
        {
            dgSimcard.DataSource = detSimcard;
            MakeStyleSimcard();
        }
    }

    /// <summary>A unit into its table: over the one being changed (estado 2, its line), or as a new line; its product the line's or the panel's.</summary>
    private DataRow Unidad(DataTable tabla, ref int estado, ref int linea, Panel panel)
    {
        DataRow fila;
        if (estado == 2)
        {
            fila = tabla.Rows[linea - 1];
            fila["CodProducto"] = panel.Tag;
            linea = 0;
            estado = 0;
        }
        else
        {
            fila = tabla.NewRow();
            fila["Lin"] = tabla.Rows.Count + 1;
            tabla.Rows.Add(fila);
            fila["CodProducto"] = TextBox9.Tag;
        }
        fila["Descripcion"] = TextBox10.Text;
        fila["Cantidad"] = 1;
        fila["CodSucursal"] = TextBox35.Tag;
        return fila;
    }

    private void MakeDataseDsn()
    {
        if (detDsn.Rows.Count == 0)
            MakeTableDsn();
        DataRow fila = Unidad(detDsn, ref EstadoDetalle6, ref Linea_6, Panel8);
        fila["CodDsn"] = TextBox21.Tag;
        fila["ESN"] = TextBox21.Text;
    }

    private void MakeDataseSimCard()
    {
        if (detSimcard.Rows.Count == 0)
            MakeTableSimcard();
        DataRow fila = Unidad(detSimcard, ref EstadoDetalle7, ref Linea_7, Panel9);
        fila["CodSimcard"] = TextBox19.Tag;
        fila["NUMSIMCARD"] = TextBox19.Text;
        fila["NumTelefono"] = TextBox37.Text;
    }

    /// <summary>Each line's card ranges (from / to) written into its Rangos column.</summary>
    public string CapturarRangos()
    {
        string rangos = "";
        foreach (DataRow linea in detVentas.Rows)
        {
            foreach (DataRow tarjeta in detTarjeta.Rows)
                if (Operators.ConditionalCompareObjectEqual(linea["CodProducto"], tarjeta["CodProducto"], false))
                    rangos += Conversions.ToString(tarjeta["DesdeCodigo"]) + " / " + Conversions.ToString(tarjeta["HastaCodigo"]) + "   --   ";
            linea["Rangos"] = rangos;
            rangos = "";
        }
        return rangos;
    }

    /// <summary>An equipment's ESN entered: not more than the line's quantity, each once; the grids on the last.</summary>
    private void CargarDsn()
    {
        if (TextBox21.Text.Trim().Length == 0)
        {
            Panel8.Visible = false;
            MostrarPanel = false;
            HabilitarPaneles();
            TextBox9.Focus();
            return;
        }
        detDsn.DefaultView.RowFilter = " CodProducto = " + Conversions.ToString(TextBox9.Tag);
        bool lleno = detDsn.DefaultView.Count == CantidadAux && EstadoDetalle6 == 0;
        detDsn.DefaultView.RowFilter = "";
        if (lleno)
        {
            Mensajes("La cantidad de ESN cargada no puede superar a la Cantidad de la Venta...");
            TextBox21.Text = "";
            TextBox21.Focus();
            return;
        }
        foreach (DataRow r in detDsn.Rows)
            if (Operators.ConditionalCompareObjectEqual(TextBox21.Tag, r["CodDsn"], false))
            {
                Mensajes("ESN ya fue cargado en el detalle...");
                TextBox21.Focus();
                return;
            }
        MakeDataseDsn();
        MakeStyleDSN();
        MakeStyleESN();
        dgDsn.DataSource = detDsn;
        dgEsn.DataSource = detDsn;
        dgDsn.CurrentCell = new DataGridCell(detDsn.Rows.Count - 1, 0);
        TextBox21.Text = "";
        TextBox21.Focus();
    }

    /// <summary>A SIM card entered: not more than the line's quantity, each once, a 10-digit phone where one is given.</summary>
    private void CargarSimCard()
    {
        if (TextBox19.Text.Trim().Length == 0)
        {
            TextBox19.Focus();
            return;
        }
        detSimcard.DefaultView.RowFilter = "CodProducto = " + Conversions.ToString(TextBox9.Tag);
        if (detSimcard.DefaultView.Count == CantidadAux && EstadoDetalle7 == 0)
        {
            Mensajes("La cantidad de SimCard cargada no puede superar a la Cantidad de la Venta...");
            TextBox19.Text = "";
            TextBox37.Text = "";
            TextBox19.Focus();
            detSimcard.DefaultView.RowFilter = "";
            dgSimcard.DataSource = detSimcard;
            return;
        }
        foreach (DataRow r in detSimcard.Rows)
            if (Operators.ConditionalCompareObjectEqual(TextBox19.Tag, r["CodSimcard"], false))
            {
                Mensajes("SIMCARD ya fue cargado en el detalle...");
                TextBox19.Focus();
                return;
            }
        if (TextBox37.Text.Trim().Length > 0 && TextBox37.Text.Trim().Length < 10)
        {
            Mensajes("El número de celular debe tener 10 digitos...");
            TextBox37.Focus();
            return;
        }
        detSimcard.DefaultView.RowFilter = "";
        MakeDataseSimCard();
        MakeStyleSimcard();
        dgSimcard.DataSource = detSimcard;
        dgSimcard.CurrentCell = new DataGridCell(detSimcard.Rows.Count - 1, 0);
        TextBox19.Text = "";
        TextBox37.Text = "";
        TextBox19.Focus();
    }

    /// <summary>The decimals of the line product's currency on its rate and cost boxes.</summary>
    public void DecimalCotizacionProducto()
    {
        string decimalesProducto = Conversions.ToBoolean(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Conversions.ToString(TextBox10.Tag), Conversions.ToString(Principal.EmpCodigo))) ? Principal.CANDECIMALESIMPORTE : "0";
        foreach (TxtMoneda.TxtMoneda importe in new[] { TxtMoneda15, TxtMoneda18, TxtMoneda31 })
            importe.TxtMonedaDecimales = decimalesProducto;
    }

    /// <summary>The sale rate of the line product's currency for the sale's date, in TxtMoneda15.</summary>
    public void CotizacionMonedaProducto() => TxtMoneda15.TextoSQL(CotizacionVenta(Conversions.ToLong(TextBox10.Tag)));

    /// <summary>A currency's first sale rate for the date in Fecha1 ("" where it has none).</summary>
    private string CotizacionVenta(long moneda)
    {
        DataTable cotizaciones = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, Fecha1.FechaCadena).Tables["Table"];
        return cotizaciones == null || cotizaciones.Rows.Count == 0 ? "" : Conversions.ToString(cotizaciones.Rows[0]["Cotizacion1Venta"]);
    }

    /// <summary>
    /// A product's price: the first of its prices that fits, in this order: the line's warehouse and
    /// the list, the branch and the list, the sale's currency and the list, the list (converted), the
    /// sale's currency, the first or second rate's currency (converted), the customer's type
    /// (converted), any (converted). RetornarPrioridad keeps the list the price came from.
    /// </summary>
    public decimal SugerirPrecio(long CodProducto, long CodSucursal, long CodPrioridad)
    {
        detPrecio = sentVentas.PreciosProducto(CodProducto, Principal.EmpCodigo);
        for (int paso = 1; paso <= 9; paso++)
        {
            RetornarPrioridad = 0;
            foreach (DataRow precio in detPrecio.Rows)
            {
                long moneda = Conversions.ToLong(precio["CODMONEDA"]);
                txtPrecio.TxtMonedaDecimales = TxtMoneda24.TxtMonedaDecimales = Conversions.ToBoolean(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Conversions.ToString(moneda), Conversions.ToString(Principal.EmpCodigo))) ? Principal.CANDECIMALESIMPORTE : "0";
                TxtMoneda24.TextoSQL(CotizacionVenta(moneda));
                txtPrecio.TextoSQL(Conversions.ToString(precio["PRECIOVENTA"]));
                decimal importe = Conversions.ToDecimal(txtPrecio.Text);
                bool lista = Operators.ConditionalCompareObjectEqual(precio["CODPRIORIDAD"], CodPrioridad, false);
                bool tal = paso switch
                {
                    1 => Operators.ConditionalCompareObjectEqual(precio["CODSUCURSAL"], TextBox35.Tag, false) && lista,
                    2 => Operators.ConditionalCompareObjectEqual(precio["CODSUCURSAL"], TextBox17.Tag, false) && lista,
                    3 => Operators.ConditionalCompareObjectEqual(precio["CODMONEDA"], TextBox6.Tag, false) && lista,
                    4 => lista,
                    5 => Operators.ConditionalCompareObjectEqual(precio["CODMONEDA"], TextBox6.Tag, false),
                    6 => Operators.ConditionalCompareObjectEqual(precio["CODMONEDA"], TextBox15.Tag, false),
                    7 => Operators.ConditionalCompareObjectEqual(precio["CODMONEDA"], TextBox16.Tag, false),
                    8 => Operators.ConditionalCompareObjectEqual(precio["CODTIPOCLIENTE"], Conversion.Val(TextBox11.Text), false),
                    _ => true
                };
                if (!tal)
                    continue;
                RetornarPrioridad = Conversions.ToLong(precio["CODPRIORIDAD"]);
                // From the fourth step on, the price is converted from its currency to the sale's.
                if (paso >= 4 && paso != 5)
                    txtPrecio.Text = Conversions.ToString(Math.Round(importe * Conversions.ToDecimal(TxtMoneda24.Text) / Conversions.ToDecimal(TxtMoneda1.Text), canDecimales));
                if (paso < 9)
                    return Conversions.ToDecimal(txtPrecio.Text);
            }
            if (paso == 9 && detPrecio.Rows.Count > 0)
                return Conversions.ToDecimal(txtPrecio.Text);
        }
        return 0m;
    }

    /// <summary>
    /// The line's price suggested for the warehouse and list given (the branch's price where the
    /// warehouse has none and prices may not be changed), shown without VAT for an exempt customer;
    /// it is the list price that the line's price is checked against.
    /// </summary>
    private void PrecioLinea(object sucursal, object prioridad)
    {
        TxtMoneda4.Text = Conversions.ToString(SugerirPrecio(Conversions.ToLong(TextBox9.Tag), Conversions.ToLong(sucursal), Conversions.ToLong(prioridad)));
        if (Principal.MODIFICAPRECIO == 0L && Conversions.ToDecimal(TxtMoneda4.Text) == 0m && RetornarPrioridad == 0L)
        {
            TxtMoneda4.Text = Conversions.ToString(SugerirPrecio(Conversions.ToLong(TextBox9.Tag), 0L, Conversions.ToLong(prioridad)));
            if (Conversions.ToDecimal(TxtMoneda4.Text) == 0m)
                Mensajes("Atención...El Producto no tiene un Precio Cargado...");
        }
        ListaLinea();
    }

    /// <summary>The line's price as the list price, without VAT for an exempt customer.</summary>
    private void ListaLinea()
    {
        PrecioSinIva = Conversions.ToDecimal(TxtMoneda4.Text);
        TxtMoneda4.TextoSQL(TxtMoneda4.Text);
        precioventalista = Conversions.ToDecimal(TxtMoneda4.Text);
        if (ClienteExento == 1)
        {
            if (Conversions.ToDecimal(TxtMoneda20.Text) == 0m)
                TxtMoneda20.Text = "1";
            TxtMoneda4.Text = Conversions.ToString(precioventalista / Conversions.ToDecimal(TxtMoneda20.Text));
        }
        TxtMoneda4.TextoSQL(TxtMoneda4.Text);
        precioventalista = Conversions.ToDecimal(TxtMoneda4.Text);
    }

    /// <summary>
    /// A product entered by its bar code: its data, currency and rate, costs, VAT and the customer's
    /// discount, its price (the work order's labour at its amount), the line's amount; the express
    /// top-up asks for the phone. An empty code ends the lines: on to the collection or the save.
    /// </summary>
    private void TextBox9_Validated(object sender, EventArgs e)
    {
        if (TextBox9.Text == "")
        {
            limpiarDetalle();
            Control siguiente = MostrarPanel ? TextBox34 : cmdCobro.Enabled && Conversion.Val(TextBox13.Text) == 0.0 && dtFormaCobro.Rows.Count == 0 ? cmdCobro : cmdGrabar;
            siguiente.Focus();
            return;
        }
        long IdProducto = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Conversions.ToString(Principal.EmpCodigo) + " AND PRODUCTOACTIVO = 1");
        bool chequearidcircuito = !TextBox39.Text.Equals("");
        if (IdProducto == 0L)
        {
            limpiarDetalle();
            Mensajes("El codigo de producto no existe...");
            TextBox9.Focus();
            return;
        }
        if (EstadoDetalle == 0)
            TxtMoneda3.TextoSQL(CantidadAux1 == 0m || CantidadAux1 == 1m ? "1" : Conversions.ToString(CantidadAux1));
        TextBox9.Tag = IdProducto;
        DataTable datos = sentVentas.Productos_Datos(Conversions.ToLong(TextBox9.Tag), Principal.EmpCodigo, Conversions.ToLong(TextBox17.Tag), Conversions.ToLong(Conversion.Val(TextBox11.Text)), Conversions.ToLong(TextBox6.Tag)).Tables[0].Copy();
        LimpiarDatabindsMoneda();
        LimpiarDatabinds();
        TextBox10.DataBindings.Add("Text", datos, "DESPRODUCTO");
        TextBox10.DataBindings.Add("Tag", datos, "CODMONEDA");
        DecimalCotizacionProducto();
        CotizacionMonedaProducto();
        TxtMoneda18.DataBindings.Add("Text", datos, "ULTIMOCOSTO");
        TxtMoneda19.DataBindings.Add("Text", datos, "PORCENTAJEIVA");
        TxtMoneda20.DataBindings.Add("Text", datos, "COHEFICIENTEIVA");
        TxtMoneda21.DataBindings.Add("Text", datos, "PORCENTAJEDESCUENTO");
        CodigoLinea.DataBindings.Add("Text", datos, "CODLINEA");
        TxtMoneda31.DataBindings.Add("Text", datos, "COSTOPP");
        LimpiarDatabindsMoneda();
        LimpiarDatabinds();
        string descuento = Principal.funcion.Descripcion_Tabla("'') AS NADA,ISNULL(D.PORCENTAJEDESCUENTO,0",
            "DESCUENTOPRODUCTO D, DESCUENTOCLIENTEPRODUCTO DC WHERE DC.CODDESCUENTO = D.CODDESCUENTO AND DC.CODCLIENTE = " + Conversions.ToString(TextBox2.Tag) +
            " AND DC.CODPRODUCTO = " + Conversions.ToString(TextBox9.Tag) + " AND DC.CODEMPRESA = " + Conversions.ToString(Principal.EmpCodigo) + "--- ", "", "", Conversions.ToString(Principal.EmpCodigo));
        TxtMoneda33.Text = Conversions.ToDouble(Principal.CALCDESC) == 1.0 ? TxtMoneda17.Text : descuento;
        foreach (TxtMoneda.TxtMoneda importe in new[] { TxtMoneda19, TxtMoneda20, TxtMoneda21, TxtMoneda33 })
            importe.TextoSQL(importe.Text);
        TextBox7_Validated(null, null);
        object circuito = TextBox35.Text.Trim().Length > 0 ? TextBox35.Tag : TextBox17.Tag;
        if (chequearidcircuito && Operators.ConditionalCompareObjectEqual(Principal.MANOOBRA, TextBox9.Tag, false))
        {
            TxtMoneda4.Text = Conversions.ToString(ImporteManoOBra);
            ListaLinea();
        }
        else
            PrecioLinea(circuito, TextBox14.Tag);
        if (!chequearidcircuito && cmdGrabar.Enabled && TxtMoneda3.Text != "")
            ImporteLinea(false);
        if (Operators.ConditionalCompareObjectEqual(TextBox9.Tag, Principal.CARGAEXPRES, false))
        {
            Panel2.Enabled = true;
            Panel11.Visible = true;
            if (TextBox38.Text.Trim().Length == 0)
                TextBox38.Text = "098";
            TextBox38.Focus();
            TextBox38.SelectionStart = TextBox38.Text.Trim().Length;
        }
    }

    /// <summary>
    /// The line's warehouse: the branch where empty; another warehouse prices the line there and,
    /// for a product whose stock is controlled, checks its stock there (unless negative stock is allowed).
    /// </summary>
    private void TextBox35_Validated(object sender, EventArgs e)
    {
        if (TextBox35.Text.Trim().Length == 0)
        {
            TextBox35.Tag = TextBox17.Tag;
            TextBox35.Text = TextBox17.Text;
            return;
        }
        TextBox35.Tag = Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox35.Text, Conversions.ToString(Principal.EmpCodigo));
        if (Operators.ConditionalCompareObjectEqual(TextBox35.Tag, 0, false))
        {
            Mensajes("Código no Existe..");
            TextBox35.Text = "";
            TextBox35.Focus();
            return;
        }
        if (Operators.ConditionalCompareObjectEqual(TextBox35.Tag, TextBox17.Tag, false))
            return;
        PrecioLinea(TextBox35.Tag, TextBox36.Tag);
        if (Principal.funcion.Validar_Tabla("CONTROLASTOCK", "PRODUCTOS", "CODPRODUCTO", Conversions.ToString(Conversion.Val(TextBox9.Tag)), Conversions.ToString(Principal.EmpCodigo)) != 0L)
        {
            System.Data.SqlClient.SqlDataReader dr = sentVentas.Producto_Sucursal(Conversions.ToLong(TextBox9.Tag), Conversions.ToLong(TextBox35.Tag));
            if (!dr.HasRows && Principal.STOCKNEGATIVO == 0L)
                SinExistencia("Este producto no tiene existencia en esta Sucursal...Verifique!!!");
            else
                while (dr.Read())
                {
                    decimal existencia = Conversions.ToDecimal(dr["CANTIDAD"]);
                    if (TxtMoneda3.Text == "")
                        TxtMoneda3.Text = "0";
                    if (existencia == 0m && Principal.STOCKNEGATIVO == 0L)
                        SinExistencia("Este producto no tiene existencia en esta Sucursal...Verifique!!!");
                    else if (Conversions.ToDecimal(TxtMoneda3.Text) > existencia && Principal.STOCKNEGATIVO == 0L)
                        SinExistencia("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!");
                }
            dr.Close();
        }
        if (cmdGrabar.Enabled && TxtMoneda3.Text != "")
            ImporteLinea(false);
    }

    private void SinExistencia(string mensaje)
    {
        Mensajes(mensaje);
        limpiarDetalle();
        TextBox9.Focus();
    }

    /// <summary>
    /// The line's price list: the product's own where empty; another list (where the product has a
    /// price in it) prices the line again.
    /// </summary>
    private void TextBox36_Validated(object sender, EventArgs e)
    {
        if (TextBox36.Text.Trim().Length == 0)
        {
            TextBox36.Tag = RetornarPrioridad;
            TextBox36.Text = Principal.funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", Conversions.ToString(TextBox36.Tag), Conversions.ToString(Principal.EmpCodigo));
        }
        else
        {
            TextBox36.Tag = Principal.funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox36.Text, Conversions.ToString(Principal.EmpCodigo));
            if (Operators.ConditionalCompareObjectEqual(TextBox36.Tag, 0, false))
            {
                Mensajes("Código no Existe..");
                TextBox36.Text = "";
                TextBox36.Focus();
                return;
            }
        }
        if (Operators.ConditionalCompareObjectEqual(TextBox36.Tag, RetornarPrioridad, false) || RetornarPrioridad == 0L)
            return;
        if (Principal.funcion.Validar_Tabla("CODPRIORIDAD", "PRECIO", "CODPRIORIDAD = " + Conversions.ToString(Conversions.ToLong(Conversion.Val(TextBox36.Tag))) + "  AND CODPRODUCTO = " +
            Conversions.ToString(Conversions.ToLong(Conversion.Val(TextBox9.Tag))) + " AND CODEMPRESA = " + Conversions.ToString(Principal.EmpCodigo) + " ---", "", Conversions.ToString(Principal.EmpCodigo)) == 0L)
        {
            Mensajes("Este Producto no tiene cargado Precio para la Lista " + TextBox36.Text + " ");
            TextBox36.Focus();
            return;
        }
        TxtMoneda33.Text = "0";
        PrecioLinea(TextBox17.Tag, TextBox36.Tag);
        if (cmdGrabar.Enabled && TxtMoneda3.Text != "")
            ImporteLinea(false);
    }

    /// <summary>
    /// A range of TPY cards for the card line: both numbers, at least 11 digits, the same length, the
    /// last four digits numeric, the first not above the last, not overlapping the line's ranges, not
    /// more than the line's quantity, all in stock in the warehouse; then the range is added. Both
    /// empty close the panel and write the ranges into the lines.
    /// </summary>
    private void cmdAceptarTarjeta_Click(object sender, EventArgs e)
    {
        if (TxtMoneda3.Text == "")
            TxtMoneda3.Text = "0";
        string desde = TextBox5.Text.Trim(), hasta = TextBox20.Text.Trim();
        if (desde.Length == 0 && hasta.Length == 0)
        {
            HabilitarPaneles();
            Panel4.Visible = false;
            TextBox9.Focus();
            CapturarRangos();
            return;
        }
        TextBox caja = TextBox5;
        string falta = desde.Length == 0 ? "Ingrese el Primer Número"
            : hasta.Length == 0 ? "Ingrese el Último Número"
            : desde.Length < 11 ? "El Primer Número debe tener al menos 11 Digitos"
            : hasta.Length < 11 ? "El Último Número debe tener al menos 11 Digitos"
            : desde.Length != hasta.Length ? "Los Numeros deben tener la misma Longitud"
            : !Information.IsNumeric(desde.Substring(desde.Length - 4)) ? "Los Cuatro Últimos digitos del Primer Número no es válido"
            : !Information.IsNumeric(hasta.Substring(hasta.Length - 4)) ? "Los Cuatro Últimos digitos del Último Número no es válido"
            : Conversion.Val(desde) > Conversion.Val(hasta) ? "El Primer Número debe ser menor al Último Número" : null;
        if (falta == "Ingrese el Último Número" || falta == "El Último Número debe tener al menos 11 Digitos" || falta == "Los Cuatro Últimos digitos del Último Número no es válido")
            caja = TextBox20;
        if (falta != null)
        {
            Mensajes(falta);
            caja.Focus();
            return;
        }
        decimal suma = 0m;
        foreach (DataRow r in detTarjeta.Rows)
        {
            if (!Operators.ConditionalCompareObjectEqual(r["CodProducto"], TextBox9.Tag, false))
                continue;
            string rangoDesde = Conversions.ToString(r["DesdeCodigo"]), rangoHasta = Conversions.ToString(r["HastaCodigo"]);
            if (EstadoDetalle3 == 0 && (string.CompareOrdinal(desde, rangoDesde) >= 0 && string.CompareOrdinal(desde, rangoHasta) <= 0 || string.CompareOrdinal(hasta, rangoDesde) >= 0 && string.CompareOrdinal(hasta, rangoHasta) <= 0 || string.CompareOrdinal(desde, rangoDesde) <= 0 && string.CompareOrdinal(hasta, rangoHasta) >= 0))
            {
                Mensajes("El Rango ingresado no es válido...");
                TextBox5.Focus();
                return;
            }
            suma += Conversions.ToDecimal(r["Cantidad"]);
        }
        decimal cantidadRango = Conversions.ToDecimal(Conversion.Val(hasta) - Conversion.Val(desde) + 1.0);
        if (suma + cantidadRango > CantidadAux)
        {
            Mensajes("El rango no corresponde a la cantidad ingresada...Verifique!!!");
            TextBox5.Text = "";
            TextBox20.Text = "";
            TextBox5.Focus();
            EstadoDetalle3 = 0;
            return;
        }
        string resultado = CargarTarjetas(Conversions.ToLong(TextBox9.Tag), desde, hasta, Conversions.ToLong(cantidadRango), Conversions.ToLong(TextBox35.Tag));
        if (resultado != "0")
        {
            Interaction.MsgBox(resultado, MsgBoxStyle.Critical, "Tarjetas");
            return;
        }
        if (!GenerarTarjetas())
            Interaction.MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas");
        else if (MostrarPaneles)
        {
            TextBox5.Text = "";
            TextBox20.Text = "";
            TextBox5.Focus();
        }
    }

    /// <summary>The TPY cards of a range in stock in the warehouse counted into contador: "0", or why there are none.</summary>
    private string CargarTarjetas(long codigo, string desde, string hasta, long cantotal, long sucursal) =>
        ContarTarjetas(() => sentVentas.CargarTarjetas(codigo, desde.Trim(), hasta.Trim(), sucursal));

    private string CargarTarjetasValidadas(long codigo, string desde, string hasta, long cantotal, long sucursal) =>
        ContarTarjetas(() => sentVentas.CargarTarjetasValidadas(codigo, desde.Trim(), hasta.Trim(), sucursal));

    private string ContarTarjetas(Func<System.Data.SqlClient.SqlDataReader> leer)
    {
        if (Operators.ConditionalCompareObjectEqual(TextBox9.Tag, 0, false))
            return null;
        if (detTpy.Rows.Count == 0)
            MakeTableTpy();
        System.Data.SqlClient.SqlDataReader dr = leer();
        const string ninguna = "No existen Números de TPY´S en el rango ingresado....Verifique!!!";
        try
        {
            if (!dr.HasRows)
                return ninguna;
            while (dr.Read())
                contador = Conversions.ToDecimal(dr["CANTIDAD"]);
            if (contador == 0m)
                return ninguna;
        }
        catch (Exception)
        {
            return "Ha ocurrido un error durante la Venta de Tpy´s";
        }
        finally
        {
            dr.Close();
        }
        MakeStyleTpy();
        if (detTpy.Rows.Count > 0)
            dgTpy.DataSource = detTpy;
        return "0";
    }

    /// <summary>
    /// The card range (contador cards from the first number) validated in stock and added to the
    /// line's ranges (or over the one being changed), its numbers zero-padded to the typed length;
    /// a warning where some of them were already invoiced.
    /// </summary>
    private bool GenerarTarjetas()
    {
        try
        {
            if (detTarjeta.Rows.Count == 0)
                MakeTableTarjetas();
            long desde = Conversions.ToLong(Conversion.Val(TextBox5.Text.Trim()));
            TextBox20.Text = Conversions.ToString(Conversion.Val(TextBox5.Text) + Conversions.ToDouble(contador) - 1.0);
            long hasta = Conversions.ToLong(Conversion.Val(TextBox20.Text.Trim()));
            string validadas = CargarTarjetasValidadas(Conversions.ToLong(TextBox9.Tag), TextBox5.Text.Trim(), TextBox20.Text.Trim(), hasta - desde + 1, Conversions.ToLong(TextBox35.Tag));
            if (validadas != "0")
            {
                Interaction.MsgBox(validadas, MsgBoxStyle.Critical, "Tarjetas");
                return false;
            }
            if (new SentTransferencias.Transferencias().CargarTpyFacturadosVentasModifica(Conversions.ToLong(TextBox9.Tag), TextBox5.Text.Trim(), TextBox20.Text.Trim(), Conversions.ToLong(TextBox35.Tag)).Rows.Count > 0)
                Interaction.MsgBox("Existen TPY Facturados en el rango Ingresado...", MsgBoxStyle.Information, "Atención");
            int largo = TextBox5.Text.Trim().Length;
            DataRow fila;
            if (EstadoDetalle3 == 2)
            {
                fila = detTarjeta.Rows[Linea_3 - 1];
                fila["CodProducto"] = TextBox5.Tag;
                Linea_3 = 0;
                EstadoDetalle3 = 0;
            }
            else
            {
                fila = detTarjeta.NewRow();
                fila["Lin"] = detTarjeta.Rows.Count + 1;
                detTarjeta.Rows.Add(fila);
                fila["CodProducto"] = TextBox9.Tag;
            }
            fila["CodSucursal"] = TextBox35.Tag;
            fila["NumTpy"] = TextBox5.Text.Trim();
            fila["Cantidad"] = contador;
            fila["CantidadTotal"] = CantidadAux;
            fila["DesdeCodigo"] = Conversions.ToString(desde).PadLeft(largo, '0');
            fila["HastaCodigo"] = Conversions.ToString(hasta).PadLeft(largo, '0');
            fila["CuatroPrimero"] = TextBox5.Text.Trim();
            fila["CuatroUltimo"] = TextBox20.Text.Trim();
            fila["Anteriores"] = 1;
            fila["Despues"] = 1;
            dgtarjetas.DataSource = detTarjeta;
            MakeStyleTarjetas();
            dgtarjetas.CurrentCell = new DataGridCell(detTarjeta.Rows.Count - 1, 0);
            return true;
        }
        catch (Exception ex)
        {
            Interaction.MsgBox(ex.ToString());
            return false;
        }
    }

    /// <summary>
    /// The screen's start, as its copy Ventas_modifica's: the boxes' Enter and arrow keys joined, the
    /// panels and browse buttons on, its tables made and emptied, the focus frame hidden.
    /// </summary>
    private void VentasManuales_Load(object sender, EventArgs e)
    {
        Principal.AsignarEventos(this);
        Principal.AsignarEventos(Panel1);
        CodigoLinea.Visible = true;
        HabilitarPaneles();
        HabilitarBotones();
        MakeTable();
        limpiar();
        MoverLinea(this, false);
        cmdModificar.Focus();
    }

    private void cmdNuevo_Click(object sender, EventArgs e) => Nuevo();
}
