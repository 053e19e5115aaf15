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
    DataTable dtCodigo;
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

    /// <summary>Browsing: the sale's buttons as the document screens have them, the collection's too.</summary>
    public void HabilitarBotones()
    {
        Pantallas.Botones(this, true);
        cmdNuevo.Enabled = false;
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
        DataGridTableStyle estilo = new DataGridTableStyle { MappingName = tabla, AlternatingBackColor = System.Drawing.Color.LightGray, SelectionBackColor = System.Drawing.Color.PaleGreen };
        estilo.GridColumnStyles.Add(new DataGridTextBoxColumn { MappingName = "Linea", HeaderText = "Linea", Width = 0 });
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
        for (int i = 0; i < dtFormaCobro.Rows.Count; i++)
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
}
