' Supports order entry and payment collection on the sales form: it suggests a list price for a
' product, checks requested quantities against branch stock, registers a quick new customer, runs
' the payment dialog and prints the voucher. Payment details live in four form-level tables (forms
' of payment, cheques, cards, credit notes). These are either built empty by the MakeTable methods
' or loaded for the current sale by CargarFormacobro, then handed to VentasFormaCobro and replaced
' by its results when it closes with OK. The change and collected amount captured there are passed
' to the ticket printer in Imprimir, so they reflect the last confirmed payment dialog.
Imports CrystalDecisions.CrystalReports.Engine
Imports Funcion.Reporte
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the product's prices in up to five passes over the same rows, each looser than the
    ''' one before, and stores the chosen price in precioventalistaActual. Passes 1 and 2 take the
    ''' row's price as is. Passes 3 to 5 convert it using the rates in TxtMoneda24 and TxtMoneda1.
    ''' </summary>
    Public Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim ifila As Integer
        Dim i As Integer
        Dim precio, precioventalista, precioiva5, precioiva10 As Decimal
        Dim preciocotiz, precioorigencotiz As Decimal
        Dim codListaNuevasUnidades, codListaNuevasUnidadesMayor, codListaNuevasUnidadesMenor As Long
        Dim codmoneda As Long

        ' The list being searched for; every pass requires a row with this codlista.
        codListaNuevasUnidades = CODIGO_LISTA
        Dim ds As DataSet
        ' The price rows go into the form-level detPrecio, so they remain available after this
        ' method returns.
        ds = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = ds.Tables("Table")
        Dim codigolistaprecio As Decimal

        ' Stays 0 when no row matches in any pass, and that 0 is what ends up in
        ' precioventalistaActual.
        precioventalista = 0
        i = 1

        ' i selects the matching rule for the current pass over all rows, from 1 (strictest) to 5
        ' (list only).
        Do
            For ifila = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(ifila).Item("codmoneda")
                ' Both helpers run for every row visited, before its price is read, with that
                ' row's currency, not only for the row finally chosen.
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)


                ' txtPrecio is overwritten by every row visited. If nothing matches, the box keeps
                ' the last row's raw price while precioventalistaActual is set to 0.
                txtPrecio.Text = detPrecio.Rows(ifila).Item("precioventa")
                precio = CDec(txtPrecio.Text)
                codigolistaprecio = detPrecio.Rows(ifila).Item("codlista")

                Select Case i
                    Case 1
                        ' Pass 1: same list, currency equal to TextBox6.Tag and priority equal to
                        ' TextBox14.Tag.
                        If detPrecio.Rows(ifila).Item("codlista") = codListaNuevasUnidades And detPrecio.Rows(ifila).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(ifila).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(ifila).Item("precioventa")
                            precioventalista = CDec(txtPrecio.Text)
                            ' Setting i to 5 and leaving the For makes the i + 1 below reach 6,
                            ' which ends the Do loop after the first match.
                            i = 5
                            Exit For
                        End If

                    ' Pass 2 drops the priority condition and keeps list and TextBox6 currency.
                    Case 2
                        If detPrecio.Rows(ifila).Item("CODLISTA") = codListaNuevasUnidades And detPrecio.Rows(ifila).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(ifila).Item("precioventa")
                            precioventalista = CDec(txtPrecio.Text)
                            i = 5
                            Exit For
                        End If

                    Case 3
                        If detPrecio.Rows(ifila).Item("CODLISTA") = codListaNuevasUnidades And detPrecio.Rows(ifila).Item("codmoneda") = Me.TextBox15.Tag Then
                            preciocotiz = CDec(TxtMoneda1.Text)
                            precioorigencotiz = CDec(TxtMoneda24.Text)
                            ' Converts price times TxtMoneda24 divided by TxtMoneda1, rounded by
                            ' Ajuste to canDecimales; e.g. 10 with rates 7000 and 1 gives 70000. A
                            ' zero in TxtMoneda1 makes the division throw.
                            txtPrecio.Text = sentFuncion.Ajuste(((precio * precioorigencotiz) / preciocotiz), canDecimales)
                            precioventalista = CDec(txtPrecio.Text)
                            i = 5
                            Exit For
                        End If

                    Case 4
                        ' Pass 4 is pass 3 with the currency taken from TextBox16.Tag instead of
                        ' TextBox15.Tag.
                        If detPrecio.Rows(ifila).Item("CODLISTA") = codListaNuevasUnidades And detPrecio.Rows(ifila).Item("codmoneda") = Me.TextBox16.Tag Then
                            preciocotiz = CDec(TxtMoneda1.Text)
                            precioorigencotiz = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentFuncion.Ajuste(((precio * precioorigencotiz) / preciocotiz), canDecimales)
                            precioventalista = CDec(txtPrecio.Text)
                            i = 5
                            Exit For
                        End If

                    Case 5
                        ' Pass 5 accepts any currency and has no Exit For, so every matching row
                        ' is converted and the last one in the table wins.
                        If detPrecio.Rows(ifila).Item("CODLISTA") = codListaNuevasUnidades Then
                            preciocotiz = CDec(TxtMoneda1.Text)
                            precioorigencotiz = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentFuncion.Ajuste(((precio * precioorigencotiz) / preciocotiz), canDecimales)
                            precioventalista = CDec(txtPrecio.Text)
                            i = 5
                        End If
                End Select
            Next ifila
            i = i + 1
        Loop While i <= 5
        ' Kept on the form for other code to read; 0 when no row matched.
        Me.precioventalistaActual = precioventalista
    End Sub

    ''' <summary>
    ''' Makes the order header fields read-only; DesBloquearDatosDePedido reopens these five and
    ''' also unlocks and enables TextBox9, TextBox10 and TxtMoneda3.
    ''' </summary>
    Private Sub BloquearDatosDePedido()
        txtNumSucursal.ReadOnly = True
        TextBox6.ReadOnly = True
        txtCliente.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox18.ReadOnly = True

    End Sub

    Private Sub DesBloquearDatosDePedido()
        txtNumSucursal.ReadOnly = False
        TextBox6.ReadOnly = False
        txtCliente.ReadOnly = False
        TextBox7.ReadOnly = False
        TextBox18.ReadOnly = False
        TextBox9.ReadOnly = False
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        Me.TxtMoneda3.Enabled = True

    End Sub

    ''' <summary>
    ''' Returns the stock on hand, or the request once a sale above it is confirmed. 0 means the
    ''' sale is refused: no stock row, no stock while negative stock is off, or the user declined.
    ''' When cantidad exceeds the
    ''' stock and negative stock is off, the stock is returned so the caller can show what is
    ''' available.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
        ' dr is a form-level reader; every path below closes it before returning, so the next
        ' query can reuse the field.
        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)


        If Not dr.HasRows Then
            dr.Close()
            Return 0
        Else
            dr.Read()
            Dim StockReal As Decimal
            StockReal = CDec(dr.Item("cantidad"))
            ' StockNegativo = 0 means selling below zero stock is not allowed; any other value
            ' allows it after confirmation.
            If StockNegativo = 0 Then
                'No permite vender si stockactual es 0
                If StockReal <= 0 Then
                    dr.Close()
                    Return 0
                End If

                'Dara mensaje de venta sin Stock muestra lo disponible en Stock
                If cantidad > StockReal Then
                    dr.Close()
                    Return StockReal
                End If
            Else
                'Dará mensaje que está vendiendo sin stock 
                If cantidad > StockReal Then
                    ' The confirmation dialog leaves the answer in sino. "NO" or an empty answer
                    ' returns 0; otherwise the full request is returned, e.g. 5 against stock 3.
                    confirmarVentaMercaderiaSinStock()
                    If sino = "NO" Or sino = "" Then
                        dr.Close()
                        Return 0
                    End If
                    dr.Close()
                    Return cantidad
                End If
            End If
            dr.Close()

            ' The stock covers the request here, so the caller keeps the requested quantity.
            Return StockReal
        End If
    End Function

    ''' <summary>
    ''' Opens the quick-customer dialog with the typed code placed in both TextBox1 and TextBox5. On
    ''' OK it fills the customer code and the name label. On cancel it clears the customer and sets
    ''' its Tag to 0.
    ''' </summary>
    Private Sub ClienteNuevo(Optional ByVal codigo As String = "")
        Mensaje("Ingrese datos del Nuevo Cliente")
        Dim sentClienteRapido As New ClienteRapido()
        sentClienteRapido.codSucursal = txtNumSucursal.Tag
        sentClienteRapido.win = Me.WinPopup1
        sentClienteRapido.TextBox1.Text = codigo
        sentClienteRapido.TextBox5.Text = codigo

        If sentClienteRapido.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtCliente.Text = sentClienteRapido.TextBox1.Text
            ' The displayed name is TextBox3 and TextBox2 of the dialog joined with a space.
            Me.Label19.Text = sentClienteRapido.TextBox3.Text + " " + sentClienteRapido.TextBox2.Text
        Else
            Me.txtCliente.Tag = 0
            Me.txtCliente.Text = ""
            Me.Label19.Text = ""
        End If

        sentClienteRapido.Dispose()

        Me.Enabled = True

        ' Re-runs the customer field's validation with Nothing for sender and e, so that handler
        ' must not use either argument. The rest of the form is refreshed as if the user had left
        ' the field.
        TextBox2_Validated(Nothing, Nothing)

        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Refuses to continue when the sale has no lines in detVentas and the arrears grid is missing
    ''' or empty. Otherwise it dispatches on the selected radio button; RadioButton2 does nothing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ' When detVentas has rows, the arrears grid is not checked at all.
        If Me.detVentas.Rows.Count <= 0 Then
            If dgdetallemora IsNot Nothing Then
                If Me.dgdetallemora.Rows.Count <= 0 Then
                    Me.TxtMoneda32.Focus()
                    Mensaje("El comprobante número " + Me.TextBox4.Text + " no contiene lineas de Detalle ")
                    Exit Sub
                End If
            Else
                Me.TxtMoneda32.Focus()
                Mensaje("El comprobante número " + Me.TextBox4.Text + " no contiene lineas de Detalle ")
                Exit Sub
            End If

        End If
        If Me.RadioButton5.Checked = True Then
            FormaCobro()
        ElseIf Me.RadioButton2.Checked = True Then

        ElseIf Me.RadioButton1.Checked = True Then
            MostrarDataGridCaja()
        End If

    End Sub

    ''' <summary>
    ''' Opens VentasFormaCobro for the total in TxtMoneda51 and copies the edited payment tables
    ''' back when the form is in save mode. An empty or zero total just moves focus to TxtMoneda32.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Try
            If TxtMoneda51.Text = "" Then
                Me.TxtMoneda32.Focus()
                Exit Sub
            End If

            ' Non-numeric text makes CDec throw, which the Catch below reports in a message box.
            If CDec(TxtMoneda51.Text) = 0 Then
                Me.TxtMoneda32.Focus()
                Exit Sub
            End If

            ' The base-currency total is published on Principal before the dialog opens.
            Principal.totalventa = TxtMoneda51.TxtMonedaBase
            Dim VentasFormaCobro As New VentasFormaCobro()
            VentasFormaCobro.Label40.Text = 1
            VentasFormaCobro.Label41.Text = "GENERICO"
            VentasFormaCobro.canDecimales = canDecimales
            VentasFormaCobro.CodigoVenta = Val(TextBox1.Text)
            ' The dialog starts in currency 1 with rate 1, and the currency number is read from
            ' the MONEDA table for code 1.
            VentasFormaCobro.TxtMonedaC1.Text = 1D
            VentasFormaCobro.importeTotal = CDec(TxtMoneda51.Text)
            VentasFormaCobro.NumMoneda = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", 1, Principal.EmpCodigo)
            VentasFormaCobro.Label75.Text = TxtMoneda51.Text
            VentasFormaCobro.Fecha1.Text = Me.Fecha1.FechaCadena
            VentasFormaCobro.DesProveedor = Me.Label19.Text.Trim
            VentasFormaCobro.CodProveedor = Val(txtCliente.Tag)
            VentasFormaCobro.TextBox1.Text = 1
            VentasFormaCobro.TextBox1.Tag = 1
            ' TabPages uses zero-based indexes, so the third and fourth tabs are hidden.
            VentasFormaCobro.TabControl1.TabPages(2).Hide()
            VentasFormaCobro.TabControl1.TabPages(3).Hide()

            ' The default payment kind follows the form's radio buttons: "C" for RadioButton6, "D"
            ' for deposit, and "E" otherwise.
            If RadioButton6.Checked Then
                VentasFormaCobro.TextBox5.Text = "C"
                VentasFormaCobro.FormaDePagoPredeterminada = "C"
            Else
                If rbDeposito.Checked Then
                    VentasFormaCobro.FormaDePagoPredeterminada = "D"
                    VentasFormaCobro.TextBox5.Text = "D"
                Else
                    VentasFormaCobro.FormaDePagoPredeterminada = "E"
                    VentasFormaCobro.TextBox5.Text = "E"
                End If
            End If

            Dim cantidadFilas = dtFormaCobro.Rows.Count

            ' The same dtFormaCobro instance is passed as both detFormaCobro and
            ' detFormaCobroDatos, so changes the dialog makes to it in place are visible here even
            ' without OK.
            VentasFormaCobro.detFormaCobro = dtFormaCobro
            VentasFormaCobro.detFormaCobroDatos = dtFormaCobro
            VentasFormaCobro.detChequeDatos = dtCheque
            VentasFormaCobro.detNotaCreditoDatos = dtNotaCredito
            VentasFormaCobro.detTarjetaDatos = dtTarjeta


            ' With Grabar enabled the dialog is editable (modificar = 1). Otherwise it only shows
            ' the payments, and its results are discarded.
            If Me.cmdGrabar.Enabled = True Then
                VentasFormaCobro.modificar = 1

                If VentasFormaCobro.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Only an OK result replaces the form's payment tables, change and collected
                    ' totals.
                    dtFormaCobro = VentasFormaCobro.detFormaCobro
                    Dim cantFCobran2 = dtFormaCobro.Rows.Count
                    dtCheque = VentasFormaCobro.dtCheque
                    dtTarjeta = VentasFormaCobro.dtTarjeta
                    dtNotaCredito = VentasFormaCobro.dtNotaCredito
                    vuelto = VentasFormaCobro.Label73.Text.Trim
                    ' The collected amount is kept twice: as a Decimal in totalcobrado and as text
                    ' in totalcobrado2, which Imprimir passes to the ticket.
                    totalcobrado = CDec(VentasFormaCobro.Label74.Text.Trim)
                    totalcobrado2 = VentasFormaCobro.Label74.Text.Trim

                End If

                VentasFormaCobro.Dispose()
                Me.cmdGrabar.Focus()

            Else

                VentasFormaCobro.modificar = 0
                VentasFormaCobro.ShowDialog()
                VentasFormaCobro.Dispose()
                Me.cmdNuevo.Focus()
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Builds the empty payment-lines table. Linea is the key column, so adding two rows with the
    ''' same Linea raises a constraint error.
    ''' </summary>
    Private Sub MakeTableFormaCobro()
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()

        ' Declare variables for DataColumn and PrimaryKey objects.
        Dim myColumnArray(1) As DataColumn

        Dim myDataColumn As DataColumn


        ' Create new DataColumn, set DataType,
        ' ColumnName and add to DataTable. 
        myDataColumn = New DataColumn("Linea", GetType(Integer))
        dtFormaCobro.Columns.Add(myDataColumn)
        myColumnArray(0) = myDataColumn


        ' Make the ID column the primary key column.
        dtFormaCobro.PrimaryKey = myColumnArray

        myDataColumn = New DataColumn("CodForCobro", GetType(Integer))
        dtFormaCobro.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("FormaCobro", GetType(String))
        dtFormaCobro.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("CodMoneda", GetType(Integer))
        dtFormaCobro.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("Moneda", GetType(String))
        dtFormaCobro.Columns.Add(myDataColumn)

        ' Rates and the amount are stored as text, so code that adds them up must convert them.
        myDataColumn = New DataColumn("Cotizacion1", GetType(String))
        dtFormaCobro.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("Cotizacion2", GetType(String))
        dtFormaCobro.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("Importe", GetType(String))
        dtFormaCobro.Columns.Add(myDataColumn)
    End Sub

    ''' <summary>
    ''' Builds the empty cheque table keyed by Linea. The due date is held as a string, not a date.
    ''' </summary>
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()

        ' Declare variables for DataColumn and PrimaryKey objects.
        Dim myColumnArray(1) As DataColumn

        Dim myDataColumn As DataColumn


        ' Create new DataColumn, set DataType,
        ' ColumnName and add to DataTable. 
        myDataColumn = New DataColumn("Linea", GetType(Integer))
        dtCheque.Columns.Add(myDataColumn)
        myColumnArray(0) = myDataColumn


        ' Make the ID column the primary key column.
        dtCheque.PrimaryKey = myColumnArray

        myDataColumn = New DataColumn("CodBanco", GetType(Integer))
        dtCheque.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("Banco", GetType(String))
        dtCheque.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("Numero", GetType(String))
        dtCheque.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("CodEstado", GetType(Integer))
        dtCheque.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("Librador", GetType(String))
        dtCheque.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("Vencimiento", GetType(String))
        dtCheque.Columns.Add(myDataColumn)
    End Sub

    ''' <summary>
    ''' Builds the empty card table keyed by Linea.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()

        ' Declare variables for DataColumn and PrimaryKey objects.
        Dim myColumnArray(1) As DataColumn

        Dim myDataColumn As DataColumn

        ' Create new DataColumn, set DataType,
        ' ColumnName and add to DataTable. 
        myDataColumn = New DataColumn("Linea", GetType(Integer))
        dtTarjeta.Columns.Add(myDataColumn)
        myColumnArray(0) = myDataColumn

        ' Make the ID column the primary key column.
        dtTarjeta.PrimaryKey = myColumnArray

        myDataColumn = New DataColumn("CodTarjeta", GetType(Integer))
        dtTarjeta.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("NumTarjeta", GetType(String))
        dtTarjeta.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("TipoTarjeta", GetType(String))
        dtTarjeta.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn("Numero", GetType(String))
        dtTarjeta.Columns.Add(myDataColumn)
    End Sub

    ''' <summary>
    ''' Builds the empty credit-note table keyed by Linea, holding only the note number.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()

        ' Declare variables for DataColumn and PrimaryKey objects.
        Dim myColumnArray(1) As DataColumn

        Dim myDataColumn As DataColumn

        ' Create new DataColumn, set DataType,
        ' ColumnName and add to DataTable. 
        myDataColumn = New DataColumn("Linea", GetType(Integer))
        dtNotaCredito.Columns.Add(myDataColumn)
        myColumnArray(0) = myDataColumn

        ' Make the ID column the primary key column.
        dtNotaCredito.PrimaryKey = myColumnArray

        myDataColumn = New DataColumn("Numero", GetType(String))
        dtNotaCredito.Columns.Add(myDataColumn)
    End Sub

    ''' <summary>
    ''' Replaces all four payment tables with the ones stored for the sale number in TextBox1. Val
    ''' turns non-numeric text into 0.
    ''' </summary>
    Private Sub CargarFormacobro()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(TextBox1.Text))
        dtCheque = sentVentas.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(TextBox1.Text))
    End Sub

    ''' <summary>
    ''' After the user confirms, makes sure a valid printer name is set, then prints the ticket with
    ''' the change and collected total from the last payment dialog.
    ''' </summary>
    Private Sub Imprimir()
        Dim ppp As New frmMensaje
        ppp.lblMensaje.Text = "Desea imprimir este Comprobante"
        ppp.ShowDialog()
        If ppp.DialogResult = DialogResult.Yes Then
            ' Loops until a printer name is set or the user cancels; an invalid name is cleared so
            ' the loop asks again.
            While Principal.nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")

                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", vbOKCancel + vbCritical, "Impresión de Comprobante") = vbOK Then

                    ' The printer comes from DETPC for this branch, voucher type and the machine's
                    ' IP, with the condition built as text ending in "AND IP" and the IP passed as
                    ' the compared value.
                    Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & Me.txtTipoComprobante.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)

                    Dim pd As New PrintDocument
                    pd.PrinterSettings.PrinterName = Principal.nomImpresora

                    ' IsValid checks the name against the printers installed on this machine.
                    If (pd.PrinterSettings.IsValid = False) Then
                        Mensaje("La impresora especificada no es válida")
                        Principal.nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit While
                End If

            End While
            ' Still empty here means the user cancelled the printer prompt.
            If Principal.nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Dim cobr As String
                cobr = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Principal.NumCobrador, Principal.EmpCodigo)

                puerto = Principal.puertoTicket

                ' Receives the cashier description looked up from NUMCOBRADOR, the ticket port,
                ' and the stamp number and validity date held on Principal.
                Principal.informe.ImprimirTicket_NUEVO(Principal.nomImpresora, TextBox1.Text, Principal.SucCodigo, cobr, canDecimales, Principal.EmpCodigo, vuelto, totalcobrado2, puerto, Principal.NroTimbrado, Principal.FechaValidez, "")

            End If
        End If
        ppp.Dispose()

    End Sub

    ''' <summary>
    ''' Prints the sale with the Crystal report named by nombrereport. It uses the invoice layout
    ''' when the form's Tag is 1, and the ticket layout otherwise.
    ''' </summary>
    Sub Impfactura_ANTES(ByVal nomImpresora As String)
        Dim archivo As String
        Dim carpeta As String
        Dim sist As New Funcion.Sistema
        Dim varInforme As New SentInformes.Informes()
        Dim i As Integer


        archivo = sist.AppPath(False)
        Try
            Dim bin As String
            ' If the application path ends in "bin", the last four characters are removed, e.g.
            ' "C:\App\bin" becomes "C:\App". A path shorter than three characters makes Substring
            ' throw, and with no Catch that error reaches the caller.
            bin = archivo.Substring(archivo.Length - 3, 3)
            If bin = "bin" Then
                archivo = archivo.Substring(0, archivo.Length - 4)
            End If
        Finally
        End Try
        carpeta = archivo

        ' The .rpt file and DsInforme.xsd are both expected in that folder.
        carpeta = carpeta & "\" & nombrereport & ".rpt"
        Dim reporte As New ReportDocument

        reporte.Load(carpeta)

        archivo = archivo & "\DsInforme.xsd"
        Dim impresionunidad As Boolean = False
        ' Only the first product with OPCIONIMPRIMIR above 0 triggers the question, and it is
        ' asked at most once whatever the answer; No is the default button.
        For i = 0 To detVentas.Rows.Count - 1
            Dim codproducto As String = detVentas.Rows(i).Item("CodProducto")
            If Principal.funcion.Validar_Tabla("OPCIONIMPRIMIR", "PRODUCTOS", "CODPRODUCTO", codproducto, Principal.EmpCodigo) > 0 Then
                Dim rta As MsgBoxResult = MessageBox.Show("Desea imprimir por UNIDAD?", "Facturación", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If rta = DialogResult.Yes Then
                    impresionunidad = True
                End If
                Exit For
            End If
        Next

        ' The unit choice only reaches the ticket layout; the invoice layout uses cantidadLineas
        ' instead.
        If Me.Tag = 1 Then
            reporte.SetDataSource(varInforme.impFacturaNuevoFormato(archivo, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        Else
            reporte.SetDataSource(varInforme.impTICKET(archivo, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox1.Text, canDecimales, impresionunidad))
        End If
        reporte.PrintOptions.PrinterName = nomImpresora
        ' One copy, uncollated, with start and end page 0 so no page range is set.
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()

    End Sub

    ''' <summary>
    ''' Same report folder logic as Impfactura_ANTES, but it always uses the continuous invoice
    ''' layout and does not ask about printing by unit.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String)
        Dim archivo As String
        Dim carpeta As String
        Dim sist As New Funcion.Sistema
        Dim varInforme As New SentInformes.Informes()

        archivo = sist.AppPath(False)
        Try
            Dim bin As String
            bin = archivo.Substring(archivo.Length - 3, 3)
            If bin = "bin" Then
                archivo = archivo.Substring(0, archivo.Length - 4)
            End If
        Finally
        End Try
        carpeta = archivo

        carpeta = carpeta & "\" & nombrereport & ".rpt"
        Dim reporte As New ReportDocument

        reporte.Load(carpeta)

        archivo = archivo & "\DsInforme.xsd"
        reporte.SetDataSource(varInforme.impFacturaNuevoFormatoContinuo_NUEVO(archivo, Principal.EmpCodigo, Principal.SucCodigo, TextBox1.Text, canDecimales, cantidadLineas))
        reporte.PrintOptions.PrinterName = nomImpresora
        ' Asks for 0 copies, unlike the single copy requested in Impfactura_ANTES.
        reporte.PrintToPrinter(0, False, 0, 0)
        reporte.Close()
        reporte.Dispose()

    End Sub

End Class
End Namespace
