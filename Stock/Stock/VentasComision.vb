' Part of a Windows Forms screen for entering and viewing sales. It shows a found sale's header
' through data bindings and its lines in the detail grid, moves a picked line back into the entry
' boxes for editing, works out the first due date and installments from the customer's days, and
' shows how much credit is left. The methods share form fields rather than taking arguments.
' AsignarDataBindsBuscar puts the customer code in TextBox2.Tag, and saldocliente later reads it
' with the date in TextBox5 and LimiteCredito. CargarDetalle fills detVentas, and CargarLinea
' reads from it. EstadoDetalle tracks the entry boxes: limpiarDetalle sets it to 0 and CargarLinea
' sets it to 2.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Funcion
Imports Stock.Reportes
Imports vb = Microsoft.VisualBasic
Imports System.Data.SqlClient 'biblioteca de sql
Imports System.Data.OleDb
Imports SentVentas
Imports presentacion
Imports SentCliente
Imports SentBarrio
Imports SentPresupuesto
Imports SentProducto
Imports SentSaldoCliente
Imports SentPrecioVenta
Imports SentIva
Imports SentAutorizacion

Namespace Stock
Partial Public Class VentasComision
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As Funcion.Funcion
    Dim sentfuncion2 As Funcion.Cadenas
    Dim sentVentas As SentVentas.Ventas
    Dim sentIva As SentIva.Iva
    Dim SentSaldoCliente As SaldoCliente
    Dim sentautorizacion As Autorizacion
    Dim sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' detVentas holds the lines shown in dgDetalle. It is a copy made by CargarDetalle, and
    ''' CargarLinea reads rows from it by index.
    ''' </summary>
    Dim myDataSet As Object, myDataSet2 As Object, detVentas As DataTable, detCobranza As DataTable, detPrecio As DataTable, detRemision As DataTable
    ''' <summary>
    ''' Linea is the picked grid line counted from 1, so row Linea - 1 of detVentas is read.
    ''' EstadoDetalle is 0 after the entry boxes are cleared and 2 while a loaded line is being
    ''' changed.
    ''' </summary>
    Dim CargarFormaPago As Integer, porcentaje_Iva As Decimal, Color1 As String, Color2 As String, Linea As Integer, Linea_2 As Integer, EstadoDetalle As Integer, EstadoDetalle2 As Integer, CargarDatos As Boolean
    ''' <summary>
    ''' dsMoverVentas is the data source that AsignarDataBindsBuscar binds the header controls to,
    ''' so it must stay alive while those bindings are in use. dr is a shared reader, and
    ''' saldocliente closes it after it is read.
    ''' </summary>
    Dim dsRecorrer As DataSet, dsMoverVentas As DataSet, dr As SqlClient.SqlDataReader
    Friend WithEvents myDataGrid As DataGrid
    Friend WithEvents mydatagrid2 As DataGrid
    Private TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' LimiteCredito and totalsaldo feed the credit-left figure that saldocliente computes.
    ''' LimiteCredito must be set before that method is called.
    ''' </summary>
    Dim codmoneda As Long, tipocliente As Long, listaprecio As Long, NUMPRECIOLISTA As String, precioventalista As Decimal, VencimientoFactura As Integer, PorcientoDescuento As Decimal, LimiteCredito As Decimal, totalsaldo As Decimal
    ''' <summary>
    ''' diasVencimiento is the input to PrimerVencimiento. frecuencia (days to the first due date)
    ''' and cantidadcuotas (number of installments) are its outputs.
    ''' </summary>
    Dim ControlLimite As Integer, ModificaPrecio As Integer, StockNegativo As Integer, cuentacuota As Long, fechaPV As String, decimales As Integer, canDecimales As Integer, numero As String, NumeroAnterior As Integer, Estado As Integer, diasVencimiento As Integer, cantidadcuotas As Decimal, frecuencia As Decimal
    Dim madre As String, madretabla As String
    Dim detVentas2 As DataTable

    Dim ultimafila As Integer, m As Integer, con As Integer, ban As Integer
    Dim txtPrecio As TxtMoneda.TxtMoneda, tipoprecio As Integer
    Dim codcompro As Long, numcompro As String, diasPendientes As Integer, minimafecha As String
    Dim autorizavenci As Long, autorizalimi As Long
    Dim descuentogra As Decimal, descuentoexe As Decimal, porcen As Decimal
    Dim UsuarioVenta As Long
    Dim estadotxt As TextBox
    Dim nombrereport As String
    Dim cotizacionMP As Decimal
    Dim activotxt As System.Windows.Forms.TextBox
    Dim porcenComision As Decimal
    ''' <summary>
    ''' sino holds the trimmed, upper-cased answer taken from the confirmation dialog, for example
    ''' "SI" or "NO".
    ''' </summary>
    Dim TablaIva As DataTable, dsIva2 As DataSet, TablaDescuento As DataTable, dsDescuento As DataSet, ultimaLinea As Integer, ultimocosto As Decimal, sino As String, candisponible As Decimal, costopro As Decimal
    Dim costoacumulado As Decimal
    Dim costoahora As Decimal
    Dim costoproorigen As Decimal, comision As Decimal, cantidadLineas As Integer, promediocomision As Decimal
    Dim men As String
    Dim codSucursalPertenece As Long
    Dim numSucursalPertenece As String
    ''' <summary>
    ''' totalcheques is reset and summed by saldocliente, and it is subtracted from the credit limit
    ''' together with the open balance.
    ''' </summary>
    Dim totalcheques As Decimal

    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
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
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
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
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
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
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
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
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents ConsultaPro As System.Windows.Forms.Button
    Friend WithEvents ConsultaCli As System.Windows.Forms.Button
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button

    ''' <summary>
    ''' The first due date (TextBox22) and the monthly installments from the customer's days:
    ''' up to 30 days, or days that are no whole months, give a single due date.
    ''' </summary>
    Private Sub PrimerVencimiento()
        ' By default the whole term becomes one due date with no installments. For example, 45
        ' days gives frecuencia 45 and 0 installments, and exactly 30 days also stays a single
        ' date because the test below needs more than 30.
        frecuencia = diasVencimiento
        cantidadcuotas = 0
        ' Only terms above 30 days that split into whole 30-day months become installments. For
        ' example, 90 days passes both tests, giving 30-day frequency and 3 installments, while 75
        ' days fails the Mod test and stays a single date 75 days out.
        If diasVencimiento > 30 AndAlso diasVencimiento Mod 30 = 0 Then
            frecuencia = 30
            cantidadcuotas = diasVencimiento \ 30
        End If
        ' NumericUpDown raises ArgumentOutOfRangeException if the count is outside its Minimum and
        ' Maximum. A long term such as 900 days (30 installments) needs a Maximum of at least 30.
        NumericUpDown1.Value = cantidadcuotas
        ' The first due date is the sale date plus one frequency step. With a sale date in
        ' TextBox5 and 90 days, it lands 30 days after that date. CDate throws if TextBox5 does
        ' not hold a date, and the result is written back as text.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    ''' <summary>The line picked in the grid (Linea, from 1) back in the entry boxes, to be changed.</summary>
    Private Sub CargarLinea()
        ' Linea is counted from 1 but DataTable rows from 0, so Linea 1 reads row 0. A DBNull in
        ' any of these columns cannot be converted to text and throws.
        TextBox9.Text = detVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.Text = detVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda4.Text = detVentas.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda5.Text = detVentas.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1)("Gravada")
        ' MakeTotales runs after the amounts are back in the boxes, so the totals reflect the line
        ' now being edited.
        MakeTotales()
        TextBox9.Focus()
        ' Setting the state last marks the boxes as holding an existing line (2), not a new one
        ' (0), once all fields are filled.
        EstadoDetalle = 2
    End Sub

    Private Sub limpiarDetalle()
        ' Clears the product entry boxes so the next line starts empty.
        TextBox9.Text = ""
        ' The product code lives in Tag, not in the visible text, so it is reset too. Otherwise a
        ' stale code could go with an empty line.
        TextBox9.Tag = 0
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        ' State 0 means the entry boxes hold no line, the counterpart of the 2 that CargarLinea
        ' sets.
        EstadoDetalle = 0
    End Sub

    ''' <summary>Asks whether to sell a product without enough stock; the answer (SI/NO) goes to sino.</summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim pregunta As New frmMensajeSiNo
        ' Resets the previous answer so a value from an earlier question is never reused.
        sino = ""
        pregunta.Text = "ADVERTENCIA"
        pregunta.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        pregunta.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        ' ShowDialog blocks until the dialog closes, so the answer below is read only after the
        ' user has replied.
        pregunta.ShowDialog()
        ' Trim and ToUpper make " si" and "SI" compare equal. The text is read before Dispose
        ' because the dialog's controls are released afterwards.
        sino = pregunta.TextBox19.Text.Trim.ToUpper
        pregunta.Dispose()
    End Sub

    ''' <summary>The header of the sale found (its code) in the boxes of the screen.</summary>
    Private Sub AsignarDataBindsBuscar(ByVal codigo As Long)
        ' The header rows are fetched by sale code and company (EmpCodigo) into dsMoverVentas,
        ' which becomes the data source of every binding below.
        dsMoverVentas = sentVentas.dsRecorrerDescripcion(codigo, EmpCodigo)
        ' Maps each screen control to the column whose value it shows. The number columns go to
        ' text boxes and the matching descriptions to labels.
        Dim campos As New Dictionary(Of Control, String) From {
            {TextBox2, "NUMCLIENTE"}, {Label19, "NOMBRECLIENTE"}, {TextBox3, "NUMTIPOCOMPRO"}, {Label20, "DESCOMPROBANTE"}, {TextBox4, "NUMVENTA"},
            {TextBox5, "FECHAVENTA"}, {TextBox6, "NUMMONEDA"}, {Label21, "DESMONEDA"}, {TextBox7, "NUMVENDEDOR"}, {Label29, "DESVENDEDOR"}, {TextBox8, "ESTADO"},
            {TxtMoneda1, "COTIZACION1"}, {TxtMoneda2, "COTIZACION2"}, {TxtMoneda7, "TOTALEXENTA"}, {TxtMoneda8, "TOTALGRAVADA"}, {TxtMoneda10, "TOTALDESCUENTO"},
            {TxtMoneda11, "TOTALIVA"}}
        For Each campo In campos
            ' Clearing first is required: adding a second binding for the same Text property of a
            ' control raises ArgumentException, and this method runs again for each sale found.
            campo.Key.DataBindings.Clear()
            ' The path "Table.COLUMN" picks the DataTable named Table inside the DataSet and then
            ' the column, so the first table must carry that name.
            campo.Key.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table." & campo.Value))
        Next
        ' The internal codes are kept in Tag while the boxes show the visible numbers. Reading
        ' Rows(0) throws if the search returned no row. saldocliente later uses TextBox2.Tag as
        ' the customer code.
        TextBox2.Tag = dsMoverVentas.Tables(0).Rows(0)("CODCLIENTE")
        TextBox3.Tag = dsMoverVentas.Tables(0).Rows(0)("CODCOMPROBANTE")
        TextBox6.Tag = dsMoverVentas.Tables(0).Rows(0)("CODMONEDA")
    End Sub

    ''' <summary>The lines of the sale in TextBox1 in the grid.</summary>
    Public Sub CargarDetalle()
        ' Clears the entry boxes first, so a half-edited line (state 2) does not survive the
        ' switch to another sale.
        limpiarDetalle()
        ' Val turns non-numeric text in TextBox1 into 0 instead of throwing. Copy gives the grid
        ' its own table, so changes made in the grid do not touch the table that was fetched.
        detVentas = sentVentas.DsRecorrerDetalle(CLng(Val(TextBox1.Text)), 0).Copy()
        ' Binding detVentas directly means a grid row index matches a detVentas row, which
        ' CargarLinea relies on.
        dgDetalle.DataSource = detVentas
    End Sub

    ''' <summary>
    ''' The customer's open balance and post-dated cheques (SentSaldoCliente) against its credit
    ''' limit: what is left of it (TxtMoneda25) and the cheques (TxtMoneda35).
    ''' </summary>
    Private Sub saldocliente()
        ' Both totals are reset so that repeated calls, for example after the customer or date
        ' changes, do not add onto the previous result.
        totalsaldo = 0
        totalcheques = 0
        ' The customer code comes from TextBox2.Tag (set when a sale is found or a customer
        ' picked) and the cut-off date from TextBox5.
        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, EmpCodigo, TextBox5.Text)
        ' Every row returned is added up, so a customer with several open documents gets their
        ' sum. With no rows, both totals stay 0 and the whole limit is shown as available.
        Do While dr.Read
            totalsaldo += dr("saldocliente")
            totalcheques += dr("saldocheque")
        Loop
        ' The reader is closed before its figures are used, releasing the connection it holds for
        ' the next query.
        dr.Close()
        ' Credit left is the limit minus the open balance minus the pending cheques. For example,
        ' limit 1000, balance 600 and cheques 150 give 250, and it goes negative once the customer
        ' is past the limit.
        TxtMoneda25.TextoSQL(LimiteCredito - totalsaldo - totalcheques)
        ' The cheques are shown separately so the part of the used credit that is tied up in
        ' cheques can be seen.
        TxtMoneda35.TextoSQL(totalcheques)
    End Sub
End Class
End Namespace
