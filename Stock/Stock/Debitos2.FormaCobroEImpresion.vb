' Collects the payment details of a debit document through a separate payment dialog, keeps the
' payment lines, cheques, cards and credit notes in in-memory tables, and prints the resulting
' voucher. MostrarDataGridCaja hands the form's current tables to VentasFormaCobro. When saving is
' enabled and the dialog returns OK, it takes back the edited tables and the change and collected
' amounts. Imprimir later passes those amounts to the ticket printer. The MakeTable methods create
' empty tables keyed on Linea, while CargarFormacobro replaces them with rows loaded for the
' document number in TextBox1.
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form


#Region "DATATABLE"
    ' DT para el DataGrid Formas Cobro  

#End Region

    ' DataTable para Detalle de Venta

    Private Sub MostrarDataGridCaja()
        ' An empty or zero total sends focus to TxtMoneda32 and opens no dialog; non-numeric text
        ' makes CDec throw, which the Catch below reports.
        Try
            If TxtMoneda51.Text = "" Then
                TxtMoneda32.Focus()
                Exit Sub
            Else
                If CDec(TxtMoneda51.Text) = 0 Then
                    TxtMoneda32.Focus()
                    Exit Sub
                End If
            End If

            totalventa = TxtMoneda51.TxtMonedaBase

            Dim pfrmVentasFormaCobro As New VentasFormaCobro

            ' Pre-fills the dialog with currency code 1, the document number, the total, the date
            ' and the supplier taken from TextBox2.Tag.
            pfrmVentasFormaCobro.Label40.Text = "1"
            pfrmVentasFormaCobro.Label41.Text = "GENERICO"
            pfrmVentasFormaCobro.canDecimales = canDecimales

            pfrmVentasFormaCobro.CodigoVenta = Val(TextBox1.Text)

            pfrmVentasFormaCobro.TxtMonedaC1.Text = 1
            pfrmVentasFormaCobro.importeTotal = CDec(TxtMoneda51.Text)

            pfrmVentasFormaCobro.NumMoneda = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", "1", EmpCodigo)
            pfrmVentasFormaCobro.Label75.Text = TxtMoneda51.Text
            pfrmVentasFormaCobro.Fecha1.Text = Fecha1.FechaCadena
            pfrmVentasFormaCobro.DesProveedor = Label19.Text.Trim
            pfrmVentasFormaCobro.CodProveedor = Val(TextBox2.Tag)
            pfrmVentasFormaCobro.TextBox1.Text = "1"
            pfrmVentasFormaCobro.TextBox1.Tag = 1

            ' Hides the tab pages at index 2 and 3, so the dialog's TabControl1 must have at least
            ' four pages or this throws.
            pfrmVentasFormaCobro.TabControl1.TabPages(2).Hide()
            pfrmVentasFormaCobro.TabControl1.TabPages(3).Hide()

            ' The radio buttons choose the default payment code, with the same value written to
            ' both the property and TextBox5: RadioButton6 gives "C", rbDeposito gives "D", and
            ' anything else gives "E".
            If RadioButton6.Checked = True Then
                pfrmVentasFormaCobro.TextBox5.Text = "C"
                pfrmVentasFormaCobro.FormaDePagoPredeterminada = "C"
            ElseIf rbDeposito.Checked = True Then
                pfrmVentasFormaCobro.FormaDePagoPredeterminada = "D"
                pfrmVentasFormaCobro.TextBox5.Text = "D"
            Else
                pfrmVentasFormaCobro.FormaDePagoPredeterminada = "E"
                pfrmVentasFormaCobro.TextBox5.Text = "E"
            End If

            Dim valor As Object = dtFormaCobro.Rows.Count
            ' Carga los DT pasandolos en la hoja de forma de cobro
            pfrmVentasFormaCobro.detFormaCobro = dtFormaCobro
            pfrmVentasFormaCobro.detFormaCobroDatos = dtFormaCobro
            pfrmVentasFormaCobro.detChequeDatos = dtCheque
            pfrmVentasFormaCobro.detNotaCreditoDatos = dtNotaCredito
            pfrmVentasFormaCobro.detTarjetaDatos = dtTarjeta

            ' An enabled cmdGrabar selects edit mode, where modificar = 1 and results are read
            ' back only on OK; otherwise the dialog opens with modificar = 0 and nothing is read
            ' back.
            If cmdGrabar.Enabled = True Then
                pfrmVentasFormaCobro.modificar = 1
                If pfrmVentasFormaCobro.ShowDialog() = DialogResult.OK Then
                    ' The cheque, card and credit-note tables are read back from dtCheque,
                    ' dtTarjeta and dtNotaCredito, not from the det...Datos properties that were
                    ' set before the dialog opened.
                    dtFormaCobro = pfrmVentasFormaCobro.detFormaCobro
                    Dim valor1 As Object = dtFormaCobro.Rows.Count
                    dtCheque = pfrmVentasFormaCobro.dtCheque
                    dtTarjeta = pfrmVentasFormaCobro.dtTarjeta
                    dtNotaCredito = pfrmVentasFormaCobro.dtNotaCredito

                    ' vuelto and totalcobrado2 keep the label text as shown, while totalcobrado is
                    ' its decimal value. If Label74 is not numeric, CDec throws after the tables
                    ' have already been replaced.
                    vuelto = pfrmVentasFormaCobro.Label73.Text.Trim
                    totalcobrado = CDec(pfrmVentasFormaCobro.Label74.Text.Trim)
                    totalcobrado2 = pfrmVentasFormaCobro.Label74.Text.Trim
                End If
                pfrmVentasFormaCobro.Dispose()
                cmdGrabar.Focus()
            Else
                pfrmVentasFormaCobro.modificar = 0
                pfrmVentasFormaCobro.ShowDialog()
                pfrmVentasFormaCobro.Dispose()
                cmdNuevo.Focus()
            End If
        Catch ex As Exception
            ' Any exception is shown as its full text in a message box instead of being rethrown.
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub

