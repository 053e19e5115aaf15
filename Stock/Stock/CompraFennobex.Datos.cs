namespace Stock;

using System;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

/// <summary>
/// What the purchase screen (Fennobex) calls and its files lack, as its built copy CompraCOPIAFennobex
/// holds it: its data parts and tables, the purchase read into the screen with its lines, payments,
/// orders, expenses, percentages and units, the defaults (currency, rates, cost centre, retention),
/// the payment-forms dialog, the cash purchases of the supplier so far, and the voucher's printout.
/// The emptying, the bindings, the buttons and the decimals are Pantallas', as the copy's are.
/// </summary>
public partial class CompraFennobex
{
    private readonly global::SentComprasFennobex.SentComprasFennobex SentComprasFennobex = new global::SentComprasFennobex.SentComprasFennobex();
    private readonly global::SentCierreCaja.CierreCaja sentCierreCaja = new global::SentCierreCaja.CierreCaja();
    private readonly global::SentRangoComprobanteDetalle2.SentRangoComprobanteDetalle SentRangoComprobanteDetalle = new global::SentRangoComprobanteDetalle2.SentRangoComprobanteDetalle();

    private DataTable detCompra = new DataTable("detCompra");
    private DataTable detPaganza = new DataTable("PaganzaDetalle");
    private DataTable detOrdenCompra = new DataTable("OrdenCompra");
    private DataTable detGastoCompra = new DataTable("GastoCompra");
    private DataTable detPorcentajePrecio = new DataTable("PorcentajePrecio");
    private DataTable detTarjeta = new DataTable("Tarjeta");
    private DataTable detDsn = new DataTable("detEsn");
    private DataTable detSimcard = new DataTable("SimCard");
    private DataTable detFormaPago = new DataTable("detFormaPago");
    private DataTable dtCheque = new DataTable("dtCheque");
    private DataTable dtTarjeta = new DataTable("dtTarjeta");
    private DataTable dtNotaCredito = new DataTable("dtNotaCredito");
    private DataTable dtRetencion = new DataTable("dtRetencion");
    private DataTable dtCodigo = new DataTable();
    private DataTable dtDescripcion = new DataTable();

    private readonly long CodLinea = Conversions.ToLong(Principal.TARJETAS);
    private readonly long CodLineaDsn = Conversions.ToLong(Principal.ESN);
    private readonly long CodLineaSimCard = Conversions.ToLong(Principal.SIMCARD);
    private readonly TextBox activotxt = new TextBox();
    private bool CargarDatos = true;
    private bool actualizaDetalle;
    private int EstadoDetalle;
    private int candecimales;
    private long codmoneda;
    private decimal ultimoC;
    private decimal costoppUltimo;
    private string validez;
    private DateTime HOY, FECHAVAL, FechaPeriodo1, FechaPeriodo2;
    private SqlDataReader dr;

    /// <summary>The purchase screen's data part under its other name (SentCompras.Compras).</summary>
    private global::SentComprasFennobex.SentComprasFennobex sentCompras => SentComprasFennobex;

    private void Mensajes(string texto) => Principal.Mensaje(texto, ref WinPopup1);

    private void LimpiarDatabinds() => Pantallas.SinEnlaces(this, false);

    private void LimpiarDatabindsMoneda() => Pantallas.SinEnlaces(this, true);

    private void HabilitarBotones() => Pantallas.Botones(this, true);

    private void HabilitarShow()
    {
        cmdMostrarTPY.Enabled = true;
        cmdMostrarSimcard.Enabled = true;
        CmdMostrarESN.Enabled = true;
    }

    /// <summary>The screen emptied (Pantallas.VaciarCompra), with the line being entered and the purchase's tables.</summary>
    private void limpiar()
    {
        Pantallas.VaciarCompra(this);
        agregarNuevoDetalle();
        foreach (var tabla in new[] { detCompra, detPaganza, detOrdenCompra, detGastoCompra, detPorcentajePrecio, detTarjeta, detDsn, detSimcard })
            tabla.Rows.Clear();
        foreach (var grilla in new[] { dgDetalle, DgCuotas, dgOrdenCompra, dgGastoCompra, dgPorcentajePrecio, dgTarjeta, dgDsn, dgSimcard, dgRangosGenerados })
            grilla.DataSource = null;
    }

