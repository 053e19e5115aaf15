/*
 * Creates and places the form's controls, nesting panels, group boxes and grids, with layout
 * suspended until they are all added.
 */
namespace Stock;

using System;
using System.Resources;

public partial class CompraFennobex : System.Windows.Forms.Form
{
    /// <summary>
    /// Layout and grid initialization stay suspended while properties are set, then resume together
    /// at the end.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough()]
    private void InitializeComponent()
    {
        this.components = new System.ComponentModel.Container();
        var resources = new ResourceManager(typeof(CompraFennobex));
        this.Label1 = new System.Windows.Forms.Label();
        this.TextBox1 = new System.Windows.Forms.TextBox();
        this.Label2 = new System.Windows.Forms.Label();
        this.TextBox3 = new System.Windows.Forms.TextBox();
        this.Label4 = new System.Windows.Forms.Label();
        this.Label5 = new System.Windows.Forms.Label();
        this.TextBox6 = new System.Windows.Forms.TextBox();
        this.Label6 = new System.Windows.Forms.Label();
        this.Label7 = new System.Windows.Forms.Label();
        this.Label3 = new System.Windows.Forms.Label();
        this.TextBox4 = new System.Windows.Forms.TextBox();
        this.TxtMoneda27 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda25 = new TxtMoneda.TxtMoneda(components);
        this.CodigoLinea = new System.Windows.Forms.TextBox();
        this.Fecha1 = new Fecha.Fecha();
        this.TxtMoneda24 = new TxtMoneda.TxtMoneda(components);
        this.TextBox19 = new System.Windows.Forms.TextBox();
        this.Label49 = new System.Windows.Forms.Label();
        this.TxtMoneda23 = new TxtMoneda.TxtMoneda(components);
        this.GroupBox2 = new System.Windows.Forms.GroupBox();
        this.GroupBox5 = new System.Windows.Forms.GroupBox();
        this.rbCotizacion1Venta = new System.Windows.Forms.RadioButton();
        this.rbCotizacion1Compra = new System.Windows.Forms.RadioButton();
        this.GroupBox6 = new System.Windows.Forms.GroupBox();
        this.rbCotizacion2Venta = new System.Windows.Forms.RadioButton();
        this.rbCotizacion2Compra = new System.Windows.Forms.RadioButton();
        this.Label21 = new System.Windows.Forms.Label();
        this.TxtMoneda2 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda1 = new TxtMoneda.TxtMoneda(components);
        this.cmdCargarPorcentajePrecio = new System.Windows.Forms.Button();
        this.cmdCargarGastosCompras = new System.Windows.Forms.Button();
        this.cmdCargarOrdenesCompra = new System.Windows.Forms.Button();
        this.TxtMoneda20 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda26 = new TxtMoneda.TxtMoneda(components);
        this.Label33 = new System.Windows.Forms.Label();
        this.Label30 = new System.Windows.Forms.Label();
        this.Label31 = new System.Windows.Forms.Label();
        this.TextBox8 = new System.Windows.Forms.TextBox();
        this.TxtMoneda17 = new TxtMoneda.TxtMoneda(components);
        this.TxtMonedaTemp = new TxtMoneda.TxtMoneda(components);
        this.Label28 = new System.Windows.Forms.Label();
        this.TextBox7 = new System.Windows.Forms.TextBox();
        this.Label29 = new System.Windows.Forms.Label();
        this.TxtMoneda15 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda8 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda7 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda6 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda5 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda4 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda3 = new TxtMoneda.TxtMoneda(components);
        this.Label13 = new System.Windows.Forms.Label();
        this.Label12 = new System.Windows.Forms.Label();
        this.Label11 = new System.Windows.Forms.Label();
        this.Label10 = new System.Windows.Forms.Label();
        this.Label9 = new System.Windows.Forms.Label();
        this.Label8 = new System.Windows.Forms.Label();
        this.Linea5 = new System.Windows.Forms.Label();
        this.Linea3 = new System.Windows.Forms.Label();
        this.Linea4 = new System.Windows.Forms.Label();
        this.Linea6 = new System.Windows.Forms.Label();
        this.Linea1 = new System.Windows.Forms.Label();
        this.TextBox10 = new System.Windows.Forms.TextBox();
        this.TextBox9 = new System.Windows.Forms.TextBox();
        this.TextBox2 = new System.Windows.Forms.TextBox();
        this.Volcar2 = new System.Windows.Forms.PictureBox();
        this.Nuevo1 = new System.Windows.Forms.PictureBox();
        this.Nuevo2 = new System.Windows.Forms.PictureBox();
        this.Volcar1 = new System.Windows.Forms.PictureBox();
        this.Copiar2 = new System.Windows.Forms.PictureBox();
        this.Zoom2 = new System.Windows.Forms.PictureBox();
        this.Copiar1 = new System.Windows.Forms.PictureBox();
        this.Zoom1 = new System.Windows.Forms.PictureBox();
        this.Label19 = new System.Windows.Forms.Label();
        this.Label14 = new System.Windows.Forms.Label();
        this.Borrar2 = new System.Windows.Forms.PictureBox();
        this.Borrar1 = new System.Windows.Forms.PictureBox();
        this.Linea2 = new System.Windows.Forms.Label();
        this.dgDetalle = new System.Windows.Forms.DataGrid();
        this.txtFocus = new System.Windows.Forms.TextBox();
        this.Label20 = new System.Windows.Forms.Label();
        this.Panel6 = new System.Windows.Forms.Panel();
        this.pbEliminarTarjetas = new System.Windows.Forms.PictureBox();
        this.Label52 = new System.Windows.Forms.Label();
        this.Button2 = new System.Windows.Forms.Button();
        this.Button1 = new System.Windows.Forms.Button();
        this.TextBox20 = new System.Windows.Forms.TextBox();
        this.TextBox5 = new System.Windows.Forms.TextBox();
        this.Label51 = new System.Windows.Forms.Label();
        this.Label50 = new System.Windows.Forms.Label();
        this.dgTarjeta = new System.Windows.Forms.DataGrid();
        this.Label18 = new System.Windows.Forms.Label();
        this.Label17 = new System.Windows.Forms.Label();
        this.Label16 = new System.Windows.Forms.Label();
        this.Label15 = new System.Windows.Forms.Label();
        this.TxtMoneda12 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda11 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda10 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda9 = new TxtMoneda.TxtMoneda(components);
        this.ToolTip1 = new System.Windows.Forms.ToolTip(components);
        this.cmdEliminar = new System.Windows.Forms.Button();
        this.cmdNuevo = new System.Windows.Forms.Button();
        this.cmdPrimero = new System.Windows.Forms.Button();
        this.cmdBuscar = new System.Windows.Forms.Button();
        this.cmdCancelar = new System.Windows.Forms.Button();
        this.cmdGrabar = new System.Windows.Forms.Button();
        this.cmdModificar = new System.Windows.Forms.Button();
        this.cmdUltimo = new System.Windows.Forms.Button();
        this.cmdSiguiente = new System.Windows.Forms.Button();
        this.cmdAnterior = new System.Windows.Forms.Button();
        this.pbActualizarOrdenCompra = new System.Windows.Forms.PictureBox();
        this.pbEliminarOrdenCompra = new System.Windows.Forms.PictureBox();
        this.pbEliminarGasto = new System.Windows.Forms.PictureBox();
        this.pbActualizarGasto = new System.Windows.Forms.PictureBox();
        this.pbEliminarPorcentaje = new System.Windows.Forms.PictureBox();
        this.pbActualizarPorcentaje = new System.Windows.Forms.PictureBox();
        this.cmdConsulta = new System.Windows.Forms.Button();
        this.pbEliminarDsn = new System.Windows.Forms.PictureBox();
        this.pbAgregarDsn = new System.Windows.Forms.PictureBox();
        this.pbEliminarSimcard = new System.Windows.Forms.PictureBox();
        this.pbAgregarSimcard = new System.Windows.Forms.PictureBox();
        this.cmdImprimir = new System.Windows.Forms.Button();
        this.cmdImprimirRetencion = new System.Windows.Forms.Button();
        this.TopLeftColor = new LaMarvin.Windows.Forms.ColorPicker();
        this.BottomRightColor = new LaMarvin.Windows.Forms.ColorPicker();
        this.Panel1 = new System.Windows.Forms.Panel();
        this.Fecha2 = new Fecha.Fecha();
        this.TextBox25 = new System.Windows.Forms.TextBox();
        this.TxtMoneda16 = new TxtMoneda.TxtMoneda(components);
        this.NumericUpDown1 = new System.Windows.Forms.NumericUpDown();
        this.TxtMoneda14 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda13 = new TxtMoneda.TxtMoneda(components);
        this.btCancelar = new System.Windows.Forms.Button();
        this.btAceptar = new System.Windows.Forms.Button();
        this.Label27 = new System.Windows.Forms.Label();
        this.Label26 = new System.Windows.Forms.Label();
        this.Label25 = new System.Windows.Forms.Label();
        this.Label24 = new System.Windows.Forms.Label();
        this.DgCuotas = new System.Windows.Forms.DataGrid();
        this.Label23 = new System.Windows.Forms.Label();
        this.Label22 = new System.Windows.Forms.Label();
        this.textfocus2 = new System.Windows.Forms.TextBox();
        this.RadioButton1 = new System.Windows.Forms.RadioButton();
        this.GroupBox4 = new System.Windows.Forms.GroupBox();
        this.RadioButton2 = new System.Windows.Forms.RadioButton();
        this.Panel2 = new System.Windows.Forms.Panel();
        this.Label32 = new System.Windows.Forms.Label();
        this.TextBox12 = new System.Windows.Forms.TextBox();
        this.TextBox11 = new System.Windows.Forms.TextBox();
        this.Label34 = new System.Windows.Forms.Label();
        this.Label35 = new System.Windows.Forms.Label();
        this.Label36 = new System.Windows.Forms.Label();
        this.TextBox13 = new System.Windows.Forms.TextBox();
        this.Panel3 = new System.Windows.Forms.Panel();
        this.TextBox15 = new System.Windows.Forms.TextBox();
        this.Label40 = new System.Windows.Forms.Label();
        this.Label37 = new System.Windows.Forms.Label();
        this.TextBox14 = new System.Windows.Forms.TextBox();
        this.cmdCancelarOrden = new System.Windows.Forms.Button();
        this.cmdAceptarOrden = new System.Windows.Forms.Button();
        this.dgOrdenCompra = new System.Windows.Forms.DataGrid();
        this.Panel4 = new System.Windows.Forms.Panel();
        this.Label45 = new System.Windows.Forms.Label();
        this.TxtMoneda21 = new TxtMoneda.TxtMoneda(components);
        this.Label44 = new System.Windows.Forms.Label();
        this.TxtMoneda19 = new TxtMoneda.TxtMoneda(components);
        this.Label43 = new System.Windows.Forms.Label();
        this.Label42 = new System.Windows.Forms.Label();
        this.TxtMoneda18 = new TxtMoneda.TxtMoneda(components);
        this.TextBox17 = new System.Windows.Forms.TextBox();
        this.Label39 = new System.Windows.Forms.Label();
        this.TextBox16 = new System.Windows.Forms.TextBox();
        this.Label38 = new System.Windows.Forms.Label();
        this.cmdCancelarGasto = new System.Windows.Forms.Button();
        this.cmdAceptarGasto = new System.Windows.Forms.Button();
        this.dgGastoCompra = new System.Windows.Forms.DataGrid();
        this.Label41 = new System.Windows.Forms.Label();
        this.Panel5 = new System.Windows.Forms.Panel();
        this.Label48 = new System.Windows.Forms.Label();
        this.TxtMoneda22 = new TxtMoneda.TxtMoneda(components);
        this.TextBox18 = new System.Windows.Forms.TextBox();
        this.Label46 = new System.Windows.Forms.Label();
        this.Label47 = new System.Windows.Forms.Label();
        this.cmdCancelarPorcentaje = new System.Windows.Forms.Button();
        this.cmdAceptarPorcentaje = new System.Windows.Forms.Button();
        this.dgPorcentajePrecio = new System.Windows.Forms.DataGrid();
        this.Panel7 = new System.Windows.Forms.Panel();
        this.Label53 = new System.Windows.Forms.Label();
        this.Button5 = new System.Windows.Forms.Button();
        this.Button4 = new System.Windows.Forms.Button();
        this.Label54 = new System.Windows.Forms.Label();
        this.TextBox21 = new System.Windows.Forms.TextBox();
        this.dgDsn = new System.Windows.Forms.DataGrid();
        this.Panel8 = new System.Windows.Forms.Panel();
        this.Label55 = new System.Windows.Forms.Label();
        this.Button3 = new System.Windows.Forms.Button();
        this.Button6 = new System.Windows.Forms.Button();
        this.Label56 = new System.Windows.Forms.Label();
        this.TextBox22 = new System.Windows.Forms.TextBox();
        this.dgSimcard = new System.Windows.Forms.DataGrid();
        this.cmdMostrarTPY = new System.Windows.Forms.Button();
        this.CmdMostrarESN = new System.Windows.Forms.Button();
        this.cmdMostrarSimcard = new System.Windows.Forms.Button();
        this.Panel9 = new System.Windows.Forms.Panel();
        this.cmdSalirRango = new System.Windows.Forms.Button();
        this.dgRangosGenerados = new System.Windows.Forms.DataGrid();
        this.TxtMoneda28 = new TxtMoneda.TxtMoneda(components);
        this.Button7 = new System.Windows.Forms.Button();
        this.Label57 = new System.Windows.Forms.Label();
        this.TextBox23 = new System.Windows.Forms.TextBox();
        this.Label58 = new System.Windows.Forms.Label();
        this.TxtMoneda29 = new TxtMoneda.TxtMoneda(components);
        this.WinPopup1 = new WinPopup.WinPopup();
        this.cmdFormaPago = new System.Windows.Forms.Button();
        this.TxtMoneda30 = new TxtMoneda.TxtMoneda(components);
        this.Label59 = new System.Windows.Forms.Label();
        this.TxtMoneda31 = new TxtMoneda.TxtMoneda(components);
        this.Label60 = new System.Windows.Forms.Label();
        this.TxtMoneda32 = new TxtMoneda.TxtMoneda(components);
        this.TxtMoneda33 = new TxtMoneda.TxtMoneda(components);
        this.Label61 = new System.Windows.Forms.Label();
        this.TextBox24 = new System.Windows.Forms.TextBox();
        this.Label62 = new System.Windows.Forms.Label();
        this.TextBox26 = new System.Windows.Forms.TextBox();
        this.Label63 = new System.Windows.Forms.Label();
        this.Label64 = new System.Windows.Forms.Label();
        this.GroupBox2.SuspendLayout();
        this.GroupBox5.SuspendLayout();
        this.GroupBox6.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this.dgDetalle).BeginInit();
        this.Panel6.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this.dgTarjeta).BeginInit();
        this.Panel1.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this.NumericUpDown1).BeginInit();
        ((System.ComponentModel.ISupportInitialize)this.DgCuotas).BeginInit();
        this.GroupBox4.SuspendLayout();
        this.Panel2.SuspendLayout();
        this.Panel3.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this.dgOrdenCompra).BeginInit();
        this.Panel4.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this.dgGastoCompra).BeginInit();
        this.Panel5.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this.dgPorcentajePrecio).BeginInit();
        this.Panel7.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this.dgDsn).BeginInit();
        this.Panel8.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this.dgSimcard).BeginInit();
        this.Panel9.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)this.dgRangosGenerados).BeginInit();
        this.SuspendLayout();
        // 
        // Label1
        // 
        this.Label1.BackColor = System.Drawing.Color.Transparent;
        this.Label1.Location = new System.Drawing.Point(-16, 32);
        this.Label1.Name = "Label1";
        this.Label1.Size = new System.Drawing.Size(160, 23);
        this.Label1.TabIndex = 4;
        this.Label1.Text = "proveedor";
        this.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox1
        // 
        this.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox1.Location = new System.Drawing.Point(440, 80);
        this.TextBox1.Name = "TextBox1";
        this.TextBox1.Size = new System.Drawing.Size(96, 20);
        this.TextBox1.TabIndex = 0;
        this.TextBox1.Text = "TextBox1";
        // 
        // Label2
        // 
        this.Label2.BackColor = System.Drawing.Color.Transparent;
        this.Label2.Location = new System.Drawing.Point(-16, 80);
        this.Label2.Name = "Label2";
        this.Label2.Size = new System.Drawing.Size(160, 23);
        this.Label2.TabIndex = 2;
        this.Label2.Text = "tipo comprobante";
        this.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox3
        // 
        this.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox3.Location = new System.Drawing.Point(152, 80);
        this.TextBox3.MaxLength = 5;
        this.TextBox3.Name = "TextBox3";
        this.TextBox3.Size = new System.Drawing.Size(104, 20);
        this.TextBox3.TabIndex = 3;
        this.TextBox3.Text = "TEXTBOX3";
        // 
        // Label4
        // 
        this.Label4.BackColor = System.Drawing.Color.Transparent;
        this.Label4.Location = new System.Drawing.Point(291, 102);
        this.Label4.Name = "Label4";
        this.Label4.Size = new System.Drawing.Size(144, 23);
        this.Label4.TabIndex = 7;
        this.Label4.Text = "fecha";
        this.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label5
        // 
        this.Label5.BackColor = System.Drawing.Color.Transparent;
        this.Label5.Location = new System.Drawing.Point(-16, 158);
        this.Label5.Name = "Label5";
        this.Label5.Size = new System.Drawing.Size(160, 23);
        this.Label5.TabIndex = 9;
        this.Label5.Text = "moneda";
        this.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox6
        // 
        this.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox6.Location = new System.Drawing.Point(152, 158);
        this.TextBox6.MaxLength = 5;
        this.TextBox6.Name = "TextBox6";
        this.TextBox6.Size = new System.Drawing.Size(104, 20);
        this.TextBox6.TabIndex = 7;
        this.TextBox6.Text = "TEXTBOX6";
        // 
        // Label6
        // 
        this.Label6.BackColor = System.Drawing.Color.Transparent;
        this.Label6.Location = new System.Drawing.Point(-16, 182);
        this.Label6.Name = "Label6";
        this.Label6.Size = new System.Drawing.Size(160, 23);
        this.Label6.TabIndex = 11;
        this.Label6.Text = "Label6";
        this.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label7
        // 
        this.Label7.BackColor = System.Drawing.Color.Transparent;
        this.Label7.Location = new System.Drawing.Point(256, 182);
        this.Label7.Name = "Label7";
        this.Label7.Size = new System.Drawing.Size(120, 23);
        this.Label7.TabIndex = 13;
        this.Label7.Text = "Label7";
        this.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label3
        // 
        this.Label3.BackColor = System.Drawing.Color.Transparent;
        this.Label3.Location = new System.Drawing.Point(-16, 104);
        this.Label3.Name = "Label3";
        this.Label3.Size = new System.Drawing.Size(160, 23);
        this.Label3.TabIndex = 538;
        this.Label3.Text = "numero";
        this.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox4
        // 
        this.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox4.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TextBox4.Location = new System.Drawing.Point(152, 104);
        this.TextBox4.MaxLength = 13;
        this.TextBox4.Name = "TextBox4";
        this.TextBox4.Size = new System.Drawing.Size(200, 26);
        this.TextBox4.TabIndex = 4;
        this.TextBox4.Text = "TEXTBOX4";
        // 
        // TxtMoneda27
        // 
        this.TxtMoneda27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda27.Location = new System.Drawing.Point(536, 352);
        this.TxtMoneda27.Name = "TxtMoneda27";
        this.TxtMoneda27.Size = new System.Drawing.Size(144, 20);
        this.TxtMoneda27.TabIndex = 535;
        this.TxtMoneda27.Text = "TxtMoneda27_STOCKACTUAL";
        this.TxtMoneda27.TxtMonedaBase = "0";
        this.TxtMoneda27.TxtMonedaDecimales = null;
        // 
        // TxtMoneda25
        // 
        this.TxtMoneda25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda25.Location = new System.Drawing.Point(536, 328);
        this.TxtMoneda25.Name = "TxtMoneda25";
        this.TxtMoneda25.Size = new System.Drawing.Size(144, 20);
        this.TxtMoneda25.TabIndex = 534;
        this.TxtMoneda25.Text = "TxtMoneda25_COSTOPP";
        this.TxtMoneda25.TxtMonedaBase = "0";
        this.TxtMoneda25.TxtMonedaDecimales = null;
        // 
        // CodigoLinea
        // 
        this.CodigoLinea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.CodigoLinea.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.CodigoLinea.Location = new System.Drawing.Point(56, 304);
        this.CodigoLinea.MaxLength = 5;
        this.CodigoLinea.Name = "CodigoLinea";
        this.CodigoLinea.Size = new System.Drawing.Size(136, 20);
        this.CodigoLinea.TabIndex = 532;
        this.CodigoLinea.Text = "CODIGOLINEA";
        // 
        // Fecha1
        // 
        this.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Fecha1.FechaDate = new System.DateTime(1900, 1, 1, 0, 0, 0, 0);
        this.Fecha1.Location = new System.Drawing.Point(440, 104);
        this.Fecha1.MaxLength = 10;
        this.Fecha1.Name = "Fecha1";
        this.Fecha1.TabIndex = 5;
        this.Fecha1.Text = "Fecha1";
        // 
        // TxtMoneda24
        // 
        this.TxtMoneda24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda24.Location = new System.Drawing.Point(592, 304);
        this.TxtMoneda24.Name = "TxtMoneda24";
        this.TxtMoneda24.Size = new System.Drawing.Size(88, 20);
        this.TxtMoneda24.TabIndex = 530;
        this.TxtMoneda24.Text = "TxtMoneda24";
        this.TxtMoneda24.TxtMonedaBase = "0";
        this.TxtMoneda24.TxtMonedaDecimales = null;
        // 
        // TextBox19
        // 
        this.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox19.Location = new System.Drawing.Point(128, 272);
        this.TextBox19.MaxLength = 5;
        this.TextBox19.Name = "TextBox19";
        this.TextBox19.Size = new System.Drawing.Size(232, 20);
        this.TextBox19.TabIndex = 450;
        this.TextBox19.Text = "TEXTBOX6";
        // 
        // Label49
        // 
        this.Label49.BackColor = System.Drawing.Color.Transparent;
        this.Label49.Location = new System.Drawing.Point(-16, 206);
        this.Label49.Name = "Label49";
        this.Label49.Size = new System.Drawing.Size(160, 23);
        this.Label49.TabIndex = 529;
        this.Label49.Text = "Base Imponible";
        this.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TxtMoneda23
        // 
        this.TxtMoneda23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda23.Location = new System.Drawing.Point(152, 206);
        this.TxtMoneda23.Name = "TxtMoneda23";
        this.TxtMoneda23.Size = new System.Drawing.Size(104, 20);
        this.TxtMoneda23.TabIndex = 8;
        this.TxtMoneda23.Text = "TxtMoneda23";
        this.TxtMoneda23.TxtMonedaBase = "0";
        this.TxtMoneda23.TxtMonedaDecimales = null;
        // 
        // GroupBox2
        // 
        this.GroupBox2.Controls.Add(this.GroupBox5);
        this.GroupBox2.Controls.Add(this.GroupBox6);
        this.GroupBox2.Location = new System.Drawing.Point(40, 344);
        this.GroupBox2.Name = "GroupBox2";
        this.GroupBox2.Size = new System.Drawing.Size(328, 48);
        this.GroupBox2.TabIndex = 5;
        this.GroupBox2.TabStop = false;
        // 
        // GroupBox5
        // 
        this.GroupBox5.BackColor = System.Drawing.Color.Transparent;
        this.GroupBox5.Controls.Add(this.rbCotizacion1Venta);
        this.GroupBox5.Controls.Add(this.rbCotizacion1Compra);
        this.GroupBox5.Location = new System.Drawing.Point(8, 8);
        this.GroupBox5.Name = "GroupBox5";
        this.GroupBox5.Size = new System.Drawing.Size(152, 30);
        this.GroupBox5.TabIndex = 24;
        this.GroupBox5.TabStop = false;
        // 
        // rbCotizacion1Venta
        // 
        this.rbCotizacion1Venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.rbCotizacion1Venta.Location = new System.Drawing.Point(80, 7);
        this.rbCotizacion1Venta.Name = "rbCotizacion1Venta";
        this.rbCotizacion1Venta.Size = new System.Drawing.Size(80, 23);
        this.rbCotizacion1Venta.TabIndex = 9;
        this.rbCotizacion1Venta.Text = "Venta";
        // 
        // rbCotizacion1Compra
        // 
        this.rbCotizacion1Compra.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.rbCotizacion1Compra.Location = new System.Drawing.Point(6, 6);
        this.rbCotizacion1Compra.Name = "rbCotizacion1Compra";
        this.rbCotizacion1Compra.Size = new System.Drawing.Size(90, 23);
        this.rbCotizacion1Compra.TabIndex = 8;
        this.rbCotizacion1Compra.Text = "Compra";
        // 
        // GroupBox6
        // 
        this.GroupBox6.BackColor = System.Drawing.Color.Transparent;
        this.GroupBox6.Controls.Add(this.rbCotizacion2Venta);
        this.GroupBox6.Controls.Add(this.rbCotizacion2Compra);
        this.GroupBox6.Location = new System.Drawing.Point(160, 8);
        this.GroupBox6.Name = "GroupBox6";
        this.GroupBox6.Size = new System.Drawing.Size(152, 30);
        this.GroupBox6.TabIndex = 25;
        this.GroupBox6.TabStop = false;
        // 
        // rbCotizacion2Venta
        // 
        this.rbCotizacion2Venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.rbCotizacion2Venta.Location = new System.Drawing.Point(80, 5);
        this.rbCotizacion2Venta.Name = "rbCotizacion2Venta";
        this.rbCotizacion2Venta.Size = new System.Drawing.Size(80, 23);
        this.rbCotizacion2Venta.TabIndex = 12;
        this.rbCotizacion2Venta.Text = "Venta";
        // 
        // rbCotizacion2Compra
        // 
        this.rbCotizacion2Compra.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.rbCotizacion2Compra.Location = new System.Drawing.Point(8, 5);
        this.rbCotizacion2Compra.Name = "rbCotizacion2Compra";
        this.rbCotizacion2Compra.Size = new System.Drawing.Size(88, 23);
        this.rbCotizacion2Compra.TabIndex = 11;
        this.rbCotizacion2Compra.Text = "Compra";
        // 
        // Label21
        // 
        this.Label21.BackColor = System.Drawing.Color.Transparent;
        this.Label21.Location = new System.Drawing.Point(264, 158);
        this.Label21.Name = "Label21";
        this.Label21.Size = new System.Drawing.Size(352, 23);
        this.Label21.TabIndex = 23;
        this.Label21.Text = "Label21";
        this.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // TxtMoneda2
        // 
        this.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda2.Location = new System.Drawing.Point(384, 182);
        this.TxtMoneda2.Name = "TxtMoneda2";
        this.TxtMoneda2.Size = new System.Drawing.Size(104, 20);
        this.TxtMoneda2.TabIndex = 7;
        this.TxtMoneda2.Text = "TxtMoneda2";
        this.TxtMoneda2.TxtMonedaBase = "0";
        this.TxtMoneda2.TxtMonedaDecimales = null;
        // 
        // TxtMoneda1
        // 
        this.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda1.Location = new System.Drawing.Point(152, 182);
        this.TxtMoneda1.Name = "TxtMoneda1";
        this.TxtMoneda1.Size = new System.Drawing.Size(104, 20);
        this.TxtMoneda1.TabIndex = 7;
        this.TxtMoneda1.Text = "TxtMoneda1";
        this.TxtMoneda1.TxtMonedaBase = "0";
        this.TxtMoneda1.TxtMonedaDecimales = null;
        // 
        // cmdCargarPorcentajePrecio
        // 
        this.cmdCargarPorcentajePrecio.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdCargarPorcentajePrecio.BackColor = System.Drawing.Color.Transparent;
        this.cmdCargarPorcentajePrecio.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdCargarPorcentajePrecio.Location = new System.Drawing.Point(492, 203);
        this.cmdCargarPorcentajePrecio.Name = "cmdCargarPorcentajePrecio";
        this.cmdCargarPorcentajePrecio.Size = new System.Drawing.Size(160, 23);
        this.cmdCargarPorcentajePrecio.TabIndex = 527;
        this.cmdCargarPorcentajePrecio.Text = "Cargar Porcentaje de Precio";
        // 
        // cmdCargarGastosCompras
        // 
        this.cmdCargarGastosCompras.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdCargarGastosCompras.BackColor = System.Drawing.Color.Transparent;
        this.cmdCargarGastosCompras.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdCargarGastosCompras.Location = new System.Drawing.Point(492, 155);
        this.cmdCargarGastosCompras.Name = "cmdCargarGastosCompras";
        this.cmdCargarGastosCompras.Size = new System.Drawing.Size(160, 23);
        this.cmdCargarGastosCompras.TabIndex = 526;
        this.cmdCargarGastosCompras.Text = "Cargar Gastos de Compra";
        this.cmdCargarGastosCompras.Visible = false;
        // 
        // cmdCargarOrdenesCompra
        // 
        this.cmdCargarOrdenesCompra.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdCargarOrdenesCompra.BackColor = System.Drawing.Color.Transparent;
        this.cmdCargarOrdenesCompra.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdCargarOrdenesCompra.Location = new System.Drawing.Point(492, 179);
        this.cmdCargarOrdenesCompra.Name = "cmdCargarOrdenesCompra";
        this.cmdCargarOrdenesCompra.Size = new System.Drawing.Size(160, 23);
        this.cmdCargarOrdenesCompra.TabIndex = 525;
        this.cmdCargarOrdenesCompra.Text = "Cargar Ordenes de Compra";
        // 
        // TxtMoneda20
        // 
        this.TxtMoneda20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda20.Location = new System.Drawing.Point(592, 288);
        this.TxtMoneda20.Name = "TxtMoneda20";
        this.TxtMoneda20.Size = new System.Drawing.Size(88, 20);
        this.TxtMoneda20.TabIndex = 524;
        this.TxtMoneda20.Text = "TxtMoneda20";
        this.TxtMoneda20.TxtMonedaBase = "0";
        this.TxtMoneda20.TxtMonedaDecimales = null;
        // 
        // TxtMoneda26
        // 
        this.TxtMoneda26.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda26.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda26.Location = new System.Drawing.Point(320, 418);
        this.TxtMoneda26.Name = "TxtMoneda26";
        this.TxtMoneda26.ReadOnly = true;
        this.TxtMoneda26.Size = new System.Drawing.Size(104, 20);
        this.TxtMoneda26.TabIndex = 489;
        this.TxtMoneda26.Text = "TxtMoneda26";
        this.TxtMoneda26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
        this.TxtMoneda26.TxtMonedaBase = "0";
        this.TxtMoneda26.TxtMonedaDecimales = null;
        // 
        // Label33
        // 
        this.Label33.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Label33.BackColor = System.Drawing.Color.Transparent;
        this.Label33.Location = new System.Drawing.Point(144, 417);
        this.Label33.Name = "Label33";
        this.Label33.Size = new System.Drawing.Size(168, 23);
        this.Label33.TabIndex = 488;
        this.Label33.Text = "Total Cantidad";
        this.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label30
        // 
        this.Label30.BackColor = System.Drawing.Color.Transparent;
        this.Label30.Location = new System.Drawing.Point(264, 8);
        this.Label30.Name = "Label30";
        this.Label30.Size = new System.Drawing.Size(352, 23);
        this.Label30.TabIndex = 484;
        this.Label30.Text = "Label30";
        this.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // Label31
        // 
        this.Label31.BackColor = System.Drawing.Color.Transparent;
        this.Label31.Location = new System.Drawing.Point(-16, 8);
        this.Label31.Name = "Label31";
        this.Label31.Size = new System.Drawing.Size(160, 23);
        this.Label31.TabIndex = 483;
        this.Label31.Text = "sucursal";
        this.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox8
        // 
        this.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox8.Location = new System.Drawing.Point(152, 8);
        this.TextBox8.MaxLength = 5;
        this.TextBox8.Name = "TextBox8";
        this.TextBox8.Size = new System.Drawing.Size(104, 20);
        this.TextBox8.TabIndex = 0;
        this.TextBox8.Text = "TEXTBOX8";
        // 
        // TxtMoneda17
        // 
        this.TxtMoneda17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda17.Location = new System.Drawing.Point(592, 264);
        this.TxtMoneda17.Name = "TxtMoneda17";
        this.TxtMoneda17.Size = new System.Drawing.Size(88, 20);
        this.TxtMoneda17.TabIndex = 481;
        this.TxtMoneda17.Text = "TxtMoneda17";
        this.TxtMoneda17.TxtMonedaBase = "0";
        this.TxtMoneda17.TxtMonedaDecimales = null;
        // 
        // TxtMonedaTemp
        // 
        this.TxtMonedaTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMonedaTemp.Location = new System.Drawing.Point(544, 80);
        this.TxtMonedaTemp.Name = "TxtMonedaTemp";
        this.TxtMonedaTemp.Size = new System.Drawing.Size(96, 20);
        this.TxtMonedaTemp.TabIndex = 480;
        this.TxtMonedaTemp.Text = "TxtMonedaTemp";
        this.TxtMonedaTemp.TxtMonedaBase = "0";
        this.TxtMonedaTemp.TxtMonedaDecimales = null;
        // 
        // Label28
        // 
        this.Label28.BackColor = System.Drawing.Color.Transparent;
        this.Label28.Location = new System.Drawing.Point(-16, 134);
        this.Label28.Name = "Label28";
        this.Label28.Size = new System.Drawing.Size(160, 23);
        this.Label28.TabIndex = 458;
        this.Label28.Text = "responsable";
        this.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox7
        // 
        this.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox7.Location = new System.Drawing.Point(152, 134);
        this.TextBox7.MaxLength = 5;
        this.TextBox7.Name = "TextBox7";
        this.TextBox7.Size = new System.Drawing.Size(104, 20);
        this.TextBox7.TabIndex = 6;
        this.TextBox7.Text = "TEXTBOX7";
        // 
        // Label29
        // 
        this.Label29.BackColor = System.Drawing.Color.Transparent;
        this.Label29.Location = new System.Drawing.Point(264, 134);
        this.Label29.Name = "Label29";
        this.Label29.Size = new System.Drawing.Size(352, 23);
        this.Label29.TabIndex = 459;
        this.Label29.Text = "Label29";
        this.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // TxtMoneda15
        // 
        this.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda15.Location = new System.Drawing.Point(504, 264);
        this.TxtMoneda15.Name = "TxtMoneda15";
        this.TxtMoneda15.Size = new System.Drawing.Size(88, 20);
        this.TxtMoneda15.TabIndex = 456;
        this.TxtMoneda15.Text = "TxtMoneda15";
        this.TxtMoneda15.TxtMonedaBase = "0";
        this.TxtMoneda15.TxtMonedaDecimales = null;
        // 
        // TxtMoneda8
        // 
        this.TxtMoneda8.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda8.Location = new System.Drawing.Point(608, 418);
        this.TxtMoneda8.Name = "TxtMoneda8";
        this.TxtMoneda8.ReadOnly = true;
        this.TxtMoneda8.Size = new System.Drawing.Size(88, 20);
        this.TxtMoneda8.TabIndex = 455;
        this.TxtMoneda8.Text = "TxtMoneda8";
        this.TxtMoneda8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
        this.TxtMoneda8.TxtMonedaBase = "0";
        this.TxtMoneda8.TxtMonedaDecimales = null;
        // 
        // TxtMoneda7
        // 
        this.TxtMoneda7.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda7.Location = new System.Drawing.Point(521, 418);
        this.TxtMoneda7.Name = "TxtMoneda7";
        this.TxtMoneda7.ReadOnly = true;
        this.TxtMoneda7.Size = new System.Drawing.Size(88, 20);
        this.TxtMoneda7.TabIndex = 454;
        this.TxtMoneda7.Text = "TxtMoneda7";
        this.TxtMoneda7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
        this.TxtMoneda7.TxtMonedaBase = "0";
        this.TxtMoneda7.TxtMonedaDecimales = null;
        // 
        // TxtMoneda6
        // 
        this.TxtMoneda6.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda6.Location = new System.Drawing.Point(601, 248);
        this.TxtMoneda6.Name = "TxtMoneda6";
        this.TxtMoneda6.ReadOnly = true;
        this.TxtMoneda6.Size = new System.Drawing.Size(96, 20);
        this.TxtMoneda6.TabIndex = 453;
        this.TxtMoneda6.Text = "TxtMoneda6";
        this.TxtMoneda6.TxtMonedaBase = "0";
        this.TxtMoneda6.TxtMonedaDecimales = null;
        // 
        // TxtMoneda5
        // 
        this.TxtMoneda5.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda5.Location = new System.Drawing.Point(514, 248);
        this.TxtMoneda5.Name = "TxtMoneda5";
        this.TxtMoneda5.ReadOnly = true;
        this.TxtMoneda5.Size = new System.Drawing.Size(88, 20);
        this.TxtMoneda5.TabIndex = 452;
        this.TxtMoneda5.Text = "TxtMoneda5";
        this.TxtMoneda5.TxtMonedaBase = "0";
        this.TxtMoneda5.TxtMonedaDecimales = null;
        // 
        // TxtMoneda4
        // 
        this.TxtMoneda4.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda4.Location = new System.Drawing.Point(432, 248);
        this.TxtMoneda4.Name = "TxtMoneda4";
        this.TxtMoneda4.Size = new System.Drawing.Size(86, 20);
        this.TxtMoneda4.TabIndex = 451;
        this.TxtMoneda4.Text = "TxtMoneda4";
        this.TxtMoneda4.TxtMonedaBase = "0";
        this.TxtMoneda4.TxtMonedaDecimales = null;
        // 
        // TxtMoneda3
        // 
        this.TxtMoneda3.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda3.Location = new System.Drawing.Point(368, 248);
        this.TxtMoneda3.Name = "TxtMoneda3";
        this.TxtMoneda3.Size = new System.Drawing.Size(66, 20);
        this.TxtMoneda3.TabIndex = 450;
        this.TxtMoneda3.Text = "TxtMoneda3";
        this.TxtMoneda3.TxtMonedaBase = "0";
        this.TxtMoneda3.TxtMonedaDecimales = null;
        // 
        // Label13
        // 
        this.Label13.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Label13.BackColor = System.Drawing.Color.Transparent;
        this.Label13.Location = new System.Drawing.Point(600, 224);
        this.Label13.Name = "Label13";
        this.Label13.Size = new System.Drawing.Size(85, 23);
        this.Label13.TabIndex = 443;
        this.Label13.Text = "gravada";
        this.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // Label12
        // 
        this.Label12.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Label12.BackColor = System.Drawing.Color.Transparent;
        this.Label12.Location = new System.Drawing.Point(512, 224);
        this.Label12.Name = "Label12";
        this.Label12.TabIndex = 442;
        this.Label12.Text = "exenta";
        this.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // Label11
        // 
        this.Label11.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Label11.BackColor = System.Drawing.Color.Transparent;
        this.Label11.Location = new System.Drawing.Point(432, 224);
        this.Label11.Name = "Label11";
        this.Label11.Size = new System.Drawing.Size(88, 23);
        this.Label11.TabIndex = 441;
        this.Label11.Text = "costo";
        this.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // Label10
        // 
        this.Label10.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Label10.BackColor = System.Drawing.Color.Transparent;
        this.Label10.Location = new System.Drawing.Point(368, 224);
        this.Label10.Name = "Label10";
        this.Label10.Size = new System.Drawing.Size(88, 23);
        this.Label10.TabIndex = 440;
        this.Label10.Text = "cantidad";
        this.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // Label9
        // 
        this.Label9.BackColor = System.Drawing.Color.Transparent;
        this.Label9.Location = new System.Drawing.Point(128, 225);
        this.Label9.Name = "Label9";
        this.Label9.TabIndex = 439;
        this.Label9.Text = "descripcion";
        this.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // Label8
        // 
        this.Label8.BackColor = System.Drawing.Color.Transparent;
        this.Label8.Location = new System.Drawing.Point(16, 225);
        this.Label8.Name = "Label8";
        this.Label8.TabIndex = 438;
        this.Label8.Text = "codigo";
        this.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // Linea5
        // 
        this.Linea5.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Linea5.BackColor = System.Drawing.Color.SpringGreen;
        this.Linea5.Cursor = System.Windows.Forms.Cursors.Default;
        this.Linea5.Location = new System.Drawing.Point(296, 320);
        this.Linea5.Name = "Linea5";
        this.Linea5.Size = new System.Drawing.Size(43, 42);
        this.Linea5.TabIndex = 437;
        this.Linea5.Visible = false;
        // 
        // Linea3
        // 
        this.Linea3.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Linea3.BackColor = System.Drawing.Color.SpringGreen;
        this.Linea3.Cursor = System.Windows.Forms.Cursors.Default;
        this.Linea3.Location = new System.Drawing.Point(136, 320);
        this.Linea3.Name = "Linea3";
        this.Linea3.Size = new System.Drawing.Size(43, 42);
        this.Linea3.TabIndex = 436;
        this.Linea3.Visible = false;
        // 
        // Linea4
        // 
        this.Linea4.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Linea4.BackColor = System.Drawing.Color.SpringGreen;
        this.Linea4.Cursor = System.Windows.Forms.Cursors.SizeNWSE;
        this.Linea4.Location = new System.Drawing.Point(216, 320);
        this.Linea4.Name = "Linea4";
        this.Linea4.Size = new System.Drawing.Size(43, 42);
        this.Linea4.TabIndex = 435;
        // 
        // Linea6
        // 
        this.Linea6.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Linea6.BackColor = System.Drawing.Color.SpringGreen;
        this.Linea6.Cursor = System.Windows.Forms.Cursors.Default;
        this.Linea6.Location = new System.Drawing.Point(176, 320);
        this.Linea6.Name = "Linea6";
        this.Linea6.Size = new System.Drawing.Size(43, 42);
        this.Linea6.TabIndex = 433;
        this.Linea6.Visible = false;
        // 
        // Linea1
        // 
        this.Linea1.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Linea1.BackColor = System.Drawing.Color.SpringGreen;
        this.Linea1.Cursor = System.Windows.Forms.Cursors.Default;
        this.Linea1.Location = new System.Drawing.Point(256, 320);
        this.Linea1.Name = "Linea1";
        this.Linea1.Size = new System.Drawing.Size(43, 42);
        this.Linea1.TabIndex = 432;
        this.Linea1.Visible = false;
        // 
        // TextBox10
        // 
        this.TextBox10.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox10.Location = new System.Drawing.Point(128, 248);
        this.TextBox10.MaxLength = 80;
        this.TextBox10.Name = "TextBox10";
        this.TextBox10.Size = new System.Drawing.Size(241, 20);
        this.TextBox10.TabIndex = 9;
        this.TextBox10.Text = "TEXTBOX10";
        // 
        // TextBox9
        // 
        this.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox9.Location = new System.Drawing.Point(17, 248);
        this.TextBox9.MaxLength = 25;
        this.TextBox9.Name = "TextBox9";
        this.TextBox9.Size = new System.Drawing.Size(112, 20);
        this.TextBox9.TabIndex = 8;
        this.TextBox9.Text = "TEXTBOX9";
        // 
        // TextBox2
        // 
        this.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox2.Location = new System.Drawing.Point(152, 32);
        this.TextBox2.MaxLength = 10;
        this.TextBox2.Name = "TextBox2";
        this.TextBox2.Size = new System.Drawing.Size(104, 20);
        this.TextBox2.TabIndex = 1;
        this.TextBox2.Text = "TEXTBOX2";
        // 
        // Volcar2
        // 
        this.Volcar2.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke;
        this.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Volcar2.Image = (System.Drawing.Image)resources.GetObject("Volcar2.Image");
        this.Volcar2.Location = new System.Drawing.Point(696, 272);
        this.Volcar2.Name = "Volcar2";
        this.Volcar2.Size = new System.Drawing.Size(25, 25);
        this.Volcar2.TabIndex = 415;
        this.Volcar2.TabStop = false;
        this.ToolTip1.SetToolTip(this.Volcar2, "Agregar detalle");
        // 
        // Nuevo1
        // 
        this.Nuevo1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Nuevo1.BackColor = System.Drawing.Color.WhiteSmoke;
        this.Nuevo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Nuevo1.Image = (System.Drawing.Image)resources.GetObject("Nuevo1.Image");
        this.Nuevo1.Location = new System.Drawing.Point(696, 248);
        this.Nuevo1.Name = "Nuevo1";
        this.Nuevo1.Size = new System.Drawing.Size(25, 25);
        this.Nuevo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
        this.Nuevo1.TabIndex = 408;
        this.Nuevo1.TabStop = false;
        this.ToolTip1.SetToolTip(this.Nuevo1, "Nuevo Detalle");
        // 
        // Nuevo2
        // 
        this.Nuevo2.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Nuevo2.BackColor = System.Drawing.Color.WhiteSmoke;
        this.Nuevo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Nuevo2.Image = (System.Drawing.Image)resources.GetObject("Nuevo2.Image");
        this.Nuevo2.Location = new System.Drawing.Point(696, 248);
        this.Nuevo2.Name = "Nuevo2";
        this.Nuevo2.Size = new System.Drawing.Size(25, 25);
        this.Nuevo2.TabIndex = 410;
        this.Nuevo2.TabStop = false;
        this.Nuevo2.Visible = false;
        // 
        // Volcar1
        // 
        this.Volcar1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke;
        this.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Volcar1.Image = (System.Drawing.Image)resources.GetObject("Volcar1.Image");
        this.Volcar1.Location = new System.Drawing.Point(696, 272);
        this.Volcar1.Name = "Volcar1";
        this.Volcar1.Size = new System.Drawing.Size(25, 25);
        this.Volcar1.TabIndex = 414;
        this.Volcar1.TabStop = false;
        // 
        // Copiar2
        // 
        this.Copiar2.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Copiar2.BackColor = System.Drawing.Color.WhiteSmoke;
        this.Copiar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Copiar2.Image = (System.Drawing.Image)resources.GetObject("Copiar2.Image");
        this.Copiar2.Location = new System.Drawing.Point(696, 320);
        this.Copiar2.Name = "Copiar2";
        this.Copiar2.Size = new System.Drawing.Size(25, 25);
        this.Copiar2.TabIndex = 413;
        this.Copiar2.TabStop = false;
        // 
        // Zoom2
        // 
        this.Zoom2.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Zoom2.BackColor = System.Drawing.Color.WhiteSmoke;
        this.Zoom2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Zoom2.Image = (System.Drawing.Image)resources.GetObject("Zoom2.Image");
        this.Zoom2.Location = new System.Drawing.Point(696, 296);
        this.Zoom2.Name = "Zoom2";
        this.Zoom2.Size = new System.Drawing.Size(25, 25);
        this.Zoom2.TabIndex = 411;
        this.Zoom2.TabStop = false;
        this.ToolTip1.SetToolTip(this.Zoom2, "Buscar Productos");
        // 
        // Copiar1
        // 
        this.Copiar1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Copiar1.BackColor = System.Drawing.Color.WhiteSmoke;
        this.Copiar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Copiar1.Image = (System.Drawing.Image)resources.GetObject("Copiar1.Image");
        this.Copiar1.Location = new System.Drawing.Point(696, 320);
        this.Copiar1.Name = "Copiar1";
        this.Copiar1.Size = new System.Drawing.Size(25, 25);
        this.Copiar1.TabIndex = 412;
        this.Copiar1.TabStop = false;
        // 
        // Zoom1
        // 
        this.Zoom1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Zoom1.BackColor = System.Drawing.Color.WhiteSmoke;
        this.Zoom1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Zoom1.Image = (System.Drawing.Image)resources.GetObject("Zoom1.Image");
        this.Zoom1.Location = new System.Drawing.Point(696, 296);
        this.Zoom1.Name = "Zoom1";
        this.Zoom1.Size = new System.Drawing.Size(25, 25);
        this.Zoom1.TabIndex = 409;
        this.Zoom1.TabStop = false;
        // 
        // Label19
        // 
        this.Label19.BackColor = System.Drawing.Color.Transparent;
        this.Label19.Location = new System.Drawing.Point(264, 32);
        this.Label19.Name = "Label19";
        this.Label19.Size = new System.Drawing.Size(360, 23);
        this.Label19.TabIndex = 35;
        this.Label19.Text = "Label19";
        this.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // Label14
        // 
        this.Label14.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Label14.BackColor = System.Drawing.Color.Transparent;
        this.Label14.Location = new System.Drawing.Point(384, 417);
        this.Label14.Name = "Label14";
        this.Label14.Size = new System.Drawing.Size(128, 23);
        this.Label14.TabIndex = 17;
        this.Label14.Text = "subtotal";
        this.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Borrar2
        // 
        this.Borrar2.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke;
        this.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Borrar2.Image = (System.Drawing.Image)resources.GetObject("Borrar2.Image");
        this.Borrar2.Location = new System.Drawing.Point(696, 344);
        this.Borrar2.Name = "Borrar2";
        this.Borrar2.Size = new System.Drawing.Size(25, 25);
        this.Borrar2.TabIndex = 417;
        this.Borrar2.TabStop = false;
        this.ToolTip1.SetToolTip(this.Borrar2, "Eliminar Detalle");
        // 
        // Borrar1
        // 
        this.Borrar1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke;
        this.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Borrar1.Image = (System.Drawing.Image)resources.GetObject("Borrar1.Image");
        this.Borrar1.Location = new System.Drawing.Point(696, 344);
        this.Borrar1.Name = "Borrar1";
        this.Borrar1.Size = new System.Drawing.Size(25, 24);
        this.Borrar1.TabIndex = 416;
        this.Borrar1.TabStop = false;
        // 
        // Linea2
        // 
        this.Linea2.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Linea2.BackColor = System.Drawing.Color.SpringGreen;
        this.Linea2.Cursor = System.Windows.Forms.Cursors.Default;
        this.Linea2.Location = new System.Drawing.Point(96, 320);
        this.Linea2.Name = "Linea2";
        this.Linea2.Size = new System.Drawing.Size(43, 42);
        this.Linea2.TabIndex = 447;
        this.Linea2.Visible = false;
        // 
        // dgDetalle
        // 
        this.dgDetalle.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.dgDetalle.DataMember = "";
        this.dgDetalle.FlatMode = true;
        this.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText;
        this.dgDetalle.Location = new System.Drawing.Point(17, 248);
        this.dgDetalle.Name = "dgDetalle";
        this.dgDetalle.Size = new System.Drawing.Size(681, 168);
        this.dgDetalle.TabIndex = 425;
        // 
        // txtFocus
        // 
        this.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.txtFocus.Location = new System.Drawing.Point(512, 264);
        this.txtFocus.Name = "txtFocus";
        this.txtFocus.Size = new System.Drawing.Size(152, 20);
        this.txtFocus.TabIndex = 407;
        this.txtFocus.Text = "txtFocus";
        // 
        // Label20
        // 
        this.Label20.BackColor = System.Drawing.Color.Transparent;
        this.Label20.Location = new System.Drawing.Point(264, 80);
        this.Label20.Name = "Label20";
        this.Label20.Size = new System.Drawing.Size(352, 23);
        this.Label20.TabIndex = 36;
        this.Label20.Text = "Label20";
        this.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // Panel6
        // 
        this.Panel6.Anchor = System.Windows.Forms.AnchorStyles.None;
        this.Panel6.BackColor = System.Drawing.Color.Transparent;
        this.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Panel6.Controls.Add(this.pbEliminarTarjetas);
        this.Panel6.Controls.Add(this.Label52);
        this.Panel6.Controls.Add(this.Button2);
        this.Panel6.Controls.Add(this.Button1);
        this.Panel6.Controls.Add(this.TextBox20);
        this.Panel6.Controls.Add(this.TextBox5);
        this.Panel6.Controls.Add(this.Label51);
        this.Panel6.Controls.Add(this.Label50);
        this.Panel6.Controls.Add(this.dgTarjeta);
        this.Panel6.Location = new System.Drawing.Point(104, 80);
        this.Panel6.Name = "Panel6";
        this.Panel6.Size = new System.Drawing.Size(424, 440);
        this.Panel6.TabIndex = 533;
        this.Panel6.Visible = false;
        // 
        // pbEliminarTarjetas
        // 
        this.pbEliminarTarjetas.Anchor = System.Windows.Forms.AnchorStyles.Top;
        this.pbEliminarTarjetas.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbEliminarTarjetas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbEliminarTarjetas.Image = (System.Drawing.Image)resources.GetObject("pbEliminarTarjetas.Image");
        this.pbEliminarTarjetas.Location = new System.Drawing.Point(391, 92);
        this.pbEliminarTarjetas.Name = "pbEliminarTarjetas";
        this.pbEliminarTarjetas.Size = new System.Drawing.Size(25, 25);
        this.pbEliminarTarjetas.TabIndex = 435;
        this.pbEliminarTarjetas.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbEliminarTarjetas, "Eliminar Detalle");
        // 
        // Label52
        // 
        this.Label52.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.Label52.Location = new System.Drawing.Point(8, 8);
        this.Label52.Name = "Label52";
        this.Label52.Size = new System.Drawing.Size(408, 23);
        this.Label52.TabIndex = 425;
        this.Label52.Text = "Generación de Codigos de Tarjetas";
        this.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // Button2
        // 
        this.Button2.Anchor = System.Windows.Forms.AnchorStyles.Top;
        this.Button2.BackColor = System.Drawing.Color.Transparent;
        this.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.Button2.Location = new System.Drawing.Point(240, 88);
        this.Button2.Name = "Button2";
        this.Button2.Size = new System.Drawing.Size(80, 23);
        this.Button2.TabIndex = 424;
        this.Button2.Text = "Cancelar";
        // 
        // Button1
        // 
        this.Button1.Anchor = System.Windows.Forms.AnchorStyles.Top;
        this.Button1.BackColor = System.Drawing.Color.Transparent;
        this.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.Button1.Location = new System.Drawing.Point(156, 88);
        this.Button1.Name = "Button1";
        this.Button1.Size = new System.Drawing.Size(81, 23);
        this.Button1.TabIndex = 423;
        this.Button1.Text = "Aceptar";
        // 
        // TextBox20
        // 
        this.TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox20.Location = new System.Drawing.Point(112, 56);
        this.TextBox20.MaxLength = 11;
        this.TextBox20.Name = "TextBox20";
        this.TextBox20.Size = new System.Drawing.Size(288, 20);
        this.TextBox20.TabIndex = 422;
        this.TextBox20.Text = "Textbox20";
        // 
        // TextBox5
        // 
        this.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox5.Location = new System.Drawing.Point(112, 32);
        this.TextBox5.MaxLength = 11;
        this.TextBox5.Name = "TextBox5";
        this.TextBox5.Size = new System.Drawing.Size(288, 20);
        this.TextBox5.TabIndex = 421;
        this.TextBox5.Text = "Textbox5";
        // 
        // Label51
        // 
        this.Label51.Location = new System.Drawing.Point(8, 56);
        this.Label51.Name = "Label51";
        this.Label51.Size = new System.Drawing.Size(104, 23);
        this.Label51.TabIndex = 21;
        this.Label51.Text = "Ultimo Número :";
        this.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label50
        // 
        this.Label50.Location = new System.Drawing.Point(8, 32);
        this.Label50.Name = "Label50";
        this.Label50.Size = new System.Drawing.Size(104, 23);
        this.Label50.TabIndex = 20;
        this.Label50.Text = "Primer Número :";
        this.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // dgTarjeta
        // 
        this.dgTarjeta.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom;
        this.dgTarjeta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.dgTarjeta.CaptionText = "Rango de TPY";
        this.dgTarjeta.DataMember = "";
        this.dgTarjeta.FlatMode = true;
        this.dgTarjeta.HeaderForeColor = System.Drawing.SystemColors.ControlText;
        this.dgTarjeta.Location = new System.Drawing.Point(9, 120);
        this.dgTarjeta.Name = "dgTarjeta";
        this.dgTarjeta.RowHeadersVisible = false;
        this.dgTarjeta.Size = new System.Drawing.Size(407, 304);
        this.dgTarjeta.TabIndex = 6;
        // 
        // Label18
        // 
        this.Label18.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Label18.BackColor = System.Drawing.Color.Transparent;
        this.Label18.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.Label18.Location = new System.Drawing.Point(442, 536);
        this.Label18.Name = "Label18";
        this.Label18.Size = new System.Drawing.Size(128, 23);
        this.Label18.TabIndex = 463;
        this.Label18.Text = "total factura";
        this.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label17
        // 
        this.Label17.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Label17.BackColor = System.Drawing.Color.Transparent;
        this.Label17.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.Label17.Location = new System.Drawing.Point(442, 512);
        this.Label17.Name = "Label17";
        this.Label17.Size = new System.Drawing.Size(128, 23);
        this.Label17.TabIndex = 462;
        this.Label17.Text = "iva";
        this.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label16
        // 
        this.Label16.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Label16.BackColor = System.Drawing.Color.Transparent;
        this.Label16.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.Label16.Location = new System.Drawing.Point(442, 488);
        this.Label16.Name = "Label16";
        this.Label16.Size = new System.Drawing.Size(128, 23);
        this.Label16.TabIndex = 461;
        this.Label16.Text = "descuento";
        this.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label15
        // 
        this.Label15.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Label15.BackColor = System.Drawing.Color.Transparent;
        this.Label15.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.Label15.Location = new System.Drawing.Point(442, 464);
        this.Label15.Name = "Label15";
        this.Label15.Size = new System.Drawing.Size(128, 23);
        this.Label15.TabIndex = 460;
        this.Label15.Text = "total";
        this.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TxtMoneda12
        // 
        this.TxtMoneda12.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda12.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda12.Location = new System.Drawing.Point(578, 536);
        this.TxtMoneda12.Name = "TxtMoneda12";
        this.TxtMoneda12.ReadOnly = true;
        this.TxtMoneda12.Size = new System.Drawing.Size(118, 20);
        this.TxtMoneda12.TabIndex = 459;
        this.TxtMoneda12.Text = "TxtMoneda12";
        this.TxtMoneda12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
        this.TxtMoneda12.TxtMonedaBase = "0";
        this.TxtMoneda12.TxtMonedaDecimales = null;
        // 
        // TxtMoneda11
        // 
        this.TxtMoneda11.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda11.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda11.Location = new System.Drawing.Point(578, 512);
        this.TxtMoneda11.Name = "TxtMoneda11";
        this.TxtMoneda11.ReadOnly = true;
        this.TxtMoneda11.Size = new System.Drawing.Size(118, 20);
        this.TxtMoneda11.TabIndex = 458;
        this.TxtMoneda11.Text = "TxtMoneda11";
        this.TxtMoneda11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
        this.TxtMoneda11.TxtMonedaBase = "0";
        this.TxtMoneda11.TxtMonedaDecimales = null;
        // 
        // TxtMoneda10
        // 
        this.TxtMoneda10.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda10.Location = new System.Drawing.Point(578, 489);
        this.TxtMoneda10.Name = "TxtMoneda10";
        this.TxtMoneda10.Size = new System.Drawing.Size(118, 20);
        this.TxtMoneda10.TabIndex = 457;
        this.TxtMoneda10.Text = "TxtMoneda10";
        this.TxtMoneda10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
        this.TxtMoneda10.TxtMonedaBase = "0";
        this.TxtMoneda10.TxtMonedaDecimales = null;
        // 
        // TxtMoneda9
        // 
        this.TxtMoneda9.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda9.Location = new System.Drawing.Point(578, 465);
        this.TxtMoneda9.Name = "TxtMoneda9";
        this.TxtMoneda9.ReadOnly = true;
        this.TxtMoneda9.Size = new System.Drawing.Size(118, 20);
        this.TxtMoneda9.TabIndex = 456;
        this.TxtMoneda9.Text = "TxtMoneda9";
        this.TxtMoneda9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
        this.TxtMoneda9.TxtMonedaBase = "0";
        this.TxtMoneda9.TxtMonedaDecimales = null;
        // 
        // cmdEliminar
        // 
        this.cmdEliminar.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdEliminar.BackColor = System.Drawing.Color.Transparent;
        this.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdEliminar.Image = (System.Drawing.Image)resources.GetObject("cmdEliminar.Image");
        this.cmdEliminar.Location = new System.Drawing.Point(3, 132);
        this.cmdEliminar.Name = "cmdEliminar";
        this.cmdEliminar.Size = new System.Drawing.Size(35, 35);
        this.cmdEliminar.TabIndex = 4;
        this.ToolTip1.SetToolTip(this.cmdEliminar, "Eliminar un Comprobante");
        // 
        // cmdNuevo
        // 
        this.cmdNuevo.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdNuevo.BackColor = System.Drawing.Color.Transparent;
        this.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdNuevo.Image = (System.Drawing.Image)resources.GetObject("cmdNuevo.Image");
        this.cmdNuevo.Location = new System.Drawing.Point(3, 4);
        this.cmdNuevo.Name = "cmdNuevo";
        this.cmdNuevo.Size = new System.Drawing.Size(35, 35);
        this.cmdNuevo.TabIndex = 0;
        this.ToolTip1.SetToolTip(this.cmdNuevo, "Crear un nuevo Comprobante");
        // 
        // cmdPrimero
        // 
        this.cmdPrimero.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdPrimero.BackColor = System.Drawing.Color.Transparent;
        this.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdPrimero.Location = new System.Drawing.Point(35, 4);
        this.cmdPrimero.Name = "cmdPrimero";
        this.cmdPrimero.Size = new System.Drawing.Size(35, 35);
        this.cmdPrimero.TabIndex = 5;
        this.cmdPrimero.Text = "<<";
        this.ToolTip1.SetToolTip(this.cmdPrimero, "Ir al primer registro");
        // 
        // cmdBuscar
        // 
        this.cmdBuscar.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdBuscar.BackColor = System.Drawing.Color.Transparent;
        this.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdBuscar.Image = (System.Drawing.Image)resources.GetObject("cmdBuscar.Image");
        this.cmdBuscar.Location = new System.Drawing.Point(35, 132);
        this.cmdBuscar.Name = "cmdBuscar";
        this.cmdBuscar.Size = new System.Drawing.Size(35, 35);
        this.cmdBuscar.TabIndex = 9;
        this.ToolTip1.SetToolTip(this.cmdBuscar, "Buscar Comprobante");
        // 
        // cmdCancelar
        // 
        this.cmdCancelar.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdCancelar.BackColor = System.Drawing.Color.Transparent;
        this.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdCancelar.Image = (System.Drawing.Image)resources.GetObject("cmdCancelar.Image");
        this.cmdCancelar.Location = new System.Drawing.Point(3, 100);
        this.cmdCancelar.Name = "cmdCancelar";
        this.cmdCancelar.Size = new System.Drawing.Size(35, 35);
        this.cmdCancelar.TabIndex = 3;
        this.ToolTip1.SetToolTip(this.cmdCancelar, "Cancelar la acción actual");
        // 
        // cmdGrabar
        // 
        this.cmdGrabar.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdGrabar.BackColor = System.Drawing.Color.Transparent;
        this.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdGrabar.Image = (System.Drawing.Image)resources.GetObject("cmdGrabar.Image");
        this.cmdGrabar.Location = new System.Drawing.Point(3, 68);
        this.cmdGrabar.Name = "cmdGrabar";
        this.cmdGrabar.Size = new System.Drawing.Size(35, 35);
        this.cmdGrabar.TabIndex = 2;
        this.cmdGrabar.Tag = "";
        this.ToolTip1.SetToolTip(this.cmdGrabar, "Grabar el Comprobante");
        // 
        // cmdModificar
        // 
        this.cmdModificar.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdModificar.BackColor = System.Drawing.Color.Transparent;
        this.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdModificar.Image = (System.Drawing.Image)resources.GetObject("cmdModificar.Image");
        this.cmdModificar.Location = new System.Drawing.Point(3, 36);
        this.cmdModificar.Name = "cmdModificar";
        this.cmdModificar.Size = new System.Drawing.Size(35, 35);
        this.cmdModificar.TabIndex = 1;
        this.ToolTip1.SetToolTip(this.cmdModificar, "Modificar un Comprobante");
        // 
        // cmdUltimo
        // 
        this.cmdUltimo.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdUltimo.BackColor = System.Drawing.Color.Transparent;
        this.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdUltimo.Location = new System.Drawing.Point(35, 100);
        this.cmdUltimo.Name = "cmdUltimo";
        this.cmdUltimo.Size = new System.Drawing.Size(35, 35);
        this.cmdUltimo.TabIndex = 8;
        this.cmdUltimo.Text = ">>";
        this.ToolTip1.SetToolTip(this.cmdUltimo, "Ir al últmo registro");
        // 
        // cmdSiguiente
        // 
        this.cmdSiguiente.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdSiguiente.BackColor = System.Drawing.Color.Transparent;
        this.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdSiguiente.Location = new System.Drawing.Point(35, 68);
        this.cmdSiguiente.Name = "cmdSiguiente";
        this.cmdSiguiente.Size = new System.Drawing.Size(35, 35);
        this.cmdSiguiente.TabIndex = 7;
        this.cmdSiguiente.Text = ">";
        this.ToolTip1.SetToolTip(this.cmdSiguiente, "Ir al registro siguiente");
        // 
        // cmdAnterior
        // 
        this.cmdAnterior.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdAnterior.BackColor = System.Drawing.Color.Transparent;
        this.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdAnterior.Location = new System.Drawing.Point(35, 36);
        this.cmdAnterior.Name = "cmdAnterior";
        this.cmdAnterior.Size = new System.Drawing.Size(35, 35);
        this.cmdAnterior.TabIndex = 6;
        this.cmdAnterior.Text = "<";
        this.ToolTip1.SetToolTip(this.cmdAnterior, "Ir al registro anterior");
        // 
        // pbActualizarOrdenCompra
        // 
        this.pbActualizarOrdenCompra.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbActualizarOrdenCompra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbActualizarOrdenCompra.Image = (System.Drawing.Image)resources.GetObject("pbActualizarOrdenCompra.Image");
        this.pbActualizarOrdenCompra.Location = new System.Drawing.Point(264, 32);
        this.pbActualizarOrdenCompra.Name = "pbActualizarOrdenCompra";
        this.pbActualizarOrdenCompra.Size = new System.Drawing.Size(25, 25);
        this.pbActualizarOrdenCompra.TabIndex = 416;
        this.pbActualizarOrdenCompra.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbActualizarOrdenCompra, "Agregar detalle");
        // 
        // pbEliminarOrdenCompra
        // 
        this.pbEliminarOrdenCompra.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbEliminarOrdenCompra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbEliminarOrdenCompra.Image = (System.Drawing.Image)resources.GetObject("pbEliminarOrdenCompra.Image");
        this.pbEliminarOrdenCompra.Location = new System.Drawing.Point(288, 32);
        this.pbEliminarOrdenCompra.Name = "pbEliminarOrdenCompra";
        this.pbEliminarOrdenCompra.Size = new System.Drawing.Size(25, 25);
        this.pbEliminarOrdenCompra.TabIndex = 418;
        this.pbEliminarOrdenCompra.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbEliminarOrdenCompra, "Eliminar Detalle");
        // 
        // pbEliminarGasto
        // 
        this.pbEliminarGasto.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbEliminarGasto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbEliminarGasto.Image = (System.Drawing.Image)resources.GetObject("pbEliminarGasto.Image");
        this.pbEliminarGasto.Location = new System.Drawing.Point(288, 104);
        this.pbEliminarGasto.Name = "pbEliminarGasto";
        this.pbEliminarGasto.Size = new System.Drawing.Size(25, 25);
        this.pbEliminarGasto.TabIndex = 418;
        this.pbEliminarGasto.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbEliminarGasto, "Eliminar Detalle");
        // 
        // pbActualizarGasto
        // 
        this.pbActualizarGasto.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbActualizarGasto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbActualizarGasto.Image = (System.Drawing.Image)resources.GetObject("pbActualizarGasto.Image");
        this.pbActualizarGasto.Location = new System.Drawing.Point(264, 104);
        this.pbActualizarGasto.Name = "pbActualizarGasto";
        this.pbActualizarGasto.Size = new System.Drawing.Size(25, 25);
        this.pbActualizarGasto.TabIndex = 416;
        this.pbActualizarGasto.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbActualizarGasto, "Agregar detalle");
        // 
        // pbEliminarPorcentaje
        // 
        this.pbEliminarPorcentaje.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbEliminarPorcentaje.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbEliminarPorcentaje.Image = (System.Drawing.Image)resources.GetObject("pbEliminarPorcentaje.Image");
        this.pbEliminarPorcentaje.Location = new System.Drawing.Point(288, 32);
        this.pbEliminarPorcentaje.Name = "pbEliminarPorcentaje";
        this.pbEliminarPorcentaje.Size = new System.Drawing.Size(25, 25);
        this.pbEliminarPorcentaje.TabIndex = 418;
        this.pbEliminarPorcentaje.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbEliminarPorcentaje, "Eliminar Detalle");
        // 
        // pbActualizarPorcentaje
        // 
        this.pbActualizarPorcentaje.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbActualizarPorcentaje.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbActualizarPorcentaje.Image = (System.Drawing.Image)resources.GetObject("pbActualizarPorcentaje.Image");
        this.pbActualizarPorcentaje.Location = new System.Drawing.Point(264, 32);
        this.pbActualizarPorcentaje.Name = "pbActualizarPorcentaje";
        this.pbActualizarPorcentaje.Size = new System.Drawing.Size(25, 25);
        this.pbActualizarPorcentaje.TabIndex = 416;
        this.pbActualizarPorcentaje.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbActualizarPorcentaje, "Agregar detalle");
        // 
        // cmdConsulta
        // 
        this.cmdConsulta.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdConsulta.BackColor = System.Drawing.Color.Transparent;
        this.cmdConsulta.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdConsulta.Image = (System.Drawing.Image)resources.GetObject("cmdConsulta.Image");
        this.cmdConsulta.Location = new System.Drawing.Point(37, 176);
        this.cmdConsulta.Name = "cmdConsulta";
        this.cmdConsulta.Size = new System.Drawing.Size(35, 35);
        this.cmdConsulta.TabIndex = 416;
        this.ToolTip1.SetToolTip(this.cmdConsulta, "Buscar Comprobante");
        // 
        // pbEliminarDsn
        // 
        this.pbEliminarDsn.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.pbEliminarDsn.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbEliminarDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbEliminarDsn.Image = (System.Drawing.Image)resources.GetObject("pbEliminarDsn.Image");
        this.pbEliminarDsn.Location = new System.Drawing.Point(374, 72);
        this.pbEliminarDsn.Name = "pbEliminarDsn";
        this.pbEliminarDsn.Size = new System.Drawing.Size(25, 25);
        this.pbEliminarDsn.TabIndex = 434;
        this.pbEliminarDsn.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbEliminarDsn, "Eliminar Detalle");
        // 
        // pbAgregarDsn
        // 
        this.pbAgregarDsn.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.pbAgregarDsn.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbAgregarDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbAgregarDsn.Image = (System.Drawing.Image)resources.GetObject("pbAgregarDsn.Image");
        this.pbAgregarDsn.Location = new System.Drawing.Point(374, 48);
        this.pbAgregarDsn.Name = "pbAgregarDsn";
        this.pbAgregarDsn.Size = new System.Drawing.Size(25, 25);
        this.pbAgregarDsn.TabIndex = 433;
        this.pbAgregarDsn.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbAgregarDsn, "Agregar detalle");
        // 
        // pbEliminarSimcard
        // 
        this.pbEliminarSimcard.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.pbEliminarSimcard.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbEliminarSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbEliminarSimcard.Image = (System.Drawing.Image)resources.GetObject("pbEliminarSimcard.Image");
        this.pbEliminarSimcard.Location = new System.Drawing.Point(376, 72);
        this.pbEliminarSimcard.Name = "pbEliminarSimcard";
        this.pbEliminarSimcard.Size = new System.Drawing.Size(25, 25);
        this.pbEliminarSimcard.TabIndex = 434;
        this.pbEliminarSimcard.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbEliminarSimcard, "Eliminar Detalle");
        // 
        // pbAgregarSimcard
        // 
        this.pbAgregarSimcard.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.pbAgregarSimcard.BackColor = System.Drawing.Color.WhiteSmoke;
        this.pbAgregarSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.pbAgregarSimcard.Image = (System.Drawing.Image)resources.GetObject("pbAgregarSimcard.Image");
        this.pbAgregarSimcard.Location = new System.Drawing.Point(376, 48);
        this.pbAgregarSimcard.Name = "pbAgregarSimcard";
        this.pbAgregarSimcard.Size = new System.Drawing.Size(25, 25);
        this.pbAgregarSimcard.TabIndex = 433;
        this.pbAgregarSimcard.TabStop = false;
        this.ToolTip1.SetToolTip(this.pbAgregarSimcard, "Agregar detalle");
        // 
        // cmdImprimir
        // 
        this.cmdImprimir.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdImprimir.BackColor = System.Drawing.Color.Transparent;
        this.cmdImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdImprimir.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.cmdImprimir.Location = new System.Drawing.Point(659, 179);
        this.cmdImprimir.Name = "cmdImprimir";
        this.cmdImprimir.Size = new System.Drawing.Size(35, 35);
        this.cmdImprimir.TabIndex = 586;
        this.cmdImprimir.Text = "I";
        this.ToolTip1.SetToolTip(this.cmdImprimir, "Imprimir Comprobante");
        // 
        // cmdImprimirRetencion
        // 
        this.cmdImprimirRetencion.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.cmdImprimirRetencion.BackColor = System.Drawing.Color.Transparent;
        this.cmdImprimirRetencion.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdImprimirRetencion.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.cmdImprimirRetencion.Location = new System.Drawing.Point(693, 179);
        this.cmdImprimirRetencion.Name = "cmdImprimirRetencion";
        this.cmdImprimirRetencion.Size = new System.Drawing.Size(35, 35);
        this.cmdImprimirRetencion.TabIndex = 587;
        this.cmdImprimirRetencion.Text = "R";
        this.ToolTip1.SetToolTip(this.cmdImprimirRetencion, "Imprimir Retención");
        // 
        // TopLeftColor
        // 
        this.TopLeftColor.Color = System.Drawing.Color.Ivory;
        this.TopLeftColor.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
        this.TopLeftColor.ForeColor = System.Drawing.Color.Cyan;
        this.TopLeftColor.Location = new System.Drawing.Point(0, 0);
        this.TopLeftColor.Name = "TopLeftColor";
        this.TopLeftColor.Size = new System.Drawing.Size(12, 12);
        this.TopLeftColor.TabIndex = 2;
        this.TopLeftColor.Text = "ColorPicker1";
        this.TopLeftColor.TextDisplayed = false;
        // 
        // BottomRightColor
        // 
        this.BottomRightColor.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.BottomRightColor.Color = System.Drawing.Color.DarkSeaGreen;
        this.BottomRightColor.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
        this.BottomRightColor.Location = new System.Drawing.Point(727, 597);
        this.BottomRightColor.Name = "BottomRightColor";
        this.BottomRightColor.Size = new System.Drawing.Size(12, 12);
        this.BottomRightColor.TabIndex = 1;
        this.BottomRightColor.Text = "ColorPicker1";
        this.BottomRightColor.TextDisplayed = false;
        // 
        // Panel1
        // 
        this.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom;
        this.Panel1.BackColor = System.Drawing.Color.Transparent;
        this.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Panel1.Controls.Add(this.Fecha2);
        this.Panel1.Controls.Add(this.TextBox25);
        this.Panel1.Controls.Add(this.TxtMoneda16);
        this.Panel1.Controls.Add(this.NumericUpDown1);
        this.Panel1.Controls.Add(this.TxtMoneda14);
        this.Panel1.Controls.Add(this.TxtMoneda13);
        this.Panel1.Controls.Add(this.btCancelar);
        this.Panel1.Controls.Add(this.btAceptar);
        this.Panel1.Controls.Add(this.Label27);
        this.Panel1.Controls.Add(this.Label26);
        this.Panel1.Controls.Add(this.Label25);
        this.Panel1.Controls.Add(this.Label24);
        this.Panel1.Controls.Add(this.DgCuotas);
        this.Panel1.Controls.Add(this.Label23);
        this.Panel1.Controls.Add(this.Label22);
        this.Panel1.Controls.Add(this.textfocus2);
        this.Panel1.Location = new System.Drawing.Point(204, 240);
        this.Panel1.Name = "Panel1";
        this.Panel1.Size = new System.Drawing.Size(336, 287);
        this.Panel1.TabIndex = 446;
        // 
        // Fecha2
        // 
        this.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Fecha2.FechaDate = new System.DateTime(1900, 1, 1, 0, 0, 0, 0);
        this.Fecha2.Location = new System.Drawing.Point(120, 32);
        this.Fecha2.MaxLength = 10;
        this.Fecha2.Name = "Fecha2";
        this.Fecha2.Size = new System.Drawing.Size(80, 20);
        this.Fecha2.TabIndex = 532;
        this.Fecha2.Text = "Fecha2";
        // 
        // TextBox25
        // 
        this.TextBox25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox25.Location = new System.Drawing.Point(217, 88);
        this.TextBox25.Name = "TextBox25";
        this.TextBox25.Size = new System.Drawing.Size(98, 20);
        this.TextBox25.TabIndex = 9;
        this.TextBox25.Text = "TextBox25";
        // 
        // TxtMoneda16
        // 
        this.TxtMoneda16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda16.Location = new System.Drawing.Point(11, 88);
        this.TxtMoneda16.Name = "TxtMoneda16";
        this.TxtMoneda16.ReadOnly = true;
        this.TxtMoneda16.Size = new System.Drawing.Size(88, 20);
        this.TxtMoneda16.TabIndex = 464;
        this.TxtMoneda16.Text = "TxtMoneda16";
        this.TxtMoneda16.TxtMonedaBase = "0";
        this.TxtMoneda16.TxtMonedaDecimales = null;
        // 
        // NumericUpDown1
        // 
        this.NumericUpDown1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.NumericUpDown1.Location = new System.Drawing.Point(120, 8);
        this.NumericUpDown1.Name = "NumericUpDown1";
        this.NumericUpDown1.Size = new System.Drawing.Size(40, 20);
        this.NumericUpDown1.TabIndex = 463;
        // 
        // TxtMoneda14
        // 
        this.TxtMoneda14.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda14.Location = new System.Drawing.Point(98, 216);
        this.TxtMoneda14.Name = "TxtMoneda14";
        this.TxtMoneda14.ReadOnly = true;
        this.TxtMoneda14.Size = new System.Drawing.Size(120, 20);
        this.TxtMoneda14.TabIndex = 461;
        this.TxtMoneda14.Text = "TxtMoneda14";
        this.TxtMoneda14.TxtMonedaBase = "0";
        this.TxtMoneda14.TxtMonedaDecimales = null;
        // 
        // TxtMoneda13
        // 
        this.TxtMoneda13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda13.Location = new System.Drawing.Point(98, 88);
        this.TxtMoneda13.Name = "TxtMoneda13";
        this.TxtMoneda13.Size = new System.Drawing.Size(120, 20);
        this.TxtMoneda13.TabIndex = 460;
        this.TxtMoneda13.Text = "TxtMoneda13";
        this.TxtMoneda13.TxtMonedaBase = "0";
        this.TxtMoneda13.TxtMonedaDecimales = null;
        // 
        // btCancelar
        // 
        this.btCancelar.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.btCancelar.Location = new System.Drawing.Point(164, 248);
        this.btCancelar.Name = "btCancelar";
        this.btCancelar.TabIndex = 15;
        this.btCancelar.Text = "Cancelar";
        // 
        // btAceptar
        // 
        this.btAceptar.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.btAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.btAceptar.Location = new System.Drawing.Point(90, 248);
        this.btAceptar.Name = "btAceptar";
        this.btAceptar.TabIndex = 14;
        this.btAceptar.Text = "Aceptar";
        // 
        // Label27
        // 
        this.Label27.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.Label27.Location = new System.Drawing.Point(16, 216);
        this.Label27.Name = "Label27";
        this.Label27.Size = new System.Drawing.Size(72, 23);
        this.Label27.TabIndex = 12;
        this.Label27.Text = "total";
        this.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label26
        // 
        this.Label26.Location = new System.Drawing.Point(217, 72);
        this.Label26.Name = "Label26";
        this.Label26.Size = new System.Drawing.Size(100, 16);
        this.Label26.TabIndex = 11;
        this.Label26.Text = "vencimiento";
        // 
        // Label25
        // 
        this.Label25.Location = new System.Drawing.Point(98, 72);
        this.Label25.Name = "Label25";
        this.Label25.Size = new System.Drawing.Size(100, 16);
        this.Label25.TabIndex = 10;
        this.Label25.Text = "importe";
        // 
        // Label24
        // 
        this.Label24.Location = new System.Drawing.Point(11, 72);
        this.Label24.Name = "Label24";
        this.Label24.Size = new System.Drawing.Size(56, 16);
        this.Label24.TabIndex = 6;
        this.Label24.Text = "cuota";
        // 
        // DgCuotas
        // 
        this.DgCuotas.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom;
        this.DgCuotas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.DgCuotas.DataMember = "";
        this.DgCuotas.FlatMode = true;
        this.DgCuotas.HeaderForeColor = System.Drawing.SystemColors.ControlText;
        this.DgCuotas.Location = new System.Drawing.Point(11, 88);
        this.DgCuotas.Name = "DgCuotas";
        this.DgCuotas.RowHeadersVisible = false;
        this.DgCuotas.Size = new System.Drawing.Size(304, 120);
        this.DgCuotas.TabIndex = 4;
        // 
        // Label23
        // 
        this.Label23.Location = new System.Drawing.Point(8, 32);
        this.Label23.Name = "Label23";
        this.Label23.Size = new System.Drawing.Size(104, 23);
        this.Label23.TabIndex = 1;
        this.Label23.Text = "Primer Vcto.";
        this.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label22
        // 
        this.Label22.Location = new System.Drawing.Point(8, 8);
        this.Label22.Name = "Label22";
        this.Label22.Size = new System.Drawing.Size(104, 23);
        this.Label22.TabIndex = 0;
        this.Label22.Text = "Nro.Cuotas";
        this.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // textfocus2
        // 
        this.textfocus2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.textfocus2.Location = new System.Drawing.Point(192, 144);
        this.textfocus2.Name = "textfocus2";
        this.textfocus2.Size = new System.Drawing.Size(72, 20);
        this.textfocus2.TabIndex = 2;
        this.textfocus2.Text = "textfocus2";
        // 
        // RadioButton1
        // 
        this.RadioButton1.BackColor = System.Drawing.Color.Transparent;
        this.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        this.RadioButton1.Location = new System.Drawing.Point(8, 16);
        this.RadioButton1.Name = "RadioButton1";
        this.RadioButton1.TabIndex = 446;
        this.RadioButton1.Text = "RadioButton1";
        // 
        // GroupBox4
        // 
        this.GroupBox4.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
        this.GroupBox4.BackColor = System.Drawing.Color.Transparent;
        this.GroupBox4.Controls.Add(this.RadioButton1);
        this.GroupBox4.Controls.Add(this.RadioButton2);
        this.GroupBox4.Location = new System.Drawing.Point(8, 520);
        this.GroupBox4.Name = "GroupBox4";
        this.GroupBox4.Size = new System.Drawing.Size(240, 80);
        this.GroupBox4.TabIndex = 445;
        this.GroupBox4.TabStop = false;
        this.GroupBox4.Text = "Modalidad de Pago";
        // 
        // RadioButton2
        // 
        this.RadioButton2.BackColor = System.Drawing.Color.Transparent;
        this.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        this.RadioButton2.Location = new System.Drawing.Point(8, 40);
        this.RadioButton2.Name = "RadioButton2";
        this.RadioButton2.Size = new System.Drawing.Size(120, 24);
        this.RadioButton2.TabIndex = 447;
        this.RadioButton2.Text = "RadioButton2";
        // 
        // Panel2
        // 
        this.Panel2.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Panel2.BackColor = System.Drawing.Color.Transparent;
        this.Panel2.Controls.Add(this.cmdNuevo);
        this.Panel2.Controls.Add(this.cmdGrabar);
        this.Panel2.Controls.Add(this.cmdModificar);
        this.Panel2.Controls.Add(this.cmdConsulta);
        this.Panel2.Controls.Add(this.cmdEliminar);
        this.Panel2.Controls.Add(this.cmdPrimero);
        this.Panel2.Controls.Add(this.cmdBuscar);
        this.Panel2.Controls.Add(this.cmdCancelar);
        this.Panel2.Controls.Add(this.cmdUltimo);
        this.Panel2.Controls.Add(this.cmdSiguiente);
        this.Panel2.Controls.Add(this.cmdAnterior);
        this.Panel2.Location = new System.Drawing.Point(656, 8);
        this.Panel2.Name = "Panel2";
        this.Panel2.Size = new System.Drawing.Size(72, 170);
        this.Panel2.TabIndex = 0;
        // 
        // Label32
        // 
        this.Label32.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.Label32.BackColor = System.Drawing.Color.Transparent;
        this.Label32.Location = new System.Drawing.Point(248, 480);
        this.Label32.Name = "Label32";
        this.Label32.Size = new System.Drawing.Size(200, 20);
        this.Label32.TabIndex = 521;
        this.Label32.Text = "Label32";
        // 
        // TextBox12
        // 
        this.TextBox12.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
        this.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox12.Location = new System.Drawing.Point(152, 480);
        this.TextBox12.MaxLength = 9;
        this.TextBox12.Name = "TextBox12";
        this.TextBox12.Size = new System.Drawing.Size(88, 20);
        this.TextBox12.TabIndex = 517;
        this.TextBox12.Text = "TEXTBOX12";
        // 
        // TextBox11
        // 
        this.TextBox11.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
        this.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox11.Location = new System.Drawing.Point(152, 456);
        this.TextBox11.MaxLength = 10;
        this.TextBox11.Name = "TextBox11";
        this.TextBox11.Size = new System.Drawing.Size(88, 20);
        this.TextBox11.TabIndex = 516;
        this.TextBox11.Text = "TEXTBOX11";
        // 
        // Label34
        // 
        this.Label34.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
        this.Label34.BackColor = System.Drawing.Color.Transparent;
        this.Label34.Location = new System.Drawing.Point(8, 480);
        this.Label34.Name = "Label34";
        this.Label34.Size = new System.Drawing.Size(136, 20);
        this.Label34.TabIndex = 520;
        this.Label34.Text = "Label34";
        this.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label35
        // 
        this.Label35.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.Label35.BackColor = System.Drawing.Color.Transparent;
        this.Label35.Location = new System.Drawing.Point(248, 456);
        this.Label35.Name = "Label35";
        this.Label35.Size = new System.Drawing.Size(200, 20);
        this.Label35.TabIndex = 519;
        this.Label35.Text = "Label35";
        // 
        // Label36
        // 
        this.Label36.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
        this.Label36.BackColor = System.Drawing.Color.Transparent;
        this.Label36.Location = new System.Drawing.Point(8, 456);
        this.Label36.Name = "Label36";
        this.Label36.Size = new System.Drawing.Size(136, 20);
        this.Label36.TabIndex = 518;
        this.Label36.Text = "Label36";
        this.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox13
        // 
        this.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox13.Location = new System.Drawing.Point(328, 504);
        this.TextBox13.MaxLength = 10;
        this.TextBox13.Name = "TextBox13";
        this.TextBox13.Size = new System.Drawing.Size(88, 20);
        this.TextBox13.TabIndex = 522;
        this.TextBox13.Text = "TEXTBOX13";
        // 
        // Panel3
        // 
        this.Panel3.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom;
        this.Panel3.BackColor = System.Drawing.Color.Transparent;
        this.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Panel3.Controls.Add(this.TextBox15);
        this.Panel3.Controls.Add(this.Label40);
        this.Panel3.Controls.Add(this.pbEliminarOrdenCompra);
        this.Panel3.Controls.Add(this.pbActualizarOrdenCompra);
        this.Panel3.Controls.Add(this.Label37);
        this.Panel3.Controls.Add(this.TextBox14);
        this.Panel3.Controls.Add(this.cmdCancelarOrden);
        this.Panel3.Controls.Add(this.cmdAceptarOrden);
        this.Panel3.Controls.Add(this.dgOrdenCompra);
        this.Panel3.Location = new System.Drawing.Point(204, 304);
        this.Panel3.Name = "Panel3";
        this.Panel3.Size = new System.Drawing.Size(328, 216);
        this.Panel3.TabIndex = 525;
        // 
        // TextBox15
        // 
        this.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox15.Location = new System.Drawing.Point(120, 32);
        this.TextBox15.MaxLength = 25;
        this.TextBox15.Name = "TextBox15";
        this.TextBox15.TabIndex = 420;
        this.TextBox15.Text = "TEXTBOX15";
        // 
        // Label40
        // 
        this.Label40.Location = new System.Drawing.Point(8, 8);
        this.Label40.Name = "Label40";
        this.Label40.Size = new System.Drawing.Size(104, 23);
        this.Label40.TabIndex = 419;
        this.Label40.Text = "Comprobante";
        this.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label37
        // 
        this.Label37.Location = new System.Drawing.Point(8, 32);
        this.Label37.Name = "Label37";
        this.Label37.Size = new System.Drawing.Size(104, 23);
        this.Label37.TabIndex = 19;
        this.Label37.Text = "Nro Orden";
        this.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox14
        // 
        this.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox14.Location = new System.Drawing.Point(120, 8);
        this.TextBox14.MaxLength = 5;
        this.TextBox14.Name = "TextBox14";
        this.TextBox14.Size = new System.Drawing.Size(56, 20);
        this.TextBox14.TabIndex = 18;
        this.TextBox14.Text = "TEXTBOX14";
        // 
        // cmdCancelarOrden
        // 
        this.cmdCancelarOrden.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.cmdCancelarOrden.BackColor = System.Drawing.Color.Transparent;
        this.cmdCancelarOrden.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdCancelarOrden.Location = new System.Drawing.Point(163, 182);
        this.cmdCancelarOrden.Name = "cmdCancelarOrden";
        this.cmdCancelarOrden.Size = new System.Drawing.Size(73, 23);
        this.cmdCancelarOrden.TabIndex = 17;
        this.cmdCancelarOrden.Text = "Cancelar";
        // 
        // cmdAceptarOrden
        // 
        this.cmdAceptarOrden.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.cmdAceptarOrden.BackColor = System.Drawing.Color.Transparent;
        this.cmdAceptarOrden.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdAceptarOrden.Location = new System.Drawing.Point(91, 182);
        this.cmdAceptarOrden.Name = "cmdAceptarOrden";
        this.cmdAceptarOrden.Size = new System.Drawing.Size(73, 23);
        this.cmdAceptarOrden.TabIndex = 16;
        this.cmdAceptarOrden.Text = "Aceptar";
        // 
        // dgOrdenCompra
        // 
        this.dgOrdenCompra.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom;
        this.dgOrdenCompra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.dgOrdenCompra.DataMember = "";
        this.dgOrdenCompra.FlatMode = true;
        this.dgOrdenCompra.HeaderForeColor = System.Drawing.SystemColors.ControlText;
        this.dgOrdenCompra.Location = new System.Drawing.Point(12, 64);
        this.dgOrdenCompra.Name = "dgOrdenCompra";
        this.dgOrdenCompra.PreferredColumnWidth = 7;
        this.dgOrdenCompra.RowHeadersVisible = false;
        this.dgOrdenCompra.Size = new System.Drawing.Size(304, 112);
        this.dgOrdenCompra.TabIndex = 5;
        // 
        // Panel4
        // 
        this.Panel4.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom;
        this.Panel4.BackColor = System.Drawing.Color.Transparent;
        this.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Panel4.Controls.Add(this.Label45);
        this.Panel4.Controls.Add(this.TxtMoneda21);
        this.Panel4.Controls.Add(this.Label44);
        this.Panel4.Controls.Add(this.TxtMoneda19);
        this.Panel4.Controls.Add(this.Label43);
        this.Panel4.Controls.Add(this.Label42);
        this.Panel4.Controls.Add(this.TxtMoneda18);
        this.Panel4.Controls.Add(this.TextBox17);
        this.Panel4.Controls.Add(this.Label39);
        this.Panel4.Controls.Add(this.TextBox16);
        this.Panel4.Controls.Add(this.pbEliminarGasto);
        this.Panel4.Controls.Add(this.pbActualizarGasto);
        this.Panel4.Controls.Add(this.Label38);
        this.Panel4.Controls.Add(this.cmdCancelarGasto);
        this.Panel4.Controls.Add(this.cmdAceptarGasto);
        this.Panel4.Controls.Add(this.dgGastoCompra);
        this.Panel4.Controls.Add(this.Label41);
        this.Panel4.Location = new System.Drawing.Point(212, 120);
        this.Panel4.Name = "Panel4";
        this.Panel4.Size = new System.Drawing.Size(328, 287);
        this.Panel4.TabIndex = 526;
        // 
        // Label45
        // 
        this.Label45.BackColor = System.Drawing.Color.Transparent;
        this.Label45.Location = new System.Drawing.Point(152, 32);
        this.Label45.Name = "Label45";
        this.Label45.Size = new System.Drawing.Size(168, 23);
        this.Label45.TabIndex = 455;
        this.Label45.Text = "Label45";
        this.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // TxtMoneda21
        // 
        this.TxtMoneda21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TxtMoneda21.Location = new System.Drawing.Point(88, 104);
        this.TxtMoneda21.Name = "TxtMoneda21";
        this.TxtMoneda21.TabIndex = 454;
        this.TxtMoneda21.Text = "TXTMONEDA21";
        this.TxtMoneda21.TxtMonedaBase = "0";
        this.TxtMoneda21.TxtMonedaDecimales = null;
        // 
        // Label44
        // 
        this.Label44.BackColor = System.Drawing.Color.Transparent;
        this.Label44.Location = new System.Drawing.Point(0, 104);
        this.Label44.Name = "Label44";
        this.Label44.Size = new System.Drawing.Size(80, 23);
        this.Label44.TabIndex = 453;
        this.Label44.Text = "Importe";
        this.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TxtMoneda19
        // 
        this.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TxtMoneda19.Location = new System.Drawing.Point(88, 80);
        this.TxtMoneda19.Name = "TxtMoneda19";
        this.TxtMoneda19.TabIndex = 452;
        this.TxtMoneda19.Text = "TXTMONEDA19";
        this.TxtMoneda19.TxtMonedaBase = "0";
        this.TxtMoneda19.TxtMonedaDecimales = null;
        // 
        // Label43
        // 
        this.Label43.BackColor = System.Drawing.Color.Transparent;
        this.Label43.Location = new System.Drawing.Point(0, 80);
        this.Label43.Name = "Label43";
        this.Label43.Size = new System.Drawing.Size(80, 23);
        this.Label43.TabIndex = 451;
        this.Label43.Text = "Cotización2";
        this.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label42
        // 
        this.Label42.BackColor = System.Drawing.Color.Transparent;
        this.Label42.Location = new System.Drawing.Point(0, 56);
        this.Label42.Name = "Label42";
        this.Label42.Size = new System.Drawing.Size(80, 23);
        this.Label42.TabIndex = 449;
        this.Label42.Text = "Cotización1";
        this.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TxtMoneda18
        // 
        this.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda18.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TxtMoneda18.Location = new System.Drawing.Point(88, 56);
        this.TxtMoneda18.Name = "TxtMoneda18";
        this.TxtMoneda18.TabIndex = 450;
        this.TxtMoneda18.Text = "TXTMONEDA18";
        this.TxtMoneda18.TxtMonedaBase = "0";
        this.TxtMoneda18.TxtMonedaDecimales = null;
        // 
        // TextBox17
        // 
        this.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox17.Location = new System.Drawing.Point(88, 32);
        this.TextBox17.MaxLength = 5;
        this.TextBox17.Name = "TextBox17";
        this.TextBox17.Size = new System.Drawing.Size(56, 20);
        this.TextBox17.TabIndex = 422;
        this.TextBox17.Text = "TEXTBOX6";
        // 
        // Label39
        // 
        this.Label39.BackColor = System.Drawing.Color.Transparent;
        this.Label39.Location = new System.Drawing.Point(8, 32);
        this.Label39.Name = "Label39";
        this.Label39.Size = new System.Drawing.Size(72, 23);
        this.Label39.TabIndex = 421;
        this.Label39.Text = "Moneda";
        this.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox16
        // 
        this.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox16.Location = new System.Drawing.Point(88, 8);
        this.TextBox16.MaxLength = 5;
        this.TextBox16.Name = "TextBox16";
        this.TextBox16.Size = new System.Drawing.Size(56, 20);
        this.TextBox16.TabIndex = 420;
        this.TextBox16.Text = "TEXTBOX16";
        // 
        // Label38
        // 
        this.Label38.Location = new System.Drawing.Point(0, 8);
        this.Label38.Name = "Label38";
        this.Label38.Size = new System.Drawing.Size(80, 23);
        this.Label38.TabIndex = 19;
        this.Label38.Text = "Gasto";
        this.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // cmdCancelarGasto
        // 
        this.cmdCancelarGasto.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.cmdCancelarGasto.BackColor = System.Drawing.Color.Transparent;
        this.cmdCancelarGasto.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdCancelarGasto.Location = new System.Drawing.Point(163, 253);
        this.cmdCancelarGasto.Name = "cmdCancelarGasto";
        this.cmdCancelarGasto.Size = new System.Drawing.Size(73, 23);
        this.cmdCancelarGasto.TabIndex = 17;
        this.cmdCancelarGasto.Text = "Cancelar";
        // 
        // cmdAceptarGasto
        // 
        this.cmdAceptarGasto.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.cmdAceptarGasto.BackColor = System.Drawing.Color.Transparent;
        this.cmdAceptarGasto.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdAceptarGasto.Location = new System.Drawing.Point(91, 253);
        this.cmdAceptarGasto.Name = "cmdAceptarGasto";
        this.cmdAceptarGasto.Size = new System.Drawing.Size(73, 23);
        this.cmdAceptarGasto.TabIndex = 16;
        this.cmdAceptarGasto.Text = "Aceptar";
        // 
        // dgGastoCompra
        // 
        this.dgGastoCompra.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom;
        this.dgGastoCompra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.dgGastoCompra.DataMember = "";
        this.dgGastoCompra.FlatMode = true;
        this.dgGastoCompra.HeaderForeColor = System.Drawing.SystemColors.ControlText;
        this.dgGastoCompra.Location = new System.Drawing.Point(12, 136);
        this.dgGastoCompra.Name = "dgGastoCompra";
        this.dgGastoCompra.RowHeadersVisible = false;
        this.dgGastoCompra.Size = new System.Drawing.Size(304, 112);
        this.dgGastoCompra.TabIndex = 5;
        // 
        // Label41
        // 
        this.Label41.BackColor = System.Drawing.Color.Transparent;
        this.Label41.Location = new System.Drawing.Point(152, 8);
        this.Label41.Name = "Label41";
        this.Label41.Size = new System.Drawing.Size(168, 23);
        this.Label41.TabIndex = 423;
        this.Label41.Text = "Label41";
        this.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // Panel5
        // 
        this.Panel5.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom;
        this.Panel5.BackColor = System.Drawing.Color.Transparent;
        this.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Panel5.Controls.Add(this.Label48);
        this.Panel5.Controls.Add(this.TxtMoneda22);
        this.Panel5.Controls.Add(this.TextBox18);
        this.Panel5.Controls.Add(this.Label46);
        this.Panel5.Controls.Add(this.pbEliminarPorcentaje);
        this.Panel5.Controls.Add(this.pbActualizarPorcentaje);
        this.Panel5.Controls.Add(this.Label47);
        this.Panel5.Controls.Add(this.cmdCancelarPorcentaje);
        this.Panel5.Controls.Add(this.cmdAceptarPorcentaje);
        this.Panel5.Controls.Add(this.dgPorcentajePrecio);
        this.Panel5.Location = new System.Drawing.Point(212, 168);
        this.Panel5.Name = "Panel5";
        this.Panel5.Size = new System.Drawing.Size(328, 216);
        this.Panel5.TabIndex = 527;
        // 
        // Label48
        // 
        this.Label48.BackColor = System.Drawing.Color.Transparent;
        this.Label48.Location = new System.Drawing.Point(184, 8);
        this.Label48.Name = "Label48";
        this.Label48.Size = new System.Drawing.Size(136, 23);
        this.Label48.TabIndex = 452;
        this.Label48.Text = "Label48";
        this.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // TxtMoneda22
        // 
        this.TxtMoneda22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda22.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TxtMoneda22.Location = new System.Drawing.Point(120, 32);
        this.TxtMoneda22.Name = "TxtMoneda22";
        this.TxtMoneda22.TabIndex = 451;
        this.TxtMoneda22.Text = "TXTMONEDA22";
        this.TxtMoneda22.TxtMonedaBase = "0";
        this.TxtMoneda22.TxtMonedaDecimales = null;
        // 
        // TextBox18
        // 
        this.TextBox18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox18.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox18.Location = new System.Drawing.Point(120, 8);
        this.TextBox18.MaxLength = 5;
        this.TextBox18.Name = "TextBox18";
        this.TextBox18.Size = new System.Drawing.Size(56, 20);
        this.TextBox18.TabIndex = 420;
        this.TextBox18.Text = "TEXTBOX18";
        // 
        // Label46
        // 
        this.Label46.Location = new System.Drawing.Point(8, 8);
        this.Label46.Name = "Label46";
        this.Label46.Size = new System.Drawing.Size(104, 23);
        this.Label46.TabIndex = 419;
        this.Label46.Text = "Tipo de Cliente";
        this.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label47
        // 
        this.Label47.Location = new System.Drawing.Point(8, 32);
        this.Label47.Name = "Label47";
        this.Label47.Size = new System.Drawing.Size(104, 23);
        this.Label47.TabIndex = 19;
        this.Label47.Text = "Porcentaje";
        this.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // cmdCancelarPorcentaje
        // 
        this.cmdCancelarPorcentaje.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.cmdCancelarPorcentaje.BackColor = System.Drawing.Color.Transparent;
        this.cmdCancelarPorcentaje.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdCancelarPorcentaje.Location = new System.Drawing.Point(163, 182);
        this.cmdCancelarPorcentaje.Name = "cmdCancelarPorcentaje";
        this.cmdCancelarPorcentaje.Size = new System.Drawing.Size(73, 23);
        this.cmdCancelarPorcentaje.TabIndex = 17;
        this.cmdCancelarPorcentaje.Text = "Cancelar";
        // 
        // cmdAceptarPorcentaje
        // 
        this.cmdAceptarPorcentaje.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.cmdAceptarPorcentaje.BackColor = System.Drawing.Color.Transparent;
        this.cmdAceptarPorcentaje.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdAceptarPorcentaje.Location = new System.Drawing.Point(91, 182);
        this.cmdAceptarPorcentaje.Name = "cmdAceptarPorcentaje";
        this.cmdAceptarPorcentaje.Size = new System.Drawing.Size(73, 23);
        this.cmdAceptarPorcentaje.TabIndex = 16;
        this.cmdAceptarPorcentaje.Text = "Aceptar";
        // 
        // dgPorcentajePrecio
        // 
        this.dgPorcentajePrecio.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom;
        this.dgPorcentajePrecio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.dgPorcentajePrecio.DataMember = "";
        this.dgPorcentajePrecio.FlatMode = true;
        this.dgPorcentajePrecio.HeaderForeColor = System.Drawing.SystemColors.ControlText;
        this.dgPorcentajePrecio.Location = new System.Drawing.Point(12, 64);
        this.dgPorcentajePrecio.Name = "dgPorcentajePrecio";
        this.dgPorcentajePrecio.RowHeadersVisible = false;
        this.dgPorcentajePrecio.Size = new System.Drawing.Size(304, 112);
        this.dgPorcentajePrecio.TabIndex = 5;
        // 
        // Panel7
        // 
        this.Panel7.Anchor = System.Windows.Forms.AnchorStyles.None;
        this.Panel7.BackColor = System.Drawing.Color.Transparent;
        this.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Panel7.Controls.Add(this.pbEliminarDsn);
        this.Panel7.Controls.Add(this.pbAgregarDsn);
        this.Panel7.Controls.Add(this.Label53);
        this.Panel7.Controls.Add(this.Button5);
        this.Panel7.Controls.Add(this.Button4);
        this.Panel7.Controls.Add(this.Label54);
        this.Panel7.Controls.Add(this.TextBox21);
        this.Panel7.Controls.Add(this.dgDsn);
        this.Panel7.Location = new System.Drawing.Point(136, 88);
        this.Panel7.Name = "Panel7";
        this.Panel7.Size = new System.Drawing.Size(408, 440);
        this.Panel7.TabIndex = 534;
        // 
        // Label53
        // 
        this.Label53.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.Label53.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.Label53.Location = new System.Drawing.Point(0, 16);
        this.Label53.Name = "Label53";
        this.Label53.Size = new System.Drawing.Size(408, 23);
        this.Label53.TabIndex = 432;
        this.Label53.Text = "Carga de ESN";
        this.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // Button5
        // 
        this.Button5.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.Button5.BackColor = System.Drawing.Color.Transparent;
        this.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.Button5.Location = new System.Drawing.Point(224, 408);
        this.Button5.Name = "Button5";
        this.Button5.Size = new System.Drawing.Size(81, 23);
        this.Button5.TabIndex = 431;
        this.Button5.Text = "Cancelar";
        // 
        // Button4
        // 
        this.Button4.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.Button4.BackColor = System.Drawing.Color.Transparent;
        this.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.Button4.Location = new System.Drawing.Point(112, 408);
        this.Button4.Name = "Button4";
        this.Button4.Size = new System.Drawing.Size(81, 23);
        this.Button4.TabIndex = 430;
        this.Button4.Text = "Aceptar";
        // 
        // Label54
        // 
        this.Label54.Location = new System.Drawing.Point(0, 48);
        this.Label54.Name = "Label54";
        this.Label54.Size = new System.Drawing.Size(104, 20);
        this.Label54.TabIndex = 429;
        this.Label54.Text = "Número ESN :";
        this.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox21
        // 
        this.TextBox21.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox21.Location = new System.Drawing.Point(104, 48);
        this.TextBox21.MaxLength = 15;
        this.TextBox21.Name = "TextBox21";
        this.TextBox21.Size = new System.Drawing.Size(272, 20);
        this.TextBox21.TabIndex = 428;
        this.TextBox21.Text = "TEXTBOX21";
        // 
        // dgDsn
        // 
        this.dgDsn.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.dgDsn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.dgDsn.DataMember = "";
        this.dgDsn.FlatMode = true;
        this.dgDsn.HeaderForeColor = System.Drawing.SystemColors.ControlText;
        this.dgDsn.Location = new System.Drawing.Point(16, 48);
        this.dgDsn.Name = "dgDsn";
        this.dgDsn.RowHeadersVisible = false;
        this.dgDsn.Size = new System.Drawing.Size(360, 352);
        this.dgDsn.TabIndex = 427;
        // 
        // Panel8
        // 
        this.Panel8.Anchor = System.Windows.Forms.AnchorStyles.None;
        this.Panel8.BackColor = System.Drawing.Color.Transparent;
        this.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Panel8.Controls.Add(this.pbEliminarSimcard);
        this.Panel8.Controls.Add(this.pbAgregarSimcard);
        this.Panel8.Controls.Add(this.Label55);
        this.Panel8.Controls.Add(this.Button3);
        this.Panel8.Controls.Add(this.Button6);
        this.Panel8.Controls.Add(this.Label56);
        this.Panel8.Controls.Add(this.TextBox22);
        this.Panel8.Controls.Add(this.dgSimcard);
        this.Panel8.Location = new System.Drawing.Point(160, 88);
        this.Panel8.Name = "Panel8";
        this.Panel8.Size = new System.Drawing.Size(408, 440);
        this.Panel8.TabIndex = 535;
        // 
        // Label55
        // 
        this.Label55.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.Label55.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.Label55.Location = new System.Drawing.Point(0, 16);
        this.Label55.Name = "Label55";
        this.Label55.Size = new System.Drawing.Size(408, 23);
        this.Label55.TabIndex = 432;
        this.Label55.Text = "Carga de SIMCARD";
        this.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // Button3
        // 
        this.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.Button3.BackColor = System.Drawing.Color.Transparent;
        this.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.Button3.Location = new System.Drawing.Point(224, 408);
        this.Button3.Name = "Button3";
        this.Button3.Size = new System.Drawing.Size(81, 23);
        this.Button3.TabIndex = 431;
        this.Button3.Text = "Cancelar";
        // 
        // Button6
        // 
        this.Button6.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.Button6.BackColor = System.Drawing.Color.Transparent;
        this.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.Button6.Location = new System.Drawing.Point(112, 408);
        this.Button6.Name = "Button6";
        this.Button6.Size = new System.Drawing.Size(81, 23);
        this.Button6.TabIndex = 430;
        this.Button6.Text = "Aceptar";
        // 
        // Label56
        // 
        this.Label56.Location = new System.Drawing.Point(0, 48);
        this.Label56.Name = "Label56";
        this.Label56.Size = new System.Drawing.Size(104, 20);
        this.Label56.TabIndex = 429;
        this.Label56.Text = "Número SIMCARD:";
        this.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox22
        // 
        this.TextBox22.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.TextBox22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox22.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox22.Location = new System.Drawing.Point(104, 48);
        this.TextBox22.MaxLength = 11;
        this.TextBox22.Name = "TextBox22";
        this.TextBox22.Size = new System.Drawing.Size(272, 20);
        this.TextBox22.TabIndex = 428;
        this.TextBox22.Text = "TEXTBOX22";
        // 
        // dgSimcard
        // 
        this.dgSimcard.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.dgSimcard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.dgSimcard.DataMember = "";
        this.dgSimcard.FlatMode = true;
        this.dgSimcard.HeaderForeColor = System.Drawing.SystemColors.ControlText;
        this.dgSimcard.Location = new System.Drawing.Point(16, 48);
        this.dgSimcard.Name = "dgSimcard";
        this.dgSimcard.RowHeadersVisible = false;
        this.dgSimcard.Size = new System.Drawing.Size(360, 352);
        this.dgSimcard.TabIndex = 427;
        // 
        // cmdMostrarTPY
        // 
        this.cmdMostrarTPY.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.cmdMostrarTPY.BackColor = System.Drawing.Color.Transparent;
        this.cmdMostrarTPY.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdMostrarTPY.Location = new System.Drawing.Point(280, 504);
        this.cmdMostrarTPY.Name = "cmdMostrarTPY";
        this.cmdMostrarTPY.Size = new System.Drawing.Size(168, 23);
        this.cmdMostrarTPY.TabIndex = 536;
        this.cmdMostrarTPY.Text = "Ver TPY Generado (F2)";
        // 
        // CmdMostrarESN
        // 
        this.CmdMostrarESN.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.CmdMostrarESN.BackColor = System.Drawing.Color.Transparent;
        this.CmdMostrarESN.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.CmdMostrarESN.Location = new System.Drawing.Point(280, 528);
        this.CmdMostrarESN.Name = "CmdMostrarESN";
        this.CmdMostrarESN.Size = new System.Drawing.Size(168, 23);
        this.CmdMostrarESN.TabIndex = 537;
        this.CmdMostrarESN.Text = "Ver ESN  (F3)";
        // 
        // cmdMostrarSimcard
        // 
        this.cmdMostrarSimcard.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.cmdMostrarSimcard.BackColor = System.Drawing.Color.Transparent;
        this.cmdMostrarSimcard.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdMostrarSimcard.Location = new System.Drawing.Point(280, 552);
        this.cmdMostrarSimcard.Name = "cmdMostrarSimcard";
        this.cmdMostrarSimcard.Size = new System.Drawing.Size(168, 23);
        this.cmdMostrarSimcard.TabIndex = 538;
        this.cmdMostrarSimcard.Text = "Ver SIMCARD  (F4)";
        // 
        // Panel9
        // 
        this.Panel9.Anchor = System.Windows.Forms.AnchorStyles.None;
        this.Panel9.BackColor = System.Drawing.Color.Transparent;
        this.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.Panel9.Controls.Add(this.cmdSalirRango);
        this.Panel9.Controls.Add(this.dgRangosGenerados);
        this.Panel9.Location = new System.Drawing.Point(56, 158);
        this.Panel9.Name = "Panel9";
        this.Panel9.Size = new System.Drawing.Size(560, 272);
        this.Panel9.TabIndex = 539;
        // 
        // cmdSalirRango
        // 
        this.cmdSalirRango.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
        this.cmdSalirRango.BackColor = System.Drawing.Color.Transparent;
        this.cmdSalirRango.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdSalirRango.Location = new System.Drawing.Point(464, 232);
        this.cmdSalirRango.Name = "cmdSalirRango";
        this.cmdSalirRango.Size = new System.Drawing.Size(81, 23);
        this.cmdSalirRango.TabIndex = 16;
        this.cmdSalirRango.Text = "Aceptar";
        // 
        // dgRangosGenerados
        // 
        this.dgRangosGenerados.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom;
        this.dgRangosGenerados.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.dgRangosGenerados.CaptionText = "Rangos Generados";
        this.dgRangosGenerados.DataMember = "";
        this.dgRangosGenerados.FlatMode = true;
        this.dgRangosGenerados.HeaderForeColor = System.Drawing.SystemColors.ControlText;
        this.dgRangosGenerados.Location = new System.Drawing.Point(12, 8);
        this.dgRangosGenerados.Name = "dgRangosGenerados";
        this.dgRangosGenerados.RowHeadersVisible = false;
        this.dgRangosGenerados.Size = new System.Drawing.Size(532, 216);
        this.dgRangosGenerados.TabIndex = 5;
        // 
        // TxtMoneda28
        // 
        this.TxtMoneda28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda28.Location = new System.Drawing.Point(536, 376);
        this.TxtMoneda28.Name = "TxtMoneda28";
        this.TxtMoneda28.Size = new System.Drawing.Size(144, 20);
        this.TxtMoneda28.TabIndex = 539;
        this.TxtMoneda28.Text = "TxtMoneda28_COSTOPPMAESTRO";
        this.TxtMoneda28.TxtMonedaBase = "0";
        this.TxtMoneda28.TxtMonedaDecimales = null;
        // 
        // Button7
        // 
        this.Button7.Location = new System.Drawing.Point(0, 424);
        this.Button7.Name = "Button7";
        this.Button7.TabIndex = 540;
        this.Button7.Text = "Button7";
        this.Button7.Visible = false;
        // 
        // Label57
        // 
        this.Label57.BackColor = System.Drawing.Color.Transparent;
        this.Label57.Location = new System.Drawing.Point(256, 206);
        this.Label57.Name = "Label57";
        this.Label57.Size = new System.Drawing.Size(120, 23);
        this.Label57.TabIndex = 541;
        this.Label57.Text = "Nº Orden Pago";
        this.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox23
        // 
        this.TextBox23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox23.Location = new System.Drawing.Point(384, 206);
        this.TextBox23.Name = "TextBox23";
        this.TextBox23.Size = new System.Drawing.Size(104, 20);
        this.TextBox23.TabIndex = 542;
        this.TextBox23.Text = "TextBox23";
        // 
        // Label58
        // 
        this.Label58.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Label58.BackColor = System.Drawing.Color.Transparent;
        this.Label58.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.Label58.Location = new System.Drawing.Point(442, 440);
        this.Label58.Name = "Label58";
        this.Label58.Size = new System.Drawing.Size(128, 23);
        this.Label58.TabIndex = 543;
        this.Label58.Text = "Importe Orden Pago";
        this.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TxtMoneda29
        // 
        this.TxtMoneda29.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda29.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda29.Location = new System.Drawing.Point(578, 441);
        this.TxtMoneda29.Name = "TxtMoneda29";
        this.TxtMoneda29.ReadOnly = true;
        this.TxtMoneda29.Size = new System.Drawing.Size(118, 20);
        this.TxtMoneda29.TabIndex = 544;
        this.TxtMoneda29.Text = "TxtMoneda29";
        this.TxtMoneda29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
        this.TxtMoneda29.TxtMonedaBase = "0";
        this.TxtMoneda29.TxtMonedaDecimales = null;
        // 
        // WinPopup1
        // 
        this.WinPopup1.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption;
        this.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText;
        this.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl;
        this.WinPopup1.Location = new System.Drawing.Point(504, 496);
        this.WinPopup1.Name = "WinPopup1";
        this.WinPopup1.Size = new System.Drawing.Size(230, 100);
        this.WinPopup1.TabIndex = 578;
        this.WinPopup1.Visible = false;
        this.WinPopup1.WinPopupAutoHide = false;
        this.WinPopup1.WinPopupAutoShow = false;
        this.WinPopup1.WinPopupGosth = false;
        this.WinPopup1.WinPopupGosthSpeed = 25;
        // 
        // cmdFormaPago
        // 
        this.cmdFormaPago.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
        this.cmdFormaPago.BackColor = System.Drawing.Color.Transparent;
        this.cmdFormaPago.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
        this.cmdFormaPago.Location = new System.Drawing.Point(280, 576);
        this.cmdFormaPago.Name = "cmdFormaPago";
        this.cmdFormaPago.Size = new System.Drawing.Size(168, 23);
        this.cmdFormaPago.TabIndex = 579;
        this.cmdFormaPago.Text = "Ver Forma de Pago  (F8)";
        // 
        // TxtMoneda30
        // 
        this.TxtMoneda30.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda30.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda30.Location = new System.Drawing.Point(578, 560);
        this.TxtMoneda30.Name = "TxtMoneda30";
        this.TxtMoneda30.ReadOnly = true;
        this.TxtMoneda30.Size = new System.Drawing.Size(118, 20);
        this.TxtMoneda30.TabIndex = 581;
        this.TxtMoneda30.Text = "TxtMoneda30";
        this.TxtMoneda30.TxtMonedaBase = "0";
        this.TxtMoneda30.TxtMonedaDecimales = null;
        // 
        // Label59
        // 
        this.Label59.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Label59.BackColor = System.Drawing.Color.Transparent;
        this.Label59.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.Label59.Location = new System.Drawing.Point(376, 560);
        this.Label59.Name = "Label59";
        this.Label59.Size = new System.Drawing.Size(192, 23);
        this.Label59.TabIndex = 580;
        this.Label59.Text = "Acumulado - Contado";
        this.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TxtMoneda31
        // 
        this.TxtMoneda31.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda31.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda31.Location = new System.Drawing.Point(578, 584);
        this.TxtMoneda31.Name = "TxtMoneda31";
        this.TxtMoneda31.ReadOnly = true;
        this.TxtMoneda31.Size = new System.Drawing.Size(118, 20);
        this.TxtMoneda31.TabIndex = 583;
        this.TxtMoneda31.Text = "TxtMoneda31";
        this.TxtMoneda31.TxtMonedaBase = "0";
        this.TxtMoneda31.TxtMonedaDecimales = null;
        // 
        // Label60
        // 
        this.Label60.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.Label60.BackColor = System.Drawing.Color.Transparent;
        this.Label60.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.Label60.Location = new System.Drawing.Point(376, 584);
        this.Label60.Name = "Label60";
        this.Label60.Size = new System.Drawing.Size(192, 23);
        this.Label60.TabIndex = 582;
        this.Label60.Text = "Retención IVA";
        this.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TxtMoneda32
        // 
        this.TxtMoneda32.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda32.BackColor = System.Drawing.Color.White;
        this.TxtMoneda32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda32.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda32.ForeColor = System.Drawing.Color.IndianRed;
        this.TxtMoneda32.Location = new System.Drawing.Point(578, 560);
        this.TxtMoneda32.Name = "TxtMoneda32";
        this.TxtMoneda32.ReadOnly = true;
        this.TxtMoneda32.Size = new System.Drawing.Size(118, 20);
        this.TxtMoneda32.TabIndex = 584;
        this.TxtMoneda32.Text = "TxtMoneda32";
        this.TxtMoneda32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
        this.TxtMoneda32.TxtMonedaBase = "0";
        this.TxtMoneda32.TxtMonedaDecimales = null;
        // 
        // TxtMoneda33
        // 
        this.TxtMoneda33.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
        this.TxtMoneda33.BackColor = System.Drawing.Color.White;
        this.TxtMoneda33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TxtMoneda33.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
        this.TxtMoneda33.ForeColor = System.Drawing.Color.IndianRed;
        this.TxtMoneda33.Location = new System.Drawing.Point(578, 584);
        this.TxtMoneda33.Name = "TxtMoneda33";
        this.TxtMoneda33.ReadOnly = true;
        this.TxtMoneda33.Size = new System.Drawing.Size(118, 20);
        this.TxtMoneda33.TabIndex = 585;
        this.TxtMoneda33.Text = "TxtMoneda33";
        this.TxtMoneda33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
        this.TxtMoneda33.TxtMonedaBase = "0";
        this.TxtMoneda33.TxtMonedaDecimales = null;
        // 
        // Label61
        // 
        this.Label61.BackColor = System.Drawing.Color.Transparent;
        this.Label61.Location = new System.Drawing.Point(-16, 56);
        this.Label61.Name = "Label61";
        this.Label61.Size = new System.Drawing.Size(160, 23);
        this.Label61.TabIndex = 588;
        this.Label61.Text = "Nº Timbrado";
        this.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // TextBox24
        // 
        this.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox24.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox24.Location = new System.Drawing.Point(152, 56);
        this.TextBox24.MaxLength = 20;
        this.TextBox24.Name = "TextBox24";
        this.TextBox24.Size = new System.Drawing.Size(104, 20);
        this.TextBox24.TabIndex = 2;
        this.TextBox24.Text = "TEXTBOX24";
        // 
        // Label62
        // 
        this.Label62.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
        this.Label62.BackColor = System.Drawing.Color.White;
        this.Label62.Location = new System.Drawing.Point(448, 8);
        this.Label62.Name = "Label62";
        this.Label62.Size = new System.Drawing.Size(200, 23);
        this.Label62.TabIndex = 593;
        this.Label62.Text = "Usuario";
        this.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // TextBox26
        // 
        this.TextBox26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.TextBox26.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
        this.TextBox26.Location = new System.Drawing.Point(288, 56);
        this.TextBox26.MaxLength = 50;
        this.TextBox26.Name = "TextBox26";
        this.TextBox26.Size = new System.Drawing.Size(63, 20);
        this.TextBox26.TabIndex = 594;
        this.TextBox26.Text = "TEXTBOX26";
        // 
        // Label63
        // 
        this.Label63.BackColor = System.Drawing.Color.Transparent;
        this.Label63.Location = new System.Drawing.Point(256, 55);
        this.Label63.Name = "Label63";
        this.Label63.Size = new System.Drawing.Size(32, 23);
        this.Label63.TabIndex = 595;
        this.Label63.Text = "PDA";
        this.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // Label64
        // 
        this.Label64.BackColor = System.Drawing.Color.Transparent;
        this.Label64.Location = new System.Drawing.Point(356, 54);
        this.Label64.Name = "Label64";
        this.Label64.Size = new System.Drawing.Size(264, 23);
        this.Label64.TabIndex = 596;
        this.Label64.Text = "Label64";
        this.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // CompraFennobex
        // 
        this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        this.ClientSize = new System.Drawing.Size(738, 608);
        this.Controls.Add(this.Panel3);
        this.Controls.Add(this.Panel4);
        this.Controls.Add(this.Panel5);
        this.Controls.Add(this.Panel6);
        this.Controls.Add(this.Panel7);
        this.Controls.Add(this.Panel8);
        this.Controls.Add(this.Panel9);
        this.Controls.Add(this.WinPopup1);
        this.Controls.Add(this.Label64);
        this.Controls.Add(this.TextBox26);
        this.Controls.Add(this.TextBox24);
        this.Controls.Add(this.TxtMoneda29);
        this.Controls.Add(this.TextBox12);
        this.Controls.Add(this.TextBox11);
        this.Controls.Add(this.Fecha1);
        this.Controls.Add(this.TxtMoneda26);
        this.Controls.Add(this.TextBox8);
        this.Controls.Add(this.TxtMonedaTemp);
        this.Controls.Add(this.TextBox7);
        this.Controls.Add(this.TxtMoneda8);
        this.Controls.Add(this.TxtMoneda7);
        this.Controls.Add(this.TxtMoneda6);
        this.Controls.Add(this.TxtMoneda5);
        this.Controls.Add(this.TxtMoneda4);
        this.Controls.Add(this.TxtMoneda3);
        this.Controls.Add(this.TextBox10);
        this.Controls.Add(this.TextBox3);
        this.Controls.Add(this.TextBox9);
        this.Controls.Add(this.TextBox2);
        this.Controls.Add(this.TextBox1);
        this.Controls.Add(this.TextBox6);
        this.Controls.Add(this.TextBox4);
        this.Controls.Add(this.TxtMoneda12);
        this.Controls.Add(this.TxtMoneda11);
        this.Controls.Add(this.TxtMoneda10);
        this.Controls.Add(this.TxtMoneda9);
        this.Controls.Add(this.TxtMoneda32);
        this.Controls.Add(this.TxtMoneda30);
        this.Controls.Add(this.TxtMoneda33);
        this.Controls.Add(this.TxtMoneda31);
        this.Controls.Add(this.TextBox13);
        this.Controls.Add(this.CodigoLinea);
        this.Controls.Add(this.TxtMoneda27);
        this.Controls.Add(this.TxtMoneda25);
        this.Controls.Add(this.TxtMoneda28);
        this.Controls.Add(this.TxtMoneda24);
        this.Controls.Add(this.TxtMoneda20);
        this.Controls.Add(this.TxtMoneda17);
        this.Controls.Add(this.TextBox19);
        this.Controls.Add(this.TxtMoneda15);
        this.Controls.Add(this.TxtMoneda23);
        this.Controls.Add(this.TxtMoneda1);
        this.Controls.Add(this.TextBox23);
        this.Controls.Add(this.TxtMoneda2);
        this.Controls.Add(this.Label63);
        this.Controls.Add(this.Label62);
        this.Controls.Add(this.Label61);
        this.Controls.Add(this.cmdImprimirRetencion);
        this.Controls.Add(this.cmdImprimir);
        this.Controls.Add(this.Panel1);
        this.Controls.Add(this.Button7);
        this.Controls.Add(this.Panel2);
        this.Controls.Add(this.TopLeftColor);
        this.Controls.Add(this.BottomRightColor);
        this.Controls.Add(this.GroupBox4);
        this.Controls.Add(this.Label34);
        this.Controls.Add(this.Label35);
        this.Controls.Add(this.Label36);
        this.Controls.Add(this.Label32);
        this.Controls.Add(this.Label2);
        this.Controls.Add(this.Label49);
        this.Controls.Add(this.cmdCargarPorcentajePrecio);
        this.Controls.Add(this.cmdCargarGastosCompras);
        this.Controls.Add(this.cmdCargarOrdenesCompra);
        this.Controls.Add(this.Label33);
        this.Controls.Add(this.Label30);
        this.Controls.Add(this.Label31);
        this.Controls.Add(this.Label28);
        this.Controls.Add(this.Label29);
        this.Controls.Add(this.Label13);
        this.Controls.Add(this.Label12);
        this.Controls.Add(this.Label9);
        this.Controls.Add(this.Label8);
        this.Controls.Add(this.Linea5);
        this.Controls.Add(this.Linea3);
        this.Controls.Add(this.Linea4);
        this.Controls.Add(this.Linea6);
        this.Controls.Add(this.Linea1);
        this.Controls.Add(this.Volcar2);
        this.Controls.Add(this.Nuevo1);
        this.Controls.Add(this.Nuevo2);
        this.Controls.Add(this.Volcar1);
        this.Controls.Add(this.Copiar2);
        this.Controls.Add(this.Zoom2);
        this.Controls.Add(this.Copiar1);
        this.Controls.Add(this.Zoom1);
        this.Controls.Add(this.Label19);
        this.Controls.Add(this.Label14);
        this.Controls.Add(this.Borrar2);
        this.Controls.Add(this.Borrar1);
        this.Controls.Add(this.Linea2);
        this.Controls.Add(this.Label1);
        this.Controls.Add(this.Label20);
        this.Controls.Add(this.Label4);
        this.Controls.Add(this.Label5);
        this.Controls.Add(this.Label6);
        this.Controls.Add(this.Label7);
        this.Controls.Add(this.Label3);
        this.Controls.Add(this.dgDetalle);
        this.Controls.Add(this.GroupBox2);
        this.Controls.Add(this.cmdFormaPago);
        this.Controls.Add(this.cmdMostrarTPY);
        this.Controls.Add(this.cmdMostrarSimcard);
        this.Controls.Add(this.CmdMostrarESN);
        this.Controls.Add(this.Label58);
        this.Controls.Add(this.Label18);
        this.Controls.Add(this.Label17);
        this.Controls.Add(this.Label16);
        this.Controls.Add(this.Label15);
        this.Controls.Add(this.Label59);
        this.Controls.Add(this.Label60);
        this.Controls.Add(this.Label57);
        this.Controls.Add(this.Label21);
        this.Controls.Add(this.Label11);
        this.Controls.Add(this.Label10);
        this.Controls.Add(this.txtFocus);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.KeyPreview = true;
        this.Name = "CompraFennobex";
        this.ShowInTaskbar = false;
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        this.Text = "Compras de productos ingresados por ajustes";
        this.GroupBox2.ResumeLayout(false);
        this.GroupBox5.ResumeLayout(false);
        this.GroupBox6.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)this.dgDetalle).EndInit();
        this.Panel6.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)this.dgTarjeta).EndInit();
        this.Panel1.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)this.NumericUpDown1).EndInit();
        ((System.ComponentModel.ISupportInitialize)this.DgCuotas).EndInit();
        this.GroupBox4.ResumeLayout(false);
        this.Panel2.ResumeLayout(false);
        this.Panel3.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)this.dgOrdenCompra).EndInit();
        this.Panel4.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)this.dgGastoCompra).EndInit();
        this.Panel5.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)this.dgPorcentajePrecio).EndInit();
        this.Panel7.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)this.dgDsn).EndInit();
        this.Panel8.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)this.dgSimcard).EndInit();
        this.Panel9.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)this.dgRangosGenerados).EndInit();
        this.ResumeLayout(false);
    }
}