#Region "CARGA DE VENTAS Y GRID"
    ''' <summary>
    ''' Builds an empty payment-line table keyed on Linea, so adding two rows with the same Linea
    ''' raises a ConstraintException. Cotizacion1, Cotizacion2 and Importe are strings and need
    ''' conversion before arithmetic.
    ''' </summary>
    Private Sub MakeTableFormaCobro()
        Dim PrimaryKey(1) As DataColumn

        dtFormaCobro = New DataTable("dtFormaCobro")

        dtFormaCobro.Clear()
        ' referencia, relación
        Dim CampoLinea As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim CampoCodigo As DataColumn = New DataColumn("CodForCobro", GetType(Integer))
        Dim CampoDescripcion As DataColumn = New DataColumn("FormaCobro", GetType(String))
        Dim CampoCodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(Integer))
        Dim CampoMoneda As DataColumn = New DataColumn("Moneda", GetType(String))
        Dim CampoCot1 As DataColumn = New DataColumn("Cotizacion1", GetType(String))
        Dim CampoCot2 As DataColumn = New DataColumn("Cotizacion2", GetType(String))
        Dim CampoImporte As DataColumn = New DataColumn("Importe", GetType(String))

        dtFormaCobro.Columns.Add(CampoLinea)
        ' A column must belong to the table before it can be set as the primary key, so Linea is
        ' added first.
        PrimaryKey(0) = CampoLinea
        dtFormaCobro.PrimaryKey = PrimaryKey

        dtFormaCobro.Columns.Add(CampoCodigo)
        dtFormaCobro.Columns.Add(CampoDescripcion)
        dtFormaCobro.Columns.Add(CampoCodMoneda)
        dtFormaCobro.Columns.Add(CampoMoneda)
        dtFormaCobro.Columns.Add(CampoCot1)
        dtFormaCobro.Columns.Add(CampoCot2)
        dtFormaCobro.Columns.Add(CampoImporte)
    End Sub

    ''' <summary>
    ''' Builds the empty cheque table keyed on Linea; Vencimiento is stored as text, not as a date.
    ''' </summary>
    Private Sub MakeTableCheque()
        Dim PrimaryKey(1) As DataColumn

        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        ' referencia, relación
        Dim CampoLinea As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim CampoCodBanco As DataColumn = New DataColumn("CodBanco", GetType(Integer))
        Dim CampoBanco As DataColumn = New DataColumn("Banco", GetType(String))
        Dim CampoNumero As DataColumn = New DataColumn("Numero", GetType(String))
        Dim CampoCodEstado As DataColumn = New DataColumn("CodEstado", GetType(Integer))
        Dim CampoLibrador As DataColumn = New DataColumn("Librador", GetType(String))
        Dim CampoVencimiento As DataColumn = New DataColumn("Vencimiento", GetType(String))

        dtCheque.Columns.Add(CampoLinea)
        PrimaryKey(0) = CampoLinea
        dtCheque.PrimaryKey = PrimaryKey

        dtCheque.Columns.Add(CampoCodBanco)
        dtCheque.Columns.Add(CampoBanco)
        dtCheque.Columns.Add(CampoNumero)
        dtCheque.Columns.Add(CampoCodEstado)
        dtCheque.Columns.Add(CampoLibrador)
        dtCheque.Columns.Add(CampoVencimiento)

    End Sub

    ''' <summary>
    ''' Builds the empty card table keyed on Linea, with the card code, card number, card type and a
    ''' separate Numero.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        Dim PrimaryKey(1) As DataColumn

        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        ' referencia, relación
        Dim CampoLinea As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim CampoCodTarjeta As DataColumn = New DataColumn("CodTarjeta", GetType(Integer))
        Dim CampoNumTarjeta As DataColumn = New DataColumn("NumTarjeta", GetType(String))
        Dim CampoTipoTarjeta As DataColumn = New DataColumn("TipoTarjeta", GetType(String))
        Dim CampoNumero As DataColumn = New DataColumn("Numero", GetType(String))

        dtTarjeta.Columns.Add(CampoLinea)
        PrimaryKey(0) = CampoLinea
        dtTarjeta.PrimaryKey = PrimaryKey

        dtTarjeta.Columns.Add(CampoCodTarjeta)
        dtTarjeta.Columns.Add(CampoNumTarjeta)
        dtTarjeta.Columns.Add(CampoTipoTarjeta)
        dtTarjeta.Columns.Add(CampoNumero)

    End Sub

    ''' <summary>
    ''' Builds the empty credit-note table, which holds only Linea and the note Numero.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        Dim PrimaryKey(1) As DataColumn

        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        ' referencia, relación
        Dim CampoLinea As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim CampoNumero As DataColumn = New DataColumn("Numero", GetType(String))

        dtNotaCredito.Columns.Add(CampoLinea)
        PrimaryKey(0) = CampoLinea
        dtNotaCredito.PrimaryKey = PrimaryKey

        dtNotaCredito.Columns.Add(CampoNumero)

    End Sub

    ''' <summary>
    ''' Replaces all four tables with rows loaded for the document number. Val reads the leading
    ''' digits of the text, so "" gives 0 and "12A" gives 12.
    ''' </summary>
    Private Sub CargarFormacobro()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(TextBox1.Text))
        dtCheque = sentVentas.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(TextBox1.Text))
    End Sub

    ''' <summary>
    ''' Asks whether to print. On Yes, it loops while no printer name is set: each OK looks a name
    ''' up and checks it through PrintDocument.PrinterSettings.IsValid, and an invalid name is
    ''' cleared so the loop repeats. Cancel leaves the loop. A name that is already set skips the
    ''' loop and is not checked.
    ''' </summary>
    Private Sub Imprimir()
        Dim frmMensaje As New frmMensaje
        frmMensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        frmMensaje.ShowDialog()
        If frmMensaje.DialogResult = DialogResult.Yes Then
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    ' The lookup condition joins the branch from txtNumSucursal.Tag, the voucher
                    ' type from TextBox3.Tag and this machine's IP as the final key.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim pd As New System.Drawing.Printing.PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    If Not pd.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Dim desCobrador As String
                desCobrador = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                ' puerto is overwritten with puertoTicket before each ticket print.
                puerto = puertoTicket
                ' CLng(TextBox1.Text) throws on non-numeric text, and nothing in this method
                ' catches it.
                informe.ImprimirTicket_NUEVO(nomImpresora, CLng(TextBox1.Text), SucCodigo, desCobrador, canDecimales, EmpCodigo, vuelto, totalcobrado2, puerto, NroTimbrado, FechaValidez, "")
            End If
        End If
        ' The question form is disposed whatever the answer was.
        frmMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Prints through a Crystal report, as an invoice or a ticket depending on Me.Tag.
    ''' </summary>
    Public Sub Impfactura_ANTES(ByVal nomImpresora As String)
        Dim dire, dire1 As String
        Dim i As Integer
        Dim funcion As New Funcion.Sistema
        Dim infor As New SentInformes.Informes
        Dim TipoImpresion As Boolean = False
        dire = funcion.AppPath(False)
        Dim da As String
        Try
            ' Strips a trailing "bin" folder, so "C:\App\bin" becomes "C:\App". The Try has no
            ' Catch, so a path shorter than three characters still throws
            ' ArgumentOutOfRangeException from Substring.
            da = dire.Substring(dire.Length - 3, 3)
            If da = "bin" Then
                dire = dire.Substring(0, dire.Length - 4)
            End If

        Finally
        End Try
        dire1 = dire

        ' The report file is nombrereport.rpt in that folder, and the DsInforme.xsd path is passed
        ' on to the data-building methods.
        dire1 = dire1 & "\" & nombrereport & ".rpt"


        Dim ReportVentas As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ReportVentas.Load(dire1)
        dire &= "\DsInforme.xsd"

        ' The first product in detVentas with an OPCIONIMPRIMIR count above zero triggers a single
        ' per-unit question; Exit For keeps it from being asked more than once.
        For i = 0 To detVentas.Rows.Count - 1
            If Principal.funcion.Validar_Tabla("OPCIONIMPRIMIR", "PRODUCTOS", "CODPRODUCTO", detVentas.Rows(i).Item("CodProducto"), EmpCodigo) > 0 Then
                If MessageBox.Show("Desea imprimir por UNIDAD?", "Facturación", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    TipoImpresion = True
                End If
                Exit For
            End If
        Next
        ' With Me.Tag = 1 the invoice format with cantidadLineas is used; otherwise the ticket
        ' format receives the per-unit choice.
        If Me.Tag = 1 Then
            ReportVentas.SetDataSource(infor.impFacturaNuevoFormato(dire, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales, cantidadLineas))
        Else
            ReportVentas.SetDataSource(infor.impTICKET(dire, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales, TipoImpresion))
        End If
        ReportVentas.PrintOptions.PrinterName = nomImpresora
        ' Prints one copy, not collated, and page bounds of 0 and 0 print all pages.
        ReportVentas.PrintToPrinter(1, False, 0, 0)
        ReportVentas.Close()
        ReportVentas.Dispose()


    End Sub


    ''' <summary>
    ''' Uses the same path resolution as Impfactura_ANTES but always fills the continuous invoice
    ''' format and asks no per-unit question.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)
        Dim dire, dire1 As String
        Dim funcion As New Funcion.Sistema
        Dim infor As New SentInformes.Informes
        dire = funcion.AppPath(False)
        Try
            Dim da As String
            da = dire.Substring(dire.Length - 3, 3)
            If da = "bin" Then
                dire = dire.Substring(0, dire.Length - 4)
            End If
        Finally

        End Try
        dire1 = dire

        dire1 = dire1 & "\" & nombrereport & ".rpt"
        Dim ReportVentas As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ReportVentas.Load(dire1)
        dire &= "\DsInforme.xsd"
        ReportVentas.SetDataSource(infor.impFacturaNuevoFormatoContinuo_NUEVO(dire, EmpCodigo, SucCodigo, CLng(TextBox1.Text), canDecimales, cantidadLineas))
        ReportVentas.PrintOptions.PrinterName = nomImpresora
        ' Passes 0 as the copy count, unlike the 1 used in Impfactura_ANTES.
        ReportVentas.PrintToPrinter(0, False, 0, 0)
        ReportVentas.Close()
        ReportVentas.Dispose()
    End Sub

#End Region


End Class
End Namespace