    public void agregarNuevoDetalle()
    {
        TextBox9.Text = "";
        TextBox10.Text = "";
        TxtMoneda3.Text = "";
        TxtMoneda4.Text = "";
        TxtMoneda5.Text = "";
        TxtMoneda6.Text = "";
    }

    private void decimalmoneda() =>
        candecimales = Pantallas.DecimalesMoneda("NUMMONEDA", TextBox6.Text, this, "TxtMoneda4", "TxtMoneda5", "TxtMoneda6", "TxtMoneda7", "TxtMoneda8", "TxtMoneda9",
                                                 "TxtMoneda10", "TxtMoneda11", "TxtMoneda12", "TxtMoneda13", "TxtMoneda14");

    private void DecimalCotizacion() => Pantallas.DecimalesCotizacion(TxtMoneda1, TxtMoneda2, TxtMoneda18, TxtMoneda19);

    private void DecimalCotizacionProducto() => Pantallas.DecimalesMoneda("CODMONEDA", TextBox10.Tag, this, "TxtMoneda15");

    /// <summary>The company's first currency (by priority), its decimals and its rates for the date.</summary>
    private void MonedaPredeterminada()
    {
        try
        {
            Enlazar(Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD"), TextBox6, Label21, "CODMONEDA", "NUMMONEDA", "DESMONEDA");
            codmoneda = Conversions.ToLong(TextBox6.Tag);
            DecimalCotizacion();
            decimalmoneda();
            MonedaCotizacion();
        }
        catch (Exception)
        {
            TextBox6.Tag = 0;
            TextBox6.Text = "";
            Label21.Text = "";
        }
    }

    /// <summary>The company's first cost centre (by priority); a message when it has none.</summary>
    private void CentroCostoPredeterminado()
    {
        try
        {
            Enlazar(Principal.funcion.Predeterminado("CODCENTRO", "NUMCENTRO", "DESCENTRO", "CENTROCOSTO", Principal.EmpCodigo, "PRIORIDAD"), TextBox12, Label32, "CODCENTRO", "NUMCENTRO", "DESCENTRO");
        }
        catch (Exception) { }
        if (TextBox12.Text == "")
            Mensajes("No existe un centro de costo predeterminado, por favor ingrese uno");
    }

    /// <summary>The box takes the first row's number and code, the label its description.</summary>
    private static void Enlazar(DataSet datos, TextBox caja, Label etiqueta, string codigo, string numero, string descripcion)
    {
        caja.DataBindings.Clear();
        etiqueta.DataBindings.Clear();
        etiqueta.DataBindings.Add(new Binding("Text", datos, "Table." + descripcion));
        caja.DataBindings.Add(new Binding("Text", datos, "Table." + numero));
        caja.DataBindings.Add(new Binding("Tag", datos, "Table." + codigo));
    }

    /// <summary>The purchase's currency's selling rates for the date; a message when there are none.</summary>
    private void MonedaCotizacion()
    {
        try
        {
            var cotizacion = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, Conversions.ToLong(TextBox6.Tag), Fecha1.FechaCadena);
            foreach (var (boton, columna) in new[] { (rbCotizacion1Venta, "Cotizacion1Venta"), (rbCotizacion1Compra, "Cotizacion1Compra"), (rbCotizacion2Venta, "Cotizacion2Venta"), (rbCotizacion2Compra, "Cotizacion2Compra") })
            {
                boton.DataBindings.Clear();
                boton.DataBindings.Add(new Binding("Tag", cotizacion, "Table." + columna));
            }
            rbCotizacion1Venta.Checked = true;
            TxtMoneda1.TextoSQL(Conversions.ToString(rbCotizacion1Venta.Tag));
            rbCotizacion2Venta.Checked = true;
            TxtMoneda2.TextoSQL(Conversions.ToString(rbCotizacion2Venta.Tag));
        }
        catch (Exception) { }
        if (TxtMoneda1.Text.Length == 0 || TxtMoneda2.Text.Length == 0)
            Mensajes("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una");
    }

