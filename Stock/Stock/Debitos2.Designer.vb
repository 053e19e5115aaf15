Namespace Stock
Partial Class Debitos2
    Inherits System.Windows.Forms.Form

    Private vuelto As String
    Private cobrarmora As Boolean
    Private componentesmora As Object
    Private dtMaq As DataTable
    Private CargarFormaPago As Integer
    Private porcentaje_Iva As Decimal
    Private Color1 As String
    Private Color2 As String
    Private Linea As Integer
    Private Linea_2 As Integer
    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer
    Private dr As SqlClient.SqlDataReader
    Private TablesAlreadyAdded As Boolean
    Private codmoneda As Long
    Private tipocliente As Long
    Private listaprecio As Long
    Private ClienteExento As Integer
    Private NUMPRECIOLISTA As String
    Private precioventalista As Decimal
    Private precioventalistaActual As Decimal
    Private VencimientoFactura As Integer
    Private PorcientoDescuento As Decimal
    Private LimiteCredito As Decimal
    Private totalsaldo As Decimal
    Private ControlLimite As Integer
    Private ModificaPrecio As Integer

    Private StockNegativo As Integer
    Private cuentacuota As Long

    Private fechaPV As String
    Private decimales As Integer
    Private canDecimales As Integer

    Private numero As String
    Private numeroParaCompararPqHaceDeOtraForma As String
    Private DesdeRango As String
    Private HastaRango As String
    Private FechitaHastaValidezTimbrado As String

    Private NumeroAnterior As Integer
    Private Estado As Integer

    Private diasVencimiento As Integer
    Private cantidadcuotas As Decimal
    Private frecuencia As Decimal
    Private madre As String
    Private madretabla As String
    Private ultimafila As Integer
    Private m As Integer
    Private con As Integer
    Private ban As Integer
    Private tipoprecio As Integer
    Private codcompro As Long
    Private numcompro As String
    Private diasPendientes As Integer
    Private minimafecha As String
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    Private porcen As Decimal
    Private UsuarioVenta As Long
    Private nombrereport As String
    Private cotizacionMP As Decimal
    Private porcenComision As Decimal

    Private ultimaLinea As Integer
    Private ultimocosto As Decimal
    Private sino As String

    Private candisponible As Decimal
    Private costopro As Decimal
    Private costoacumulado As Decimal
    Private costoahora As Decimal
    Private costoproorigen As Decimal

    Private comision As Decimal
    Private cantidadLineas As Integer
    Private promediocomision As Decimal

    Private men As String
    Private codSucursalPertenece As Long
    Private numSucursalPertenece As String
    Private totalcheques As Decimal

    Private codestado As Long

    Private totalcobrado As Decimal
    Private totalcobrado2 As String

    Private puerto As String
    Private etiquetaPesable As String

    Private CNescafe As String
    Private CBelen As String
    Private CGrano As String
    Private tipoCafe As String
    Private grCafe As String
    Private _ban As String

    Private cCortoG As String
    Private cLargoG As String
    Private cCortadoG As String
    Private cCLG As String
    Private cCapuG As String
    Private cLecheG As String
    Private cChocoG As String
    Private cCocidoG As String
    Private cCortoN As String
    Private cLargoN As String
    Private cCortadoN As String
    Private cCLN As String
    Private cCapuN As String
    Private cLecheN As String
    Private cChocoN As String
    Private cCocidoN As String
    Private cCortoB As String
    Private cLargoB As String
    Private cCortadoB As String
    Private cCLB As String
    Private cCapuB As String
    Private cLecheB As String
    Private cChocoB As String
    Private cCocidoB As String

    Private cCafeNAg As String
    Private cCafeGAg As String
    Private cLecheAg As String
    Private cChocoAg As String
    Private cCocidoAg As String

    Private grNescafe As String
    Private grBelen As String
    Private grGrano As String

    Private _Total As String
    Private _ulCosto As String
    Private _cosProm As String

    Private _PreGrano As String
    Private _PreNesc As String
    Private _PreBelen As String

    Private dtConta As DataTable
    Private _x As Integer
    Private _y As Integer
    Private Y As Integer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox46 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda51 As TxtMoneda.TxtMoneda
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents lblDescripSuc As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtNumSucursal As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda197 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda198 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda199 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda200 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda201 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda202 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda203 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda204 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda189 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda190 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda191 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda192 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda193 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda194 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda195 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda196 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda153 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda183 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda184 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda185 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda186 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda187 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda188 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda145 As TxtMoneda.TxtMoneda
    Friend WithEvents Label161 As System.Windows.Forms.Label
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents Label160 As System.Windows.Forms.Label
    Friend WithEvents Label159 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda61 As TxtMoneda.TxtMoneda
    Friend WithEvents Label158 As System.Windows.Forms.Label
    Friend WithEvents Label157 As System.Windows.Forms.Label
    Friend WithEvents Label156 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda181 As TxtMoneda.TxtMoneda
    Friend WithEvents Label154 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda182 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda179 As TxtMoneda.TxtMoneda
    Friend WithEvents Label153 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda180 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda156 As TxtMoneda.TxtMoneda
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda157 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda154 As TxtMoneda.TxtMoneda
    Friend WithEvents Label151 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda155 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda172 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda173 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda174 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda175 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda176 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda177 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda178 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda165 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda166 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda167 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda168 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda169 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda170 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda171 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda158 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda159 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda160 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda161 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda162 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda163 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda164 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda151 As TxtMoneda.TxtMoneda
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda152 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda149 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda150 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda147 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda148 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda146 As TxtMoneda.TxtMoneda
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda137 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda138 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda139 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda140 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda141 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda142 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda143 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda144 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda129 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda130 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda131 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda132 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda133 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda134 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda135 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda136 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda70 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda71 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda72 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda73 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda74 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda75 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda76 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda77 As TxtMoneda.TxtMoneda
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda50 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda48 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda49 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda46 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda47 As TxtMoneda.TxtMoneda
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda62 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda39 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda40 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda41 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda42 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda43 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda44 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda45 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda38 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda37 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda54 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda55 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda56 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda57 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda58 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda59 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda60 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda53 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda66 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda67 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda68 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda69 As TxtMoneda.TxtMoneda
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label133 As System.Windows.Forms.Label
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda52 As TxtMoneda.TxtMoneda
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents TextBox44 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label149 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TextBox47 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox48 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox49 As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rbDeposito As System.Windows.Forms.RadioButton
    Friend WithEvents TxtWhatsapp As System.Windows.Forms.TextBox
    Friend WithEvents Label162 As System.Windows.Forms.Label
    Friend WithEvents lblCorreo As System.Windows.Forms.Label
    Friend WithEvents txtRuc As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSet As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail2 As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label164 As System.Windows.Forms.Label
    Friend WithEvents Label163 As System.Windows.Forms.Label
    Friend WithEvents Email As System.Windows.Forms.Label
    Private _Contador As Integer

    Friend WithEvents Button4 As System.Windows.Forms.Button

    Friend WithEvents panelmora As System.Windows.Forms.Panel
    Friend WithEvents Label170 As System.Windows.Forms.Label
    Friend WithEvents Label169 As System.Windows.Forms.Label
    Friend WithEvents Label168 As System.Windows.Forms.Label
    Friend WithEvents Label167 As System.Windows.Forms.Label
    Friend WithEvents Label166 As System.Windows.Forms.Label
    Friend WithEvents Label165 As System.Windows.Forms.Label
    Friend WithEvents txtcodigomora As System.Windows.Forms.TextBox
    Friend WithEvents btncancelarmora As System.Windows.Forms.Button
    Friend WithEvents btnconfirmarmora As System.Windows.Forms.Button
    Friend WithEvents dgdetallemora As System.Windows.Forms.DataGridView
    Friend WithEvents txtdescripcionmora As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda207 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda206 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda205 As TxtMoneda.TxtMoneda
    Friend WithEvents btncargarmora As System.Windows.Forms.Button
    Friend WithEvents TextBox51 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox50 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox52 As System.Windows.Forms.TextBox
    Friend WithEvents Label171 As System.Windows.Forms.Label
    Friend WithEvents txtbcocliente As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents textfocus2 As System.Windows.Forms.TextBox
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lblPedido As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents ConsultaCli As System.Windows.Forms.Button
    Friend WithEvents ConsultaPro As System.Windows.Forms.Button
    Friend WithEvents cmdPedido As System.Windows.Forms.Button
    Friend WithEvents cmdImpBorrador As System.Windows.Forms.Button
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda63 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda64 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda65 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda78 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda79 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda80 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda81 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda82 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda83 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda84 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda85 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda86 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda87 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda88 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda89 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda90 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda91 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda92 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda93 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda94 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda95 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda96 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda97 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda98 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda99 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda100 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda101 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda102 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda103 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda104 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda105 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda106 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda107 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda108 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda109 As TxtMoneda.TxtMoneda
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda110 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda111 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda112 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda113 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda114 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda115 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda116 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda117 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda118 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda119 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda120 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda121 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda122 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda123 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda124 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda125 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda126 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda127 As TxtMoneda.TxtMoneda
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda128 As TxtMoneda.TxtMoneda
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents dgMaquinas As System.Windows.Forms.DataGrid
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents dgMaquina As System.Windows.Forms.DataGridView
    Friend WithEvents DsBalance As DsBalance
    Friend WithEvents CabeceraBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label136 As System.Windows.Forms.Label
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents Label146 As System.Windows.Forms.Label
    Friend WithEvents Label147 As System.Windows.Forms.Label
    Friend WithEvents Label148 As System.Windows.Forms.Label
    Friend WithEvents Label150 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
End Class
End Namespace