    /// <summary>The product's currency's selling rate for the purchase's date.</summary>
    private void CotizacionMonedaProducto()
    {
        var cotizacion = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, Conversions.ToLong(TextBox10.Tag), Fecha1.FechaCadena);
        TxtMoneda15.DataBindings.Clear();
        TxtMoneda15.DataBindings.Add(new Binding("Text", cotizacion, "Table.Cotizacion1Venta"));
        TxtMoneda15.DataBindings.Clear();
        TxtMoneda15.TextoSQL(TxtMoneda15.Text);
    }

    /// <summary>The company's first retention (by priority): its percentage and its minimum base in the purchase's currency.</summary>
    private void PorcentajePredeterminado()
    {
        try
        {
            var retencion = Principal.funcion.Predeterminado("CODTIPORETEN", "PORCENTAJE", "BASEMINIMA", "TIPORETENCION", Principal.EmpCodigo, "PRIORIDAD");
            TxtMoneda30.Text = "";
            TxtMoneda30.DataBindings.Clear();
            TxtMoneda31.DataBindings.Clear();
            TxtMoneda30.TxtMonedaDecimales = 2;
            TxtMoneda31.TxtMonedaDecimales = candecimales;
            TxtMoneda30.DataBindings.Add(new Binding("Text", retencion, "Table.PORCENTAJE"));
            TxtMoneda31.DataBindings.Add(new Binding("Text", retencion, "Table.BASEMINIMA"));
            TxtMoneda30.TextoSQL(TxtMoneda30.Text);
            TxtMoneda31.TextoSQL(TxtMoneda31.Text);
            TxtMoneda31.TextoSQL(Conversions.ToString(Math.Round(Conversions.ToDecimal(TxtMoneda31.Text) / Conversions.ToDecimal(TxtMoneda1.Text), candecimales)));
        }
        catch (Exception ex)
        {
            Interaction.MsgBox(ex.ToString());
        }
        if (TxtMoneda30.Text == "")
            Mensajes("No existe un porcentaje predeterminado, por favor ingrese uno");
    }

    /// <summary>The supplier's cash purchases so far (in the purchase's currency), with this one's taxed total, beside "Acumulado - Contado".</summary>
    private void AcumuladoFacturaContado()
    {
        if (Conversion.Val(TextBox2.Tag) == 0 || !Information.IsDate(Fecha1.Text))
            return;
        var fila = sentCompras.DsAcumuladoFacturasContado(Conversions.ToLong(TextBox2.Tag), Fecha1.Text, (long)Conversion.Val(TextBox6.Tag), (long)Conversion.Val(TextBox1.Text)).Rows[0];
        decimal cotizacion = TxtMoneda1.ValorDecimal == 0 ? 1 : TxtMoneda1.ValorDecimal;
        TxtMoneda32.TextoSQL(Conversions.ToString(Conversions.ToDecimal(fila["TOTALGRAVADAOTRAMONEDA"]) / cotizacion + Conversions.ToDecimal(fila["TOTALGRAVADAMONEDACOMPRA"]) + TxtMoneda8.ValorDecimal));
    }

    /// <summary>Whether the payment forms (each in the purchase's currency, or through its rates) add up to the purchase's total.</summary>
    private bool TotalFormaPago()
    {
        decimal importe = 0;
        foreach (DataRow pago in detFormaPago.Rows)
        {
            if (TextBox6.Text == Conversions.ToString(pago["NUMMONEDA"]))
            {
                importe += Conversions.ToDecimal(pago["IMPORTE"]);
                continue;
            }
            decimal guaranies = Conversions.ToDecimal(pago["IMPORTE"]) * Conversions.ToDecimal(pago["COTIZACION1"]);
            int decimales = Conversion.Val(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Conversions.ToString(Principal.EmpCodigo))) == 0 ? 0 : Conversions.ToInteger(Principal.CANDECIMALESIMPORTE);
            importe += Math.Round(guaranies / Conversions.ToDecimal(pago["COTIZACION2"]), decimales);
        }
        return importe == Conversions.ToDecimal(TxtMoneda12.Text) || importe == 0;
    }

    /// <summary>The payment forms of the purchase (ComprasFormaPago): kept when the dialog is accepted while saving.</summary>
    private void cmdFormaPago_Click(object sender, EventArgs e)
    {
        Principal.COD_SUCURSAL = Conversions.ToLong(TextBox8.Tag);
        if (TxtMoneda12.Text == "" || Conversions.ToDecimal(TxtMoneda12.Text) == 0)
        {
            TextBox9.Focus();
            return;
        }
        if (TxtMoneda33.Text == "")
            TxtMoneda33.TextoSQL("0");
        var frm = new ComprasFormaPago
        {
            canDecimales = candecimales,
            CodigoCompra = (long)Conversion.Val(TextBox1.Text),
            importeTotal = Conversions.ToDecimal(TxtMoneda12.Text),
            NumMoneda = TextBox6.Text.Trim(),
            detFormaPagoDatos = detFormaPago,
            detChequeDatos = dtCheque,
            detNotaCreditoDatos = dtNotaCredito,
            detTarjetaDatos = dtTarjeta,
            detRetencionDatos = dtRetencion,
            DesProveedor = Label19.Text.Trim(),
            CodProveedor = (long)Conversion.Val(TextBox2.Tag),
            TipoComprobante = 0,
            grabar = cmdGrabar.Text == "&GrabarMod." ? 1 : 0,
            modificar = cmdGrabar.Enabled ? 1 : 0
        };
        frm.TxtMonedaC1.Text = Conversions.ToString(Conversions.ToDecimal(TxtMoneda1.Text));
        frm.Label75.Text = TxtMoneda12.Text;
        frm.Fecha3.Text = Fecha1.Text;
        frm.TxtTotalImporteRetencion.Text = Conversions.ToString(Conversions.ToDecimal(TxtMoneda33.Text));
        if (cmdGrabar.Enabled)
        {
            if (frm.ShowDialog() == DialogResult.OK)
            {
                detFormaPago = frm.detFormaPago;
                dtCheque = frm.dtCheque;
                dtTarjeta = frm.dtTarjeta;
                dtNotaCredito = frm.dtNotaCredito;
                dtRetencion = frm.dtRetencion;
                cmdFormaPago.Tag = frm.Fecha2.FechaCadena;
            }
            else
                cmdFormaPago.Tag = Fecha1.FechaCadena;
            cmdGrabar.Focus();
        }
        else
        {
            frm.ShowDialog();
            cmdNuevo.Focus();
        }
        frm.Dispose();
    }

    /// <summary>The first purchase of the company, read into the screen, when the screen asks for it (CargarDatos).</summary>
    public void VerificarDatos()
    {
        if (!CargarDatos)
            return;
        dtCodigo = SentComprasFennobex.DsRecorrerCodigo(Principal.EmpCodigo);
        TextBox1.DataBindings.Clear();
        TextBox1.DataBindings.Add(new Binding("Text", dtCodigo, "CODCOMPRA"));
        AsignarDataBindsBuscar((long)Conversion.Val(TextBox1.Text));
        CargarDatos = false;
    }

    /// <summary>
    /// The purchase read into the screen: its header and totals, its percentages, lines (when
    /// actualizaDetalle), instalments, orders and expenses, its payment condition, its units and
    /// its payment forms.
    /// </summary>
    private void AsignarDataBindsBuscar(long codigo)
    {
        LimpiarDatabinds();
        LimpiarDatabindsMoneda();
        dtDescripcion = sentCompras.DsRecorrerDescripcion(codigo, Principal.EmpCodigo);
        foreach (var (control, propiedad, columna) in new (Control, string, string)[]
        {
            (TextBox2, "Text", "NUMPROVEEDOR"), (TextBox2, "Tag", "CODPROVEEDOR"), (Label19, "Text", "NOMBREPROVEEDOR"),
            (TextBox8, "Text", "NUMSUCURSAL"), (TextBox8, "Tag", "CODSUCURSAL"), (Label30, "Text", "DESSUCURSAL"),
            (TextBox3, "Text", "NUMTIPOCOMPRO"), (TextBox3, "Tag", "CODCOMPROBANTE"), (Label20, "Text", "DESCOMPROBANTE"),
            (TextBox4, "Text", "NUMCOMPRA"), (Fecha1, "Text", "FECHACOMPRA"),
            (TextBox12, "Tag", "CODCENTRO"), (TextBox12, "Text", "NUMCENTRO"), (Label32, "Text", "DESCENTRO"),
            (TextBox11, "Tag", "CODTIPOGASTODET"), (TextBox11, "Text", "TIPOGASTODET"), (Label35, "Text", "DESTIPOGASTO"),
            (TextBox6, "Text", "NUMMONEDA"), (TextBox6, "Tag", "CODMONEDA"), (Label21, "Text", "DESMONEDA"),
            (cmdFormaPago, "Tag", "FECHAPROCESO"), (TextBox23, "Text", "NROORDEN"), (TextBox24, "Text", "NROTIMBRADO"),
            (TextBox26, "Text", "NUMEROTOL"), (Label64, "Text", "NOMBREPDA"),
            (TextBox7, "Text", "NUMRESPONSABLE"), (Label29, "Text", "DESRESPONSABLE"),
            (TxtMoneda1, "Text", "COTIZACION1"), (TxtMoneda2, "Text", "COTIZACION2"), (TxtMoneda7, "Text", "TOTALEXENTA"),
            (TxtMoneda8, "Text", "TOTALGRAVADA"), (TxtMoneda10, "Text", "TOTALDESCUENTO"), (TxtMoneda11, "Text", "TOTALIVA"),
            (TxtMoneda12, "Text", "TOTALCOMPRA"), (TxtMoneda23, "Text", "BASEIMPONIBLE"), (TxtMoneda29, "Text", "IMPORTEORDENPAGO"),
            (TxtMoneda33, "Text", "IMPORTERETENCION"), (TextBox13, "Text", "MODALIDADPAGO"), (Label62, "Text", "USUARIO")
        })
            control.DataBindings.Add(new Binding(propiedad, dtDescripcion, columna));
        if (TextBox26.Text.Length > 0)
            Label64.Text = Principal.funcion.Descripcion_Tabla("max((RTRIM(APELLIDO)+' ' + RTRIM(NOMBRE)))", "PROVEEDOR", "NUMEROTOL", TextBox26.Text.Trim().Replace("'", "''"), Conversions.ToString(Principal.EmpCodigo));
        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " + Conversion.Val(TextBox8.Tag) + " AND CODCOMPROBANTE = " + Conversion.Val(TextBox3.Tag) + " AND IP", Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo));
        decimalmoneda();
        DecimalCotizacion();
        LimpiarDatabinds();
        LimpiarDatabindsMoneda();
        foreach (var importe in new[] { TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda23, TxtMoneda29, TxtMoneda33 })
            importe.TextoSQL(importe.Text);

        detPorcentajePrecio = Grilla(dgPorcentajePrecio, sentCompras.drPorcentajePrecio(codigo));
        if (actualizaDetalle)
            CargaDetalle(codigo);
        detPaganza = Grilla(DgCuotas, sentCompras.drfacpag(codigo));
        detOrdenCompra = Grilla(dgOrdenCompra, sentCompras.drOrdenCompra(codigo));
        detGastoCompra = Grilla(dgGastoCompra, sentCompras.drGastoCompra(codigo));

        bool credito = TextBox13.Text == "1";
        RadioButton1.Checked = !credito;
        RadioButton2.Checked = credito;
        cmdFormaPago.Enabled = !credito;

        detTarjeta = Grilla(dgTarjeta, sentCompras.CargarTarjetas(codigo));
        detDsn = Grilla(dgDsn, sentCompras.CargarDsn(codigo));
        detSimcard = Grilla(dgSimcard, sentCompras.CargarSimCard(codigo));
        Grilla(dgRangosGenerados, sentCompras.CargarRangosGenerados(codigo));
        detFormaPago = sentCompras.DsRecorrerFormasPago(codigo);
        dtCheque = sentCompras.DsRecorrerCheque(codigo);
        dtTarjeta = sentCompras.DsRecorrerTarjeta(codigo);
        dtNotaCredito = sentCompras.DsRecorrerNotaCredito(codigo);
        dtRetencion = sentCompras.DsRecorrerRetencion(codigo);
        Principal.COD_SUCURSAL = (long)Conversion.Val(TextBox8.Tag);
    }

    /// <summary>The rows read (the reader closed), shown in the grid when there are any.</summary>
    private static DataTable Grilla(DataGrid grilla, SqlDataReader lector)
    {
        var tabla = new DataTable();
        using (lector)
            tabla.Load(lector);
        return Grilla(grilla, tabla);
    }

    private static DataTable Grilla(DataGrid grilla, DataTable tabla)
    {
        grilla.DataSource = tabla.Rows.Count > 0 ? tabla : null;
        return tabla;
    }

    /// <summary>
    /// The purchase's lines, as the save reads them (detCompra): each product with its line, its
    /// quantity and cost, exempt or taxed by its VAT, its average costs, discount, deposit, expiry
    /// and batch.
    /// </summary>
    private void CargaDetalle(long codigo)
    {
        detCompra = new DataTable("detCompra");
        foreach (var columna in new[] { "Lin", "CodProducto", "CodLinea", "CodSucursal" })
            detCompra.Columns.Add(columna, typeof(long));
        foreach (var columna in new[] { "Codigo", "Descripcion", "Cantidad", "Costo", "CostoBruto", "Exenta", "Gravada", "PorIva", "Costopp", "CostoPPMaestro", "PorcenDes", "NumSucursal", "vencimiento", "Lote" })
            detCompra.Columns.Add(columna, typeof(string));
        using (var lineas = sentCompras.drDetalle(codigo, 0))
        {
            while (lineas.Read())
            {
                decimal cantidad = Conversions.ToDecimal(lineas["CANTIDADCOMPRA"]);
                decimal costo = Conversions.ToDecimal(lineas["COSTOBRUTO"]);
                bool gravada = Conversions.ToDecimal(lineas["IVA"]) > 0;
                detCompra.Rows.Add(detCompra.Rows.Count + 1, lineas["CODPRODUCTO"], lineas["CODLINEA"], lineas["CODSUCURSAL"], lineas["CODIGOBARRA"], lineas["DESPRODUCTO"],
                                   Conversions.ToString(cantidad), Conversions.ToString(costo), Conversions.ToString(costo), gravada ? "0" : Conversions.ToString(cantidad * costo),
                                   gravada ? Conversions.ToString(cantidad * costo) : "0", Conversions.ToString(lineas["IVA"]), Conversions.ToString(lineas["COSTOPROMEDIO"]),
                                   Conversions.ToString(lineas["COSTOPROMEDIOMAESTRO"]), Conversions.ToString(lineas["PORCENDES"]), lineas["NUMSUCURSAL"], lineas["FECHAVCTO"], lineas["LOTE"]);
            }
        }
        Grilla(dgDetalle, detCompra);
    }

    /// <summary>Prints the purchase (impCompraCosto) on the voucher's printer of this machine, after asking; a printer named wrongly is asked for again.</summary>
    private void ImprimirComprobante()
    {
        var pregunta = new frmMensaje();
        pregunta.lblMensaje.Text = "Desea imprimir este Comprobante";
        pregunta.ShowDialog();
        if (pregunta.DialogResult == DialogResult.Yes)
        {
            while (Principal.nomImpresora == "")
            {
                Mensajes("No ha seleccionado una impresora");
                if (Interaction.MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel | MsgBoxStyle.Critical, "Impresión de Comprobante") != MsgBoxResult.Ok)
                    break;
                Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " + Conversions.ToString(TextBox8.Tag) + " AND CODCOMPROBANTE = " + Conversions.ToString(TextBox3.Tag) + " AND IP", Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo));
                using (var documento = new System.Drawing.Printing.PrintDocument())
                {
                    documento.PrinterSettings.PrinterName = Principal.nomImpresora;
                    if (!documento.PrinterSettings.IsValid)
                    {
                        Mensajes("La impresora especificada no es válida");
                        Principal.nomImpresora = "";
                    }
                }
            }
            if (Principal.nomImpresora == "")
                Mensajes("Comprobante no impreso");
            else
            {
                Mensajes("Imprimiendo Comprobante");
                PrintReport(Principal.nomImpresora);
            }
        }
        else
            Mensajes("Comprobante no impreso");
        pregunta.Dispose();
    }

    private void PrintReport(string impresora)
    {
        var reporte = new Reportes.impCompraCosto();
        var margenes = reporte.PrintOptions.PageMargins;
        margenes.bottomMargin = 350;
        margenes.leftMargin = 350;
        margenes.rightMargin = 350;
        margenes.topMargin = 350;
        reporte.PrintOptions.ApplyPageMargins(margenes);
        reporte.SetDataSource(Principal.informe.ImpCompra(Conversions.ToLong(TextBox1.Text), candecimales, Principal.TARJETAS, Principal.ESN, Principal.SIMCARD, Principal.CARGAEXPRES));
        reporte.PrintOptions.PrinterName = impresora;
        reporte.PrintToPrinter(1, false, 0, 0);
    }
}
